' Partial form class that prepares the database tables the invoice form relies on, works out the
' next document and invoice numbers, and fills the country, VAT, document-type and tax-regime
' lists. The table helpers probe each table with a Count(*) query and treat any exception as
' "table missing", then create it with Jet/Access DDL types (counter, Memo). Every database method
' opens objConnection or objConnectionFTPA only if it is closed, and on its normal path closes it
' only if it is open. The numbering methods do nothing when FatturaCaricata is 1. The selection
' handlers copy the chosen code into a text box and then call VisualizzazioneXML.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.xml
Imports System.Xml.XPath
Imports System.Web.HttpUtility

Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox57 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox147 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox61 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox58 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox74 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox75 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox196 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Last country code chosen in ComboBox1, written by its SelectedIndexChanged handler;
    ''' VARCombobox7 plays the same role for ComboBox7.
    ''' </summary>
    Dim VARCombobox1 As String
    Dim VARCombobox7 As String
    Dim VARTextBox172 As String = ""
    Dim EsiIVA As String = "I"
    Dim FIVA1, FIVA2, FIVA3, FIVA4 As Integer
    ''' <summary>
    ''' When nonzero, numerofattura writes this value straight into TextBox75 and skips both number
    ''' queries.
    ''' </summary>
    Dim NewNum As Integer
    ''' <summary>
    ''' Suffix appended to "DocFtPA" to build the table name that DocumentoAttuale queries.
    ''' </summary>
    Dim TipoTrasmissione As String
    ''' <summary>
    ''' Set to 1 to stop DocumentoAttuale and numerofattura from overwriting the number fields.
    ''' </summary>
    Dim FatturaCaricata As Integer
    ''' <summary>
    ''' Ensures both line tables exist. When a probe fails, the table is created and then filled
    ''' from the matching FattureElettroniche...DatiBeniServiziDL table. Source column 1 becomes
    ''' IDfatt, column 0 becomes IDRiga, and column 6 becomes Testo.
    ''' </summary>
    Private Sub TabRigheFtPA12PR121000()
        Dim objCmd As OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            ' The count is thrown away; the query only tests whether the table exists, and any
            ' error at all sends control to the Catch that creates it.
            Dim strSQLdett As Object = "SELECT Count(*) FROM " & "RigheFtPA121000"
            objCmd = New OleDbCommand(strSQLdett, objConnection)
            Dim objReader As OleDbDataReader = objCmd.ExecuteReader()
            objReader.Read()
            Dim NUM4 As Integer = objReader(0)
            objReader.Close()
        Catch ex As Exception
            Dim strSQLdett As Object
            strSQLdett = "Create Table RigheFtPA121000 (ID counter primary key," &
                "IDfatt int," &
                "IDRiga int," &
                "Testo Memo)"
            Dim objCmdR As New OleDbCommand(strSQLdett, objConnection)
            ' Only the side effect matters here: the DDL runs, and the variable just receives
            ' whatever ExecuteScalar returns.
            Dim objadapterR As OleDbDataAdapter = objCmdR.ExecuteScalar

            'qua recuperare il contenuto della tabella FattureElettronichePA12CorpoSalvaDatiBeniServiziDL
            'e copiarlo in RigheFtPA121000
            strSQLdett = "SELECT Count(*) FROM FattureElettronichePA12CorpoSalvaDatiBeniServiziDL"
            Dim objCmd6 As OleDbCommand = New OleDbCommand(strSQLdett, objConnection)
            Dim objReader6 As OleDbDataReader = objCmd6.ExecuteReader()
            objReader6.Read()
            ' The row count is read first so the loop below calls Read exactly that many times on
            ' the SELECT * reader.
            Dim limite As Integer = objReader6(0)
            objReader6.Close()
            If limite > 0 Then
                strSQLdett = "SELECT * FROM FattureElettronichePA12CorpoSalvaDatiBeniServiziDL"
                Dim compA As OleDbCommand = New OleDbCommand(strSQLdett, objConnection)
                Dim readerA As OleDbDataReader = compA.ExecuteReader()
                For i = 0 To limite - 1
                    readerA.Read()
                    ' Single quotes are doubled so the text stays inside the SQL literal, for
                    ' example l'IVA becomes 'l''IVA'; the two numeric columns are concatenated
                    ' without quotes.
                    strSQLdett = "INSERT INTO RigheFtPA121000 (IDFatt,IDRiga,Testo) VALUES (" & readerA(1) & "," & readerA(0) & ",'" & readerA(6).ToString.Replace("'", "''") & "')"
                    Dim comB As OleDbCommand = New OleDbCommand(strSQLdett, objConnection)
                    Dim readerB As OleDbDataAdapter = comB.ExecuteScalar
                Next
                readerA.Close()

            End If
        End Try

        ' Same probe, create and copy sequence for the PR line table and its source table.
        Try
            Dim strSQLdett As Object = "SELECT Count(*) FROM " & "RigheFtPR121000"
            objCmd = New OleDbCommand(strSQLdett, objConnection)
            Dim objReader As OleDbDataReader = objCmd.ExecuteReader()
            objReader.Read()
            Dim NUM4 As Integer = objReader(0)
            objReader.Close()
        Catch ex As Exception
            Dim strSQLdett As Object
            strSQLdett = "Create Table RigheFtPR121000 (ID counter primary key," &
                "IDfatt int," &
                "IDRiga int," &
                "Testo Memo)"
            Dim objCmdR As New OleDbCommand(strSQLdett, objConnection)
            Dim objadapterR As OleDbDataAdapter = objCmdR.ExecuteScalar

            'qua recuperare il contenuto della tabella FattureElettronichePR12CorpoSalvaDatiBeniServiziDL
            'e copiarlo in RigheFtPR121000
            strSQLdett = "SELECT Count(*) FROM FattureElettronichePR12CorpoSalvaDatiBeniServiziDL"
            Dim objCmd6 As OleDbCommand = New OleDbCommand(strSQLdett, objConnection)
            Dim objReader6 As OleDbDataReader = objCmd6.ExecuteReader()
            objReader6.Read()
            Dim limite As Integer = objReader6(0)
            objReader6.Close()
            If limite > 0 Then
                strSQLdett = "SELECT * FROM FattureElettronichePR12CorpoSalvaDatiBeniServiziDL"
                Dim compA As OleDbCommand = New OleDbCommand(strSQLdett, objConnection)
                Dim readerA As OleDbDataReader = compA.ExecuteReader()
                For i = 0 To limite - 1
                    readerA.Read()
                    strSQLdett = "INSERT INTO RigheFtPR121000 (IDFatt,IDRiga,Testo) VALUES (" & readerA(1) & "," & readerA(0) & ",'" & readerA(6).ToString.Replace("'", "''") & "')"
                    Dim comB As OleDbCommand = New OleDbCommand(strSQLdett, objConnection)
                    Dim readerB As OleDbDataAdapter = comB.ExecuteScalar
                Next
                readerA.Close()
            End If
        End Try
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Ensures TabProgressivoOK exists, with a text column Progressivo of up to 255 characters; an
    ''' existing table is left as is.
    ''' </summary>
    Private Sub TabProgressivoOK()
        Dim objCmd As OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim strSQLdett As Object = "SELECT Count(*) FROM " & "TabProgressivoOK"
            objCmd = New OleDbCommand(strSQLdett, objConnection)
            Dim objReader As OleDbDataReader = objCmd.ExecuteReader()
            objReader.Read()
            Dim NUM4 As Integer = objReader(0)
            objReader.Close()
        Catch ex As Exception
            Dim strSQLdett As Object
            strSQLdett = "Create Table TabProgressivoOK (ID counter primary key," &
                "Progressivo text(255))"
            Dim objCmd3 As New OleDbCommand(strSQLdett, objConnection)
            Dim objadapter3 As OleDbDataAdapter = objCmd3.ExecuteScalar
        End Try
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Ensures TabIBAN exists with a 255-character IBAN text column; CaricaIBAN later reads its
    ''' newest row.
    ''' </summary>
    Private Sub TabIBAN()
        Dim objCmd As OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim strSQLdett As Object = "SELECT Count(*) FROM " & "TabIBAN"
            objCmd = New OleDbCommand(strSQLdett, objConnection)
            Dim objReader As OleDbDataReader = objCmd.ExecuteReader()
            objReader.Read()
            Dim NUM4 As Integer = objReader(0)
            objReader.Close()
        Catch ex As Exception
            Dim strSQLdett As Object
            strSQLdett = "Create Table TabIBAN (ID counter primary key," &
                "IBAN text(255))"
            Dim objCmd3 As New OleDbCommand(strSQLdett, objConnection)
            Dim objadapter3 As OleDbDataAdapter = objCmd3.ExecuteScalar
        End Try
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Same existence check as TabProgressivoOK, but here Progressivo is an integer column.
    ''' </summary>
    Private Sub TabProgressivo()
        Dim objCmd As OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim strSQLdett As Object = "SELECT Count(*) FROM " & "TabProgressivo"
            objCmd = New OleDbCommand(strSQLdett, objConnection)
            Dim objReader As OleDbDataReader = objCmd.ExecuteReader()
            objReader.Read()
            Dim NUM4 As Integer = objReader(0)
            objReader.Close()
        Catch ex As Exception
            Dim strSQLdett As Object
            strSQLdett = "Create Table TabProgressivo (ID counter primary key," &
                "Progressivo int)"
            Dim objCmd3 As New OleDbCommand(strSQLdett, objConnection)
            Dim objadapter3 As OleDbDataAdapter = objCmd3.ExecuteScalar
        End Try
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Puts the next document number, zero-padded to at least four digits, into TextBox57. It uses
    ''' the DocFtPA table for TipoTrasmissione and the year in TextBox147, or the current year when
    ''' that box is empty. An empty table, or any failure while computing the number, yields "0001".
    ''' </summary>
    Private Sub DocumentoAttuale()
        If FatturaCaricata = 1 Then Exit Sub
        Dim myReader As OleDbDataReader
        Dim myOleDbCommand As OleDbCommand
        Dim MaxNumDoc As Integer
        Dim ZeroDoc As String
        Dim ZeroDoc1 As String
        Dim ZeroDoc2 As String
        ZeroDoc = ""
        ZeroDoc1 = ""
        ZeroDoc2 = ""

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim strSQLPRODOTT As Object = "SELECT Count(*) FROM " & "DocFtPA" & TipoTrasmissione

        myOleDbCommand = New OleDbCommand(strSQLPRODOTT, objConnection)

        myReader = myOleDbCommand.ExecuteReader()
        myReader.Read()
        Dim counterTabStoricoDoc12PRA12PR As Integer = myReader(0)
        myReader.Close()
        If counterTabStoricoDoc12PRA12PR > 0 Then
            If TextBox147.Text <> "" Then
                ' With a year typed in, the value is bound as a parameter; otherwise the current
                ' year is written directly into the SQL text.
                strSQLPRODOTT = "SELECT MAX(Numero) FROM " & "DocFtPA" & TipoTrasmissione & " WHERE Anno=?"
            Else
                strSQLPRODOTT = "SELECT MAX(Numero) FROM " & "DocFtPA" & TipoTrasmissione & " WHERE Anno=" & Date.Today.Year
            End If
            myOleDbCommand = New OleDbCommand(strSQLPRODOTT, objConnection)
            If TextBox147.Text <> "" Then myOleDbCommand.Parameters.AddWithValue("?", TextBox147.Text)
            Dim myReaderMax As OleDbDataReader = myOleDbCommand.ExecuteReader()
            myReaderMax.Read()
            Try
                ' Int drops any fraction of MAX+1. If this throws, for example because MAX
                ' returned no usable number for that year, the Catch sets "0001".
                MaxNumDoc = CInt(Int(myReaderMax(0) + 1))
                ' Padding works by threshold: 7 gets all three zeros and becomes "0007", 42
                ' becomes "0042", 999 becomes "0999", and 1000 or more is shown unpadded.
                If MaxNumDoc < 1000 Then ZeroDoc = "0"
                If MaxNumDoc < 100 Then ZeroDoc1 = "0"
                If MaxNumDoc < 10 Then ZeroDoc2 = "0"
                TextBox57.Text = ZeroDoc & ZeroDoc1 & ZeroDoc2 & MaxNumDoc.ToString
            Catch ex As Exception
                TextBox57.Text = "0001"
            End Try
        Else
            TextBox57.Text = "0001"
        End If
        ' The year is filled in only after the query, so an empty box ends up showing the same
        ' current year that the query used.
        If TextBox147.Text = "" Then TextBox147.Text = Date.Today.Year.ToString

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub
    ''' <summary>
    ''' Computes the next invoice number for TextBox75 and a five-digit sending counter for
    ''' TextBox4. The invoice number comes from the PA12 and PR12 tables, filtered by year and by
    ''' the numbering series in TextBox1. When DatiFatture column 17 holds a value, the counter is
    ''' then rebuilt around it.
    ''' </summary>
    Private Sub numerofattura()
        If FatturaCaricata = 1 Then Exit Sub
        Dim myReaderA5 As OleDbDataReader
        Dim myReader As OleDbDataReader
        Dim myOleDbCommand As OleDbCommand
        Dim MaxNumDoc As String
        Dim ZeroDoc As String
        Dim ZeroDoc1 As String
        Dim ZeroDoc2 As String
        Dim ZeroDoc3 As String
        Dim StringaAnnoA5 As String
        Dim TabelleFatt As Integer
        Dim conta As Integer
        Dim counterA5 As String
        Dim counterTabPR12 As Integer
        Dim counterTabPR12A5 As Integer
        Dim counterTabPR12B As Integer
        If NewNum = 0 Then
            StringaAnnoA5 = Date.Today.Year
            ' The year defaults to today's and is taken from the first four characters of
            ' TextBox74 unless that box still shows the "AAAA-MM-GG" placeholder or is shorter
            ' than four characters.
            If TextBox74.Text.Length >= 4 And TextBox74.Text <> "AAAA-MM-GG" Then StringaAnnoA5 = TextBox74.Text.Substring(0, 4)

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim CercaMaxDoc As String = "SELECT count(*) FROM " & "FattureElettronichePA12" & " WHERE Anno=? AND Numerazione=?"
            Dim mycommand As OleDbCommand = New OleDbCommand(CercaMaxDoc, objConnection)
            mycommand.Parameters.AddWithValue("?", StringaAnnoA5)
            mycommand.Parameters.AddWithValue("?", TextBox1.Text)
            Dim myReader1A5 As OleDbDataReader = mycommand.ExecuteReader()
            myReader1A5.Read()
            counterTabPR12 = myReader1A5(0)
            myReader1A5.Close()

            ' MAX is queried only when the count is nonzero, so a series with no rows keeps 0 as
            ' its maximum.
            If counterTabPR12 = 0 Then
                counterTabPR12A5 = counterTabPR12
            Else
                CercaMaxDoc = "SELECT max(numero) FROM " & "FattureElettronichePA12" & " WHERE Anno=? AND Numerazione=?"
                Dim mycommand1A5 As OleDbCommand = New OleDbCommand(CercaMaxDoc, objConnection)
                mycommand1A5.Parameters.AddWithValue("?", StringaAnnoA5)
                mycommand1A5.Parameters.AddWithValue("?", TextBox1.Text)
                Dim myReader6A5 As OleDbDataReader = mycommand1A5.ExecuteReader()
                myReader6A5.Read()
                counterTabPR12A5 = myReader6A5(0)
                myReader6A5.Close()
            End If

            CercaMaxDoc = "SELECT count(*) FROM " & "FattureElettronichePR12" & " WHERE Anno=? AND Numerazione=?"
            Dim mycommand5 As OleDbCommand = New OleDbCommand(CercaMaxDoc, objConnection)
            mycommand5.Parameters.AddWithValue("?", StringaAnnoA5)
            mycommand5.Parameters.AddWithValue("?", TextBox1.Text)
            Dim myReader5A5 As OleDbDataReader = mycommand5.ExecuteReader()
            myReader5A5.Read()
            counterTabPR12 = myReader5A5(0)
            myReader5A5.Close()

            If counterTabPR12 = 0 Then
                counterTabPR12B = counterTabPR12
            Else
                CercaMaxDoc = "SELECT max(numero) FROM " & "FattureElettronichePR12" & " WHERE Anno=? AND Numerazione=?"
                Dim mycommand6 As OleDbCommand = New OleDbCommand(CercaMaxDoc, objConnection)
                mycommand6.Parameters.AddWithValue("?", StringaAnnoA5)
                mycommand6.Parameters.AddWithValue("?", TextBox1.Text)
                Dim myReader6 As OleDbDataReader = mycommand6.ExecuteReader()
                myReader6.Read()
                counterTabPR12B = myReader6(0)
                myReader6.Close()
            End If


            ' The higher of the two tables' maxima wins. For example, a PA maximum of 12 and a PR
            ' maximum of 15 give 16 in TextBox75.
            If counterTabPR12B > counterTabPR12A5 Then counterTabPR12A5 = counterTabPR12B
            TextBox75.Text = counterTabPR12A5 + 1
            conta = 0
            CercaMaxDoc = "Select count(*) FROM " & "DatiFatture"
            Dim mycommandA5 As OleDbCommand = New OleDbCommand(CercaMaxDoc, objConnection)
            myReaderA5 = mycommandA5.ExecuteReader()
            myReaderA5.Read()
            counterA5 = myReaderA5(0)
            myReaderA5.Close()
            Dim EsercizioA5 As String = ""
            ' Only the first DatiFatture row is read; its column 17 becomes the LIKE fragment, and
            ' stays empty when the table has no rows.
            If counterA5 > 0 Then
                CercaMaxDoc = "Select * FROM " & "DatiFatture"
                Dim mycommandA6 As OleDbCommand = New OleDbCommand(CercaMaxDoc, objConnection)
                Dim myReaderA6 As OleDbDataReader = mycommandA6.ExecuteReader()
                myReaderA6.Read()
                EsercizioA5 = myReaderA6(17).ToString
                myReaderA6.Close()
            End If

            ' With an empty fragment the pattern is '%%', which matches every non-null
            ' ProgressivoInvio, so all joined invoices are counted.
            CercaMaxDoc = "SELECT count(*) FROM " & "FattureElettronichePA12" & " INNER JOIN " & "FattureElettronichePA12IntestazioneSalvaDT" & " ON " & "FattureElettronichePA12" & ".ID=" & "FattureElettronichePA12IntestazioneSalvaDT" & ".IDFattura WHERE ProgressivoInvio LIKE '%" & EsercizioA5 & "%'"

            Dim myOleDbCommandA5 As OleDbCommand = New OleDbCommand(CercaMaxDoc, objConnection)
            myReaderA5 = myOleDbCommandA5.ExecuteReader()
            myReaderA5.Read()
            TabelleFatt = myReaderA5(0)
            myReaderA5.Close()

            CercaMaxDoc = "SELECT count(*) FROM " & "FattureElettronichePR12" & " INNER JOIN " & "FattureElettronichePR12IntestazioneSalvaDT" & " ON " & "FattureElettronichePR12" & ".ID=" & "FattureElettronichePR12IntestazioneSalvaDT" & ".IDFattura WHERE ProgressivoInvio LIKE '%" & EsercizioA5 & "%'"

            myOleDbCommand = New OleDbCommand(CercaMaxDoc, objConnection)
            myReaderA5 = myOleDbCommand.ExecuteReader()
            myReaderA5.Read()
            TabelleFatt = TabelleFatt + myReaderA5(0)
            myReaderA5.Close()
            ' The counter is the combined PA and PR match count plus one, so with no matches it
            ' starts at 1.
            conta = TabelleFatt + 1

            ZeroDoc = "0"
            ZeroDoc1 = "0"
            ZeroDoc2 = "0"
            ZeroDoc3 = "0"
            Dim stringa55 As String = ""
            ' Pads to five digits: conta 7 gives "00007", 123 gives "00123", and 10000 or more is
            ' left unpadded.
            If conta > 9 Then ZeroDoc3 = ""
            If conta > 99 Then ZeroDoc2 = ""
            If conta > 999 Then ZeroDoc1 = ""
            If conta > 9999 Then ZeroDoc = ""
            TextBox4.Text = ZeroDoc & ZeroDoc1 & ZeroDoc2 & ZeroDoc3 & conta

        Else
            TextBox75.Text = NewNum
        End If
        ' Runs in both branches. When column 17 is non-blank, TextBox4 keeps characters 1 to 4 of
        ' its padded value and appends column 17; for example "00123" with "AB" becomes "0123AB".
        ' Any exception, such as a TextBox4 shorter than five characters, is swallowed and
        ' TextBox4 keeps its value.
        Try
            'PARTE PER TOGLIERE L'ESERCIZIO IN CASO DI NUOVA NUMERAZIONE
            Dim strSQLPRODOTT As Object = "Select count(*) FROM " & "DatiFatture"
            Dim mycommandA5 As OleDbCommand = New OleDbCommand(CStr(strSQLPRODOTT), objConnection)
            Dim myReaderA55 As OleDbDataReader = mycommandA5.ExecuteReader()
            myReaderA55.Read()
            Dim counterA5cod5 As String = myReaderA55(0)
            myReaderA55.Close()
            If counterA5cod5 > 0 Then
                strSQLPRODOTT = "Select * FROM " & "DatiFatture"

                Dim mycommandA6 As OleDbCommand = New OleDbCommand(CStr(strSQLPRODOTT), objConnection)
                Dim myReaderA66 As OleDbDataReader = mycommandA6.ExecuteReader()
                myReaderA66.Read()
                If myReaderA66(17).ToString.Replace(" ", "") <> "" Then TextBox4.Text = TextBox4.Text.Substring(1, 4) & myReaderA66(17).ToString
                myReaderA66.Close()
            End If

        Catch Exc As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills ComboBox4 and ComboBox5 with the four VAT rates from Principale's IVA1 to IVA4 boxes.
    ''' Each selects index SelectionStart + 3, which is the fourth rate when SelectionStart is 0.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add(Principale.IVA1.Text)
        ComboBox4.Items.Add(Principale.IVA2.Text)
        ComboBox4.Items.Add(Principale.IVA3.Text)
        ComboBox4.Items.Add(Principale.IVA4.Text)
        ComboBox4.SelectedIndex = ComboBox4.SelectionStart + 3
        ComboBox5.Items.Clear()

        ComboBox5.Items.Add(Principale.IVA1.Text)
        ComboBox5.Items.Add(Principale.IVA2.Text)
        ComboBox5.Items.Add(Principale.IVA3.Text)
        ComboBox5.Items.Add(Principale.IVA4.Text)

        ComboBox5.SelectedIndex = ComboBox5.SelectionStart + 3

    End Sub
    ''' <summary>
    ''' Loads every code from ISO31661ALPHA2 into both country combos, using a count query to bound
    ''' the read loop, and does not clear the combos first. Selecting "IT" at the end fires both
    ''' SelectedIndexChanged handlers when that code is in the list.
    ''' </summary>
    Private Sub RiempiComboIDPaese()
        If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
        Dim objCmd As OleDbCommand
        Dim strSQLdett As Object = "SELECT count(*) FROM " & "ISO31661ALPHA2"
        objCmd = New OleDbCommand(strSQLdett, objConnectionFTPA)
        Dim objReader As OleDbDataReader = objCmd.ExecuteReader()
        objReader.Read()
        Dim counter As Integer = objReader(0)
        objReader.Close()
        If counter > 0 Then
            strSQLdett = "SELECT codice FROM " & "ISO31661ALPHA2"
            Dim objCmdL As New OleDbCommand(strSQLdett, objConnectionFTPA)
            Dim objReaderL As OleDbDataReader = objCmdL.ExecuteReader()
            For i = 0 To counter - 1
                objReaderL.Read()
                ComboBox1.Items.Add(objReaderL(0).ToString)
                ComboBox7.Items.Add(objReaderL(0).ToString)
            Next
            objReaderL.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()


        ComboBox1.SelectedItem = "IT"
        ComboBox7.SelectedItem = "IT"

    End Sub
    ''' <summary>
    ''' Records the code, shows its country name from RicavaPaese in TextBox2, then calls
    ''' VisualizzazioneXML.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        VARCombobox1 = ComboBox1.Text
        TextBox2.Text = RicavaPaese(ComboBox1.Text)
        VisualizzazioneXML()

    End Sub
    ''' <summary>
    ''' Same steps as the ComboBox1 handler, writing the country name into TextBox58 instead.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        VARCombobox7 = ComboBox7.Text
        TextBox58.Text = RicavaPaese(ComboBox7.Text)
        VisualizzazioneXML()

    End Sub
    ''' <summary>
    ''' Returns the stato column for the given code, or "" when the code is not found. The count
    ''' query runs first so the second reader is read only when a row exists. Because there is no As
    ''' clause, the declared return type is Object.
    ''' </summary>
    Public Function RicavaPaese(ByVal codice As String)

        Dim objCmd As OleDbCommand
        Dim StringaStato As String = ""
        If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
        Dim strSQLdett As Object = "SELECT count(*) FROM " & "ISO31661ALPHA2" & " WHERE codice=?"
        objCmd = New OleDbCommand(strSQLdett, objConnectionFTPA)
        objCmd.Parameters.AddWithValue("?", codice)
        Dim objReader As OleDbDataReader = objCmd.ExecuteReader()
        objReader.Read()
        Dim counter As Integer = objReader(0)
        objReader.Close()
        If counter > 0 Then
            strSQLdett = "SELECT stato FROM " & "ISO31661ALPHA2" & " WHERE codice=?"
            Dim objCmdR As New OleDbCommand(strSQLdett, objConnectionFTPA)
            objCmdR.Parameters.AddWithValue("?", codice)
            Dim objReaderL As OleDbDataReader = objCmdR.ExecuteReader()
            objReaderL.Read()
            StringaStato = objReaderL(0).ToString
            objReaderL.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
        Return StringaStato
    End Function
    ''' <summary>
    ''' Offers six document types and selects index SelectionStart, which is "Fattura" when
    ''' SelectionStart is 0.
    ''' </summary>
    Private Sub RiempiTipoDocumento()
        ComboBox9.Items.Clear()
        ComboBox9.Items.Add("Fattura")
        ComboBox9.Items.Add("Acconto/Anticipo su Fattura")
        ComboBox9.Items.Add("Acconto/Anticipo su Parcella")
        ComboBox9.Items.Add("Nota di Credito")
        ComboBox9.Items.Add("Nota di Debito")
        ComboBox9.Items.Add("Parcella")

        ComboBox9.SelectedIndex = ComboBox9.SelectionStart

    End Sub
    ''' <summary>
    ''' Lists the regime codes RF01 to RF19, each followed by a description, and defaults to "RF18
    ''' Altro". Setting that default fires ComboBox61_SelectedIndexChanged.
    ''' </summary>
    Private Sub RiempiComboboxRegimeFiscale()
        ComboBox61.Items.Clear()
        ComboBox61.Items.Add("RF01 Ordinario")
        ComboBox61.Items.Add("RF02 Contribuenti minimi")
        ComboBox61.Items.Add("RF03 Nuove iniziative produttive")
        ComboBox61.Items.Add("RF04 Agricoltura e attività connesse e pesca")
        ComboBox61.Items.Add("RF05 Vendita sali e tabacchi")
        ComboBox61.Items.Add("RF06 Commercio fiammiferi")
        ComboBox61.Items.Add("RF07 Editoria")
        ComboBox61.Items.Add("RF08 Gestione servizi telefonia pubblica")
        ComboBox61.Items.Add("RF09 Rivendita documenti di trasporto pubblico e di sosta")
        ComboBox61.Items.Add("RF10 Intrattenimenti, giochi e altre attività di cui alla tariffa allegata al DPR 640/72")
        ComboBox61.Items.Add("RF11 Agenzie viaggi e turismo")
        ComboBox61.Items.Add("RF12 Agriturismo")
        ComboBox61.Items.Add("RF13 Vendite a domicilio")
        ComboBox61.Items.Add("RF14 Rivendita beni usati, oggetti d’arte, d’antiquariato o da collezione")
        ComboBox61.Items.Add("RF15 Agenzie di vendite all’asta di oggetti d’arte, antiquariato o da collezione")
        ComboBox61.Items.Add("RF16 IVA per cassa P.A.")
        ComboBox61.Items.Add("RF17 IVA per cassa")
        ComboBox61.Items.Add("RF18 Altro")
        ComboBox61.Items.Add("RF19 Regime forfettario")


        ComboBox61.SelectedItem = "RF18 Altro"




    End Sub
    ''' <summary>
    ''' The first four characters are the code, so "RF01 Ordinario" yields "RF01". Text shorter than
    ''' four characters, such as an empty selection, makes Substring throw and TextBox22 is cleared.
    ''' </summary>
    Private Sub ComboBox61_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox61.SelectedIndexChanged
        Try
            TextBox22.Text = ComboBox61.Text.Substring(0, 4)
        Catch ex As Exception
            TextBox22.Text = ""
        End Try
        VisualizzazioneXML()
    End Sub
    ''' <summary>
    ''' Shows the IBAN from the row with the highest ID, reading column 1. A missing table, or an
    ''' empty one where myReader(1) is read with no current row, raises an exception and leaves
    ''' TextBox196 empty.
    ''' </summary>
    Private Sub CaricaIBAN()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim strSQL As Object = "SELECT * FROM TabIBAN Order By ID Desc"
            Dim mycommand As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim myReader As OleDbDataReader = mycommand.ExecuteReader()
            myReader.Read()

            TextBox196.Text = myReader(1)

            myReader.Close()
        Catch ex As Exception
            TextBox196.Text = ""
        End Try
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
