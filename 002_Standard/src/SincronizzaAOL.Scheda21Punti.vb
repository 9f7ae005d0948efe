' Copies a local OleDb table into a per-network MySQL table whose name is the local name plus "OL"
' plus IDRete, with two leading columns NomeLocale and IDLocale. ProvaCreaAOL first creates the
' remote table from the local column list, or adds local columns it lacks.
' sincronizzaScheda21PuntiOnLine then inserts every local row through parameterised commands. Both
' methods share objConnection (local) and objConnection2 (remote) and open and close them around
' each step. Button1_Click guards the run with the avvio flag and asks for confirmation before
' calling sincronizza.
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Mail

Partial Public Class SincronizzaAOL
    Inherits System.Windows.Forms.Form

#Region "sincronizza"
    ''' <summary>
    ''' Makes sure the remote copy of NomeTabella exists and has at least as many columns as the
    ''' local table. Any exception raised before esiste is set is taken to mean the table is
    ''' missing, and the Catch builds it. Each column type comes from the .NET type name of the
    ''' local column.
    ''' </summary>
    Private Sub ProvaCreaAOL(NomeTabella As String)
        'INIZIALIZZAZIONI:
        Dim stringa As String = ""
        Dim gestiscepassword As Integer = 0
        Dim i, x As Integer
        Dim esiste As Boolean = False
        i = 0
        x = 0
        'FORSE I TESTI SONO TROPPO LUNGHI SULLO SQL
        Try
            Dim var1, varA1 As Integer
            var1 = 0
            varA1 = 0
            Dim strsql As Object
            If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
            'Scopro se la tabella On-Line esiste leggendo il campo ID.
            strsql = "Select ID From " + NomeTabella + "OL" + IDRete
            Dim cmdOnLine As New MySqlCommand(strsql, objConnection2)
            ' This probe throws when the remote table is missing. Control then jumps to the Catch,
            ' which creates the table. Later failures in this Try are passed on to the caller.
            Dim dWOnLine As MySqlDataReader = cmdOnLine.ExecuteReader
            ' Reached only when the probe succeeded, so the Catch can tell "table missing" from a
            ' later failure.
            esiste = True
            'Chiudo la connessione con il Db On Line
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            'Leggo i campi presenti sulle tabelle:
            If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim objDs2 As New DataTable
            Dim objDs1 As New DataTable
            strsql = "SELECT * FROM " + NomeTabella
            Dim objCmd1 = New OleDbCommand(CStr(strsql), objConnection)
            Dim objRReader1 As OleDbDataReader = objCmd1.ExecuteReader()
            objDs1.Load(objRReader1)
            ' Load reads the local rows too, but only the column schema is used here.
            For Each column4 As DataColumn In objDs1.Columns
                varA1 = varA1 + 1
            Next
            ' VB array bounds are inclusive, so these arrays hold varA1 + 1 slots, and only the
            ' first varA1 are filled.
            Dim a(varA1) As String
            Dim b(varA1) As String
            objDs1.Load(objRReader1)
            For Each columnA1 As DataColumn In objDs1.Columns
                a(i) = columnA1.ColumnName
                b(i) = columnA1.DataType.Name
                i = i + 1
            Next
            'SCOPERTA SE LA TABELLA ON-LINE è STRUTTURATA COME QUELLA DELL'AOL:
            strsql = "Select * From " + NomeTabella + "OL" + IDRete
            Dim cmdOnLine1 As New MySqlCommand(strsql, objConnection2)
            Dim dWOnLine1 As MySqlDataReader = cmdOnLine1.ExecuteReader
            objDs2.Load(dWOnLine1)
            For Each column As DataColumn In objDs2.Columns
                var1 = var1 + 1
            Next
            Dim c(var1) As String
            Dim q(var1) As String
            objDs2.Load(dWOnLine1)
            For Each column1 As DataColumn In objDs2.Columns
                c(x) = column1.ColumnName
                q(x) = column1.DataType.Name
                x = x + 1
            Next
            'Chiudo connessione con DB On-Line
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            ' The remote table carries NomeLocale and IDLocale beyond the local columns, so "local
            ' count + 2" is treated as matching structure and nothing is altered. Only counts are
            ' compared, not names or types.
            If x = i + 2 Then
                Exit Sub
            End If
            'Aggiungo i campi non presenti:
            For jj As Integer = 0 To varA1 - 1
                ' Local columns are assumed to be appended at the end. For example, with 10 local
                ' columns and 10 remote ones (8 + 2 extra), var1 - 2 = 8, so local columns 8 and 9
                ' are added.
                If jj >= (var1 - 2) Then
                    If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
                    ' Maps String to Text, Int32 to Int and DateTime to Date. Any other type name
                    ' is sent to MySQL unchanged.
                    strsql = "alter table " + NomeTabella + "OL" + IDRete + " add column " + a(jj) + " " + b(jj).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date")
                    Dim Com7 As New MySqlCommand(strsql, objConnection2)
                    Dim da7 As MySqlDataAdapter = Com7.ExecuteScalar
                    If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                    If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
                    ' Gives every existing remote row an empty value in the newly added column.
                    strsql = "UPDATE " + NomeTabella + "OL" + IDRete + " SET " + a(jj) + "=''"
                    Dim Com71 As New MySqlCommand(strsql, objConnection2)
                    Dim da71 As MySqlDataAdapter = Com71.ExecuteScalar
                    'Richiudo la connesione con il Db On-Line
                    If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                End If
            Next
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            gestiscepassword = 0
        Catch ex As Exception
            ' After a successful probe the error is not a missing table, so the connections are
            ' closed and the exception goes to the caller.
            If esiste Then
                If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                Throw
            End If
            ' Reused here as the running index that fills a1 and b1.
            gestiscepassword = 0
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim var12 As Integer = 0
            Dim objDs4 As New DataTable
            Dim strSql As Object
            strSql = "SELECT * FROM " + NomeTabella
            Dim objCmd3 = New OleDbCommand(CStr(strSql), objConnection)
            Dim objRReader3 As OleDbDataReader = objCmd3.ExecuteReader()
            objDs4.Load(objRReader3)
            For Each column4 As DataColumn In objDs4.Columns
                var12 = var12 + 1
            Next
            Dim a1(var12) As String
            Dim b1(var12) As String
            objDs4.Load(objRReader3)
            For Each column As DataColumn In objDs4.Columns
                a1(gestiscepassword) = column.ColumnName
                b1(gestiscepassword) = column.DataType.Name
                gestiscepassword = gestiscepassword + 1
            Next
            'CREO LA NUOVA TABELLA IN REMOTO
            If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
            ' The remote table always starts with NomeLocale and IDLocale, followed by the local
            ' columns in local order. The insert in sincronizzaScheda21PuntiOnLine relies on this
            ' order.
            strsql = "create table " + NomeTabella + "OL" + IDRete + " (NomeLocale Text(255),IDLocale int,"
            For jj As Integer = 0 To var12 - 1
                stringa = ""
                ' Only a column named exactly "ID" becomes the auto-increment key.
                If a1(jj) = "ID" Then stringa = " Primary Key AUTO_INCREMENT"
                ' For DettaglioMontatura the local column DiV is created remotely as DiVOL.
                If NomeTabella = "DettaglioMontatura" And a1(jj) = "DiV" Then a1(jj) = "DiVOL"
                strsql &= a1(jj) + " " + b1(jj).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") + stringa + ","
            Next
            strsql &= ")"
            ' Each column is appended with a trailing comma, and this removes the last one before
            ' the closing parenthesis.
            strsql = strsql.replace(",)", ")")
            Dim Com6 As New MySqlCommand(strsql, objConnection2)
            Dim da6 As MySqlDataAdapter = Com6.ExecuteScalar
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Starts a synchronisation only when none is running and a network is entered on Principale.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' avvio is set before the checks and cleared again when the user cancels or no network
        ' is selected.
        If avvio = 1 Then Exit Sub
        avvio = 1
        ' Trailing spaces are trimmed, so a box holding only spaces counts as no network selected.
        If Principale.TextBoxROL.Text.TrimEnd(" "c) <> "" Then
            If MsgBox("Si vuole Sincronizzare il proprio Database con quello ON Line?" & vbCrLf & "L'operazione portebbe richiedere molto tempo.", vbYesNo) = vbYes Then
                Call sincronizza()
            Else
                MsgBox("Operazione annullata.", vbOKOnly)
                avvio = 0
            End If
        Else
            MsgBox("Nessuna Rete Selezionata.", vbExclamation)
            avvio = 0
        End If
    End Sub
    ''' <summary>
    ''' Inserts every local row of NomeTabella into its remote copy, one command per row, and
    ''' advances ProgressBar4 as it goes. The remote column names form the INSERT list. The values
    ''' come from the local columns, where the local ID goes to IDLocale and the remote ID gets
    ''' Null. Client ids are translated through IDCliente. A failed row does not stop the loop.
    ''' </summary>
    Private Sub sincronizzaScheda21PuntiOnLine(NomeTabella As String)
        Dim FlagNome2 As String
        Dim ID As Integer
        Dim w2, limit As Integer
        Dim Rs As String
        Dim Temp As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'Vedo quanti record abbiamo sul file locale:
        Dim strSql As String
        strSql = "SELECT Count(*) FROM " + NomeTabella
        Dim objCmd = New OleDbCommand(strSql, objConnection)
        Dim objRReader As OleDbDataReader = objCmd.ExecuteReader()
        objRReader.Read()
        ' The row count drives both the progress bar maximum and the number of Read calls below.
        ' With zero rows nothing remote is touched.
        limit = CInt(objRReader(0))
        objRReader.Close()
        If limit > 0 Then
            'Imposto la massima posizione della Progress Bar
            ProgressBar4.Maximum = limit
            Dim strInsert As Object
            Dim NFielOnLine, jj, kk, NFielOnLine2 As Integer
            FlagNome2 = ""
            w2 = 0
            kk = 0
            jj = 0
            NFielOnLine = 0
            NFielOnLine2 = 0
            Dim objDs4 As New DataTable
            Dim objDs3 As New DataTable
            'Leggo le colonne in remoto:
            If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
            ' Only the schema of the remote table is used. a2 gives the column names for the
            ' INSERT list.
            strSql = "Select * From " + NomeTabella + "OL" + IDRete
            Dim cmdOnLine As New MySqlCommand(strSql, objConnection2)
            Dim dWOnLine As MySqlDataReader = cmdOnLine.ExecuteReader
            objDs3.Load(dWOnLine)
            For Each column1 As DataColumn In objDs3.Columns
                NFielOnLine = NFielOnLine + 1
            Next
            'Definisco Un Vettore tante quante sono le colonne che trovo in remoto:
            Dim a2(NFielOnLine), c2(NFielOnLine) As String
            objDs3.Load(dWOnLine)
            'Leggo i valori del recordset e li metto in un Vettore:
            For Each column1 As DataColumn In objDs3.Columns
                a2(jj) = column1.ColumnName
                c2(jj) = column1.DataType.Name
                jj = jj + 1
            Next
            'Unico i nomi e il numero delle colonne trovate
            strSql = "SELECT * FROM " + NomeTabella
            Dim objCmd3 = New OleDbCommand(strSql, objConnection)
            Dim objRReader3 As OleDbDataReader = objCmd3.ExecuteReader()
            ' The local column names in a1 and types in c1 decide how each value is bound.
            objDs4.Load(objRReader3)
            For Each column1 As DataColumn In objDs4.Columns
                NFielOnLine2 = NFielOnLine2 + 1
            Next
            'Definisco Un Vettore tante quante sono le colonne che trovo in locale:
            Dim a1(NFielOnLine2), c1(NFielOnLine2) As String
            objDs4.Load(objRReader3)
            'Leggo i valori del recordset e li metto in un Vettore:
            For Each column1 As DataColumn In objDs4.Columns
                a1(kk) = column1.ColumnName
                c1(kk) = column1.DataType.Name
                kk = kk + 1
            Next
            ' The list holds every remote column in order, each followed by a comma.
            strInsert = "INSERT INTO " + NomeTabella + "OL" + IDRete + " ("
            For i As Integer = 0 To NFielOnLine - 1
                strInsert &= a2(i) + ","
            Next
            strInsert &= ")"
            ' Turns the last comma into the start of the value list, so the first value is always
            ' @NomeLocale, matching the remote NomeLocale column.
            strInsert = strInsert.Replace(",)", ") VALUES (@NomeLocale,")
            Rs = "'"
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            Dim strinFind As String = ""
            strSql = "SELECT * FROM " + NomeTabella
            Dim objCmd2 = New OleDbCommand(strSql, objConnection)
            Dim objRReader2 As OleDbDataReader = objCmd2.ExecuteReader()
            Dim errori As Integer = 0
            Try
            ' Reads one local row per pass. The Read result is not checked, so limit must still
            ' match the table when the loop runs.
            For i As Integer = 0 To limit - 1
                Dim conta As Integer
                ' A new command for each row keeps one row's parameters from piling up on the
                ' next.
                Dim Com As New MySqlCommand()
                'Iscrizione dei dati al Db in Remoto:
                ProgressBar4.Value = i + 1
                objRReader2.Read()
                strinFind = ""
                Com.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                For ID = 0 To NFielOnLine2 - 1
                    Dim NomePar As String = "@p" & CStr(ID)
                    ' Rs only records whether the column is numeric (empty) or text-like (quote).
                    ' A type outside Text, Date and Int keeps the value from the previous column.
                    If c1(ID).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then Rs = "'"
                    If c1(ID).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then Rs = "'"
                    If c1(ID).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then Rs = ""
                    If c1(ID).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        Dim w4 As Date
                        ' A null date is sent as Null.
                        strinFind = strinFind + NomePar + ","
                        If IsDBNull(objRReader2(ID)) Then
                            Com.Parameters.AddWithValue(NomePar, DBNull.Value)
                        Else
                        ' The date is sent as year-month-day with no zero padding and the time set
                        ' to midnight.
                        w4 = objRReader2(ID)
                        Com.Parameters.AddWithValue(NomePar, CStr(w4.Year) + "-" + CStr(w4.Month) + "-" + CStr(w4.Day) + " 00:00:00")
                        End If
                    Else
                        If a1(ID) = "ID" Then
                            ' Adds two value slots. The local ID fills IDLocale and Null lets the
                            ' remote auto-increment ID assign itself. For example, with local
                            ' columns ID, A, B the values are @NomeLocale, @p0, Null, @p1, @p2,
                            ' against remote NomeLocale, IDLocale, ID, A, B.
                            strinFind = strinFind & NomePar & ",Null,"
                            Com.Parameters.AddWithValue(NomePar, objRReader2(ID))
                        ElseIf a1(ID) = "IDCLIENTE" Then
                            ' Looks the local client id up in column 1 of IDCliente and sends the
                            ' matching value from column 2. If nothing matches, no placeholder or
                            ' parameter is added for this column.
                            For conta = 0 To NUMEROCLI - 1
                                If IDCliente(conta, 1).ToString = objRReader2(ID).ToString Then
                                    strinFind = strinFind + NomePar + ","
                                    If Rs = "" Then
                                        Com.Parameters.AddWithValue(NomePar, IDCliente(conta, 2))
                                    Else
                                        Com.Parameters.AddWithValue(NomePar, IDCliente(conta, 2).ToString)
                                    End If
                                    Exit For
                                End If
                            Next
                        Else
                            strinFind = strinFind + NomePar + ","
                            ' Numeric columns pass the reader value as it is. All others are sent
                            ' as their string form.
                            If Rs = "" Then
                                Com.Parameters.AddWithValue(NomePar, objRReader2(ID))
                            Else
                                Com.Parameters.AddWithValue(NomePar, objRReader2(ID).ToString)
                            End If
                        End If
                    End If
                Next
                strinFind += ")"
                ' Drops the trailing comma and closes the value list that strInsert opened.
                strinFind = strinFind.Replace(",)", ")")
                If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
                Temp = CStr(strInsert & strinFind)
                ' A failing insert is counted and the loop goes on with the next row. The count
                ' is shown at the end.
                Try
                    Com.CommandText = Temp
                    Com.Connection = objConnection2
                    Dim da2 As MySqlDataAdapter = Com.ExecuteScalar
                Catch ex As Exception
                    errori = errori + 1
                End Try
                'Chiudo la connessione a MySql
                If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            Next
            ' Reports per table how many rows failed to insert.
            If errori > 0 Then MsgBox("Righe non sincronizzate nella tabella " + NomeTabella + ": " + CStr(errori), vbExclamation)
            Finally
            ' Runs even if a read or progress-bar step throws, so the local reader and both
            ' connections are released.
            objRReader2.Close()
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            End Try
        End If
        'Chiudo la connessione all Db  locale
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        'Chiudo la connessione con il Db in remoto
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
    End Sub
#End Region
End Class
