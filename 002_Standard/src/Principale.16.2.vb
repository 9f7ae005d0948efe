' Checks the MySQL schema for tables and columns that other features need, and creates or migrates
' them when they are missing. Each method builds its own connection from the form's address,
' database, user and password text boxes. It runs a probe query inside Try and treats any
' exception as a sign that the object is absent, so all creation and migration work happens in the
' Catch block. The two invoice-VAT methods also back-fill one VAT row per existing invoice. They
' expect the invoice tables to exist with ID, Giorno, Mese and Anno columns.
Imports System.Data.OleDb
Imports System.Drawing.Bitmap
Imports System.Drawing.Color
Imports System.Drawing.Imaging
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Threading
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes sure IvaFattureR exists. When it has to be created, it gives every row of FattureR a
    ''' matching IvaFattureR row holding the four VAT rates in force on that invoice's date.
    ''' </summary>
    Private Sub iTabIvaFattureR()

        Dim dbconn As MySqlConnection
        Dim dbcomm As MySqlCommand
        Dim dbread As MySqlDataReader
        Dim dbread2 As MySqlDataReader, testo As String, testo1 As String, che As Double, num As Integer, sconto As Double, prezzo As Double, aliquotaiva As Double, qtaMer As Integer, primaqtaMer As Integer
        Dim dbadapt As MySqlDataAdapter
        Dim Forni As MySqlCommand
        Dim Righe As Object, q As Integer
        Dim dbadaptcontr As MySqlDataAdapter
        Dim importodopoSconto As Double
        Dim TestoSuperiore As String

        ' The connection string is concatenated from the text boxes, so they must already hold
        ' valid server details. Connect Timeout=30 limits how long Open waits before throwing.
        dbconn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If

            ' Probe only: if IvaFattureR exists the count succeeds, its value is ignored and the
            ' method ends without changes.
            testo = "SELECT count(*) FROM IvaFattureR"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        Catch ex As Exception
            ' Reached when the probe throws. The connection is reopened only if the failure left
            ' it closed, so a failure inside ExecuteReader keeps using the already open
            ' connection.
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If
            'creo la tabella.
            testo = ("create table IvaFattureR (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)")
            ' Creates the table before any rows are copied. If creation fails, the exception
            ' leaves the method before the back-fill starts.
            Forni = New MySqlCommand(testo, dbconn)
            dbadaptcontr = Forni.ExecuteScalar()
            '*****************************
            '*****************************
            testo = "SELECT count(*) FROM FattureR"

            ' The FattureR row count decides whether back-filling is needed at all and also sets
            ' the loop bound below.
            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If Righe > 0 Then

                testo = "SELECT ID,Giorno,Mese,Anno FROM FattureR"
                dbcomm = New MySqlCommand(testo, dbconn)
                dbread = dbcomm.ExecuteReader()
                Dim tabella As New DataTable()
                tabella.Load(dbread)
                dbread.Close()
                ' The loop runs to the count read earlier, not to tabella.Rows.Count, so it
                ' assumes FattureR did not gain or lose rows between the two queries.
                For q = 0 To Righe - 1 Step 1
                    Dim riga As DataRow = tabella.Rows(q)
                    ' The date is built from Giorno, Mese and Anno.
                    Dim data As Date = DateSerial(CInt(riga(3)), CInt(riga(2)), CInt(riga(1)))
                    ' Invoices are split at 17 September 2011 to choose which set of rates to
                    ' record.
                    Dim cambioIVA As Object = New Date(2011, 9, 17)
                    ' The comparison is strict. An invoice dated 16/9/2011 gets IVA4 = 20, while
                    ' one dated 17/9/2011 or later gets 21. IVA1 to IVA3 are 0, 4 and 10 in both
                    ' cases.
                    If data < cambioIVA Then
                        testo = ("INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@IDFattura,0,4,10,20)")
                    Else
                        testo = ("INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@IDFattura,0,4,10,21)")
                    End If
                    Forni = New MySqlCommand(testo, dbconn)
                    ' The invoice ID from column 0 is passed as a parameter, linking the new VAT
                    ' row to its invoice.
                    Forni.Parameters.AddWithValue("@IDFattura", riga(0))
                    dbadaptcontr = Forni.ExecuteScalar()
                Next
                dbread.Close()
            End If

            '*****************************
            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        Finally
            ' Closing here also covers an exception thrown inside the Catch block. Closing an
            ' already closed connection has no effect, so the earlier Close calls do not conflict.
            dbconn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as iTabIvaFattureR, but for Fatture and IvaFatture. When IvaFatture is missing,
    ''' it also creates OpzioniIva.
    ''' </summary>
    Private Sub iTabIvaFatture()
        Dim dbconn As MySqlConnection
        Dim dbcomm As MySqlCommand
        Dim dbread As MySqlDataReader
        Dim dbread2 As MySqlDataReader, testo As String, testo1 As String, che As Double, num As Integer, sconto As Double, prezzo As Double, aliquotaiva As Double, qtaMer As Integer, primaqtaMer As Integer
        Dim dbadapt As MySqlDataAdapter
        Dim Forni As MySqlCommand
        Dim Righe As Object, q As Integer
        Dim dbadaptcontr As MySqlDataAdapter
        Dim importodopoSconto As Double
        Dim TestoSuperiore As String
        Dim dbreadQta As MySqlDataReader
        Dim dbcommQta As MySqlCommand

        dbconn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If dbconn.State = ConnectionState.Closed Then
                ' Opening the connection inside Try means that a failed Open also sends control to
                ' the Catch block, which then tries Open again.
                dbconn.Open()
            End If

            testo = "SELECT count(*) FROM IvaFatture"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        Catch ex As Exception
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If
            'creo la tabella.
            testo = ("create table OpzioniIva (ID int primary key,IVA1 int,IVA2 int,IVA3 int,IVA4 int)")
            Forni = New MySqlCommand(testo, dbconn)
            dbadaptcontr = Forni.ExecuteScalar()
            testo = ("INSERT INTO OpzioniIva (ID,IVA1,IVA2,IVA3,IVA4) VALUES (0,0,4,10,21)")
            Forni = New MySqlCommand(testo, dbconn)
            dbadaptcontr = Forni.ExecuteScalar()

            ' IvaFatture is created after OpzioniIva. A failure on either statement stops the
            ' method before any invoice is back-filled.
            testo = ("create table IvaFatture (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)")
            Forni = New MySqlCommand(testo, dbconn)
            dbadaptcontr = Forni.ExecuteScalar()
            '*****************************
            '*****************************
            testo = "SELECT count(*) FROM Fatture"

            ' Counts Fatture to decide whether there are invoices to back-fill and how many rows
            ' the loop visits.
            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If Righe > 0 Then

                testo = "SELECT ID,Giorno,Mese,Anno FROM Fatture"
                dbcomm = New MySqlCommand(testo, dbconn)
                dbread = dbcomm.ExecuteReader()
                Dim tabella As New DataTable()
                tabella.Load(dbread)
                dbread.Close()
                For q = 0 To Righe - 1 Step 1
                    Dim riga As DataRow = tabella.Rows(q)
                    ' DateSerial takes year, month and day, so columns 3, 2 and 1 map to Anno,
                    ' Mese and Giorno.
                    Dim data As Date = DateSerial(CInt(riga(3)), CInt(riga(2)), CInt(riga(1)))
                    Dim cambioIVA As Object = New Date(2011, 9, 17)
                    ' Uses the same cutoff rule as the received-invoice method. Dates before
                    ' 17/9/2011 record 20 as the fourth rate and later ones record 21.
                    If data < cambioIVA Then
                        testo = ("INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@IDFattura,0,4,10,20)")
                    Else
                        testo = ("INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@IDFattura,0,4,10,21)")
                    End If
                    
                    

                    Forni = New MySqlCommand(testo, dbconn)
                    Forni.Parameters.AddWithValue("@IDFattura", riga(0))
                    dbadaptcontr = Forni.ExecuteScalar()
                Next
                dbread.Close()
            End If

            '*****************************
            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        End Try



    End Sub
    ''' <summary>
    ''' Adds the IVAconsigliata column to Materiale when it is not there yet.
    ''' </summary>
    Private Sub iTabMaterialeIVAconsigliata()
        Dim dbconn As MySqlConnection
        Dim dbcomm As MySqlCommand
        Dim dbread As MySqlDataReader
        Dim testo As String
        Dim dbadapt As MySqlDataAdapter
        Dim Forni As MySqlCommand
        Dim Righe As Object
        dbconn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If

            ' Counting a named column fails when the column does not exist, even if Materiale is
            ' empty. That makes this a reliable check for the column.
            testo = "SELECT count(IVAconsigliata) FROM Materiale"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        Catch ex As Exception
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If
            ' The new column is text and added without a default, so existing Materiale rows get
            ' NULL in it.
            testo = ("alter table Materiale add column IVAconsigliata text")
            Forni = New MySqlCommand(testo, dbconn)
            dbadapt = Forni.ExecuteScalar()
            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Creates the StatCli table the first time the probe finds it missing.
    ''' </summary>
    Private Sub iTabStatCli()
        Dim dbconn As MySqlConnection
        Dim dbcomm As MySqlCommand
        Dim dbread As MySqlDataReader
        Dim testo As String
        Dim dbadapt As MySqlDataAdapter
        Dim Forni As MySqlCommand
        Dim Righe As Object
        dbconn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If

            ' Only the success or failure of this count matters; the row count itself is
            ' discarded.
            testo = "SELECT count(*) FROM StatCli"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        Catch ex As Exception
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If
            'creo la tabella.
            testo = ("create table StatCli (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDCliente int,CodBar VARCHAR(255), Descrizione VARCHAR(255), Prezzo double(19,4), Data Date, Ora Time, Qta int, CH text, PAG text, IDMerce int, NomeCli VARCHAR(255), IDDipendente int, NomeDip VARCHAR(255))")
            Forni = New MySqlCommand(testo, dbconn)
            dbadapt = Forni.ExecuteScalar()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Creates the two barcode queue tables when the print queue table is missing.
    ''' </summary>
    Private Sub iTabCodaStampaCodBar()
        Dim dbconn As MySqlConnection
        Dim dbcomm As MySqlCommand
        Dim dbread As MySqlDataReader
        Dim testo As String
        Dim dbadapt, dbad1 As MySqlDataAdapter
        Dim Forni As MySqlCommand
        Dim Righe As Object
        dbconn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If

            testo = "SELECT count(*) FROM TabCodaStampaCodBar"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        Catch ex As Exception
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If
            'creo la tabella.
            testo = ("create table TabCodaCaricoCodBar (ID INTEGER NOT NULL AUTO_INCREMENT primary key, CODBAR VARCHAR(255), Modello VARCHAR(255), Colore VARCHAR(255), Prezzo double(19,2), Linea VARCHAR(255))")
            Forni = New MySqlCommand(testo, dbconn)
            dbadapt = Forni.ExecuteScalar()

            ' The print queue adds Pagina, Riga and Colonna to the load queue's columns to hold
            ' each label's position on the printed sheet.
            testo = ("create table TabCodaStampaCodBar (ID INTEGER NOT NULL AUTO_INCREMENT primary key, CODBAR VARCHAR(255), Modello VARCHAR(255), Colore VARCHAR(255), Prezzo double(19,2), Linea VARCHAR(255),Pagina int, Riga int, Colonna int)")
            Forni = New MySqlCommand(testo, dbconn)
            dbad1 = Forni.ExecuteScalar()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' One-time migration that removes duplicate Merce rows from Materiale and then adds the
    ''' MerceDistinct column.
    ''' </summary>
    Private Sub iTabMaterialeDistinct()
        Dim dbconn As MySqlConnection
        Dim dbcomm As MySqlCommand
        Dim dbread As MySqlDataReader
        Dim dbread2 As MySqlDataReader
        Dim testo As String
        Dim dbadapt, dbadapt2 As MySqlDataAdapter
        Dim Forni, Forni1 As MySqlCommand
        Dim Righe As Object
        Dim q As Integer
        dbconn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If

            ' The MerceDistinct column acts as a marker. Once it exists this probe succeeds, so
            ' the deduplication below never runs again.
            testo = "SELECT count(MerceDistinct) FROM Materiale"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        Catch ex As Exception
            ' No reopen here: the query relies on the connection opened in the Try block still
            ' being open after the probe failed.
            testo = "SELECT count(Merce) FROM Materiale"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()
            ' count(Merce) counts only non-null values. When every Merce is NULL the result is 0
            ' and deletion is skipped.
            If Righe > 0 Then

                ' Each Merce value is read once with its newest ID, so that row is kept and the
                ' older duplicates are deleted. For example, with rows (ID 3, 'A')
                ' and (ID 7, 'A'), ID 7 is read and deletes ID 3.
                testo = "SELECT Merce,MAX(ID) FROM Materiale GROUP BY Merce ORDER BY MAX(ID) DESC"
                dbcomm = New MySqlCommand(testo, dbconn)
                dbread = dbcomm.ExecuteReader()
                Dim tabella As New DataTable()
                tabella.Load(dbread)
                dbread.Close()
                ' The loop is bounded by the rows actually loaded, one per distinct Merce value.
                For q = 0 To tabella.Rows.Count - 1 Step 1
                    Dim riga As DataRow = tabella.Rows(q)
                    ' Every row sharing the Merce value except the kept ID is deleted. Rows with
                    ' NULL Merce form their own group, but Merce=NULL matches nothing in SQL, so
                    ' those rows are never deleted.
                    testo = "DELETE FROM Materiale WHERE Merce=@Merce AND ID<>@ID"
                    Forni = New MySqlCommand(testo, dbconn)
                    Forni.Parameters.AddWithValue("@Merce", riga(0))
                    Forni.Parameters.AddWithValue("@ID", riga(1))
                    dbadapt = Forni.ExecuteScalar()
                Next
                dbread.Close()
            End If
            ' The connection is closed and reopened between the deletions and the ALTER, so the
            ' schema change runs on a fresh connection.
            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If

            ' The column is added only after deduplication finishes. If any delete throws, the
            ' column stays absent and the whole migration is attempted again on the next call.
            testo = ("alter table Materiale add column MerceDistinct int")
            Forni = New MySqlCommand(testo, dbconn)
            dbadapt = Forni.ExecuteScalar()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds Table03RF with the Mod1 column, but only while the table is empty.
    ''' </summary>
    Private Sub iTabTab03RF2()
        Dim dbconn As MySqlConnection
        Dim dbcomm As MySqlCommand
        Dim dbread As MySqlDataReader
        Dim dbread2 As MySqlDataReader
        Dim testo As String
        Dim dbadapt, dbadapt2 As MySqlDataAdapter
        Dim Forni, Forni1 As MySqlCommand
        Dim Righe As Object
        Dim appo As Object
        dbconn = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If

            ' Checks for the Mod1 column. If it exists the method changes nothing.
            testo = "SELECT count(Mod1) FROM Table03RF"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            Righe = dbread.Item(0)
            dbread.Close()

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        Catch ex As Exception
            If dbconn.State = ConnectionState.Closed Then
                dbconn.Open()
            End If

            ' Reached when Mod1 is missing. The row count decides whether the table can be dropped
            ' without losing data.
            testo = "SELECT count(*) FROM Table03RF"

            dbcomm = New MySqlCommand(testo, dbconn)
            dbread = dbcomm.ExecuteReader()
            dbread.Read()
            appo = dbread.Item(0)
            dbread.Close()

            ' Only an empty table is rebuilt. With one or more rows nothing changes, so later
            ' calls keep failing the probe and repeat this count.
            If appo = 0 Then
                ' The table is dropped before the new definition is created, so a failure in the
                ' create statement leaves no Table03RF at all.
                testo = ("DROP TABLE Table03RF")
                Forni = New MySqlCommand(testo, dbconn)
                dbadapt = Forni.ExecuteScalar()

                'creo la tabella.
                testo = ("create table Table03RF (ID INTEGER NOT NULL AUTO_INCREMENT primary key, CODICE VARCHAR(255), CampoA1 VARCHAR(255), Note1 VARCHAR(255),Mod1 int)")
                Forni1 = New MySqlCommand(testo, dbconn)
                dbadapt2 = Forni1.ExecuteScalar()
            End If

            If dbconn.State = ConnectionState.Open Then
                dbconn.Close()
            End If

        End Try
    End Sub
End Class
