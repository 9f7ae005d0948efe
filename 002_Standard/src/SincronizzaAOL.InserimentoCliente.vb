' Copies one client and its dependent records from the local OleDb database into MySQL tables
' named after each local table plus "OL" and IDRete. InsCLiSINC sets the order. The client row
' goes first, and its new remote ID is kept in IDClienteTemp(1, 2). The child tables follow, with
' their client columns rewritten to that ID, and then the glasses and their lenses. For each table
' the INSERT column list comes from the remote table and the values come from the local row, with
' @NomeLocale first and most values bound as @v parameters numbered by AggiungiValoreParametro.
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports MySql.Data.MySqlClient
Imports System.Math
Imports Standard.Formato


Partial Public Class SincronizzaAOL
    Inherits Form

#Region "Inserimento Cliente"
    ''' <summary>
    ''' The client row must go first because every later table writes IDClienteTemp(1, 2), set by
    ''' that call, into its client column.
    ''' </summary>
    Private Sub InsCLiSINC()
        SINCRONOsincronizzaAnagraficaOnLine("Anagrafica", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("TessereFidelity", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("Visite", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("Scheda21Punti", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("Privacy", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("LentineScheda", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("ProvaLAC1", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("ProvaLAC2", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("ProvaLAC3", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("ProvaLAC4", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("ProvaLAC5", IDNewCli)
        SINCRONOsincronizzaTabellaOnLine("ProvaLAC6", IDNewCli)
        SINCRONOsincronizzaOcchialiOnLine("Occhiali", IDNewCli)
        ' Lens rows are filtered by IDOcchialiTemp(1, 1) rather than IDNewCli and get
        ' IDOcchialiTemp(1, 2) in their Occhiale column, so they follow the glasses call; each
        ' inserted lens also triggers its detail sync.
        SINCRONOsincronizzaTabellaOnLine("LentiOcchialiDX", IDOcchialiTemp(1, 1))
        SINCRONOsincronizzaTabellaOnLine("LentiOcchialiSX", IDOcchialiTemp(1, 1))
    End Sub

    ''' <summary>
    ''' Inserts the local row whose ID equals IDC into the remote table, then leaves the local key
    ''' in IDClienteTemp(1, 1) and the remote key in IDClienteTemp(1, 2) for the child-table sync to
    ''' read.
    ''' </summary>
    Private Sub SINCRONOsincronizzaAnagraficaOnLine(ByVal NomeTabella As String, ByVal IDC As Integer)
        Dim comando As String
        Dim cmd As OleDbCommand
        Dim cmd2 As MySqlCommand
        Dim Questotabella As String = ""
        Dim ValoreTipo As Integer = 0
        Dim ValoreTipo2 As Integer = 0
        Dim ValoreTipo4 As Integer = 0
        Dim NumeroCampi2Tot As Integer = 0
        Dim NumeroCampi1Tot As Integer = 0
        Dim NameTab3 As DataTable
        Dim NameTab31 As DataTable
        Dim reader31 As OleDbDataReader
        Dim reader32 As MySqlDataReader
        Dim dataadapter22 As MySqlDataAdapter
        Dim ValoreStringa As String
        Dim oInserimento As Object
        Dim oValori As String
        Dim stringaSQLREMOTO As String

        ' The shared connections are opened only when closed, so this method works whether or not
        ' an earlier call left them open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ol1 As OleDbCommand
        NameTab31 = New DataTable
        NameTab3 = New DataTable

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        ' The remote table is read in full only to learn its column names, whose order fixes the
        ' INSERT column list.
        comando = "Select * From " & NomeTabella & "OL" & IDRete
        cmd2 = New MySqlCommand(comando, objConnection2)
        reader32 = cmd2.ExecuteReader
        NameTab31.Load(reader32)

        For Each column11 As DataColumn In NameTab31.Columns
            NumeroCampi1Tot = NumeroCampi1Tot + 1
        Next
        ' VB array bounds are upper indexes, so these arrays hold one slot more than the column
        ' count; the loops below only use indexes 0 to count minus 1.
        Dim Numerocampi1occhi(NumeroCampi1Tot) As String
        Dim Numerocampi2occhi(NumeroCampi1Tot) As String
        NameTab31.Load(reader32)
        For Each column22 As DataColumn In NameTab31.Columns
            Numerocampi1occhi(ValoreTipo) = column22.ColumnName
            Numerocampi2occhi(ValoreTipo) = column22.DataType.Name
            ValoreTipo = ValoreTipo + 1

        Next

        ' The local row supplies the column names and .NET type names that decide how each value
        ' is sent.
        comando = "SELECT * FROM " & NomeTabella & " WHERE ID=" & IDC
        ol1 = New OleDbCommand(comando, objConnection)
        reader31 = ol1.ExecuteReader
        NameTab3.Load(reader31)

        For Each column11 As DataColumn In NameTab3.Columns
            NumeroCampi2Tot = NumeroCampi2Tot + 1
        Next

        Dim Numerocampi1(NumeroCampi2Tot) As String
        Dim Numerocampi2(NumeroCampi2Tot) As String
        NameTab3.Load(reader31)
        For Each column22 As DataColumn In NameTab3.Columns
            Numerocampi1(ValoreTipo2) = column22.ColumnName
            Numerocampi2(ValoreTipo2) = column22.DataType.Name
            ValoreTipo2 = ValoreTipo2 + 1

        Next

        oInserimento = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("
        For CampoInserimento = 0 To NumeroCampi1Tot - 1
            oInserimento = oInserimento & Numerocampi1occhi(CampoInserimento) & ","
        Next
        oInserimento = oInserimento & ")"
        ' Swapping the trailing comma for the VALUES opener puts @NomeLocale into the first remote
        ' column: remote columns A,B,C with IDRete 7 give "INSERT INTO AnagraficaOL7 (A,B,C)
        ' VALUES (@NomeLocale," and the local values are appended after it.
        oInserimento = oInserimento.Replace(",)", ") VALUES (@NomeLocale,")
        ValoreStringa = "'"

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

        oValori = ""
        ' The row is read through a new reader so values can be taken by column index, matching
        ' the positions stored in Numerocampi1 and Numerocampi2.
        comando = "SELECT * FROM " & NomeTabella & " WHERE ID=" & IDC
        cmd = New OleDbCommand(comando, objConnection)
        reader31 = cmd.ExecuteReader
        reader31.Read()
        ' Item(0) is the first local column, recorded as the local key of the client being sent.
        IDClienteTemp(1, 1) = reader31.Item(0)


        oValori = ""
        Dim ValoriParametri As New List(Of Object)
        ' Values are built in local column order, so the remote column list must line up as
        ' @NomeLocale, then each local column, with one extra slot right after ID.
        For NumeroValori = 0 To NumeroCampi2Tot - 1


            ' The type name is normalised to Text, Date or Int; ValoreStringa changes only for
            ' those three, so another type such as Double keeps the setting left by the previous
            ' column, starting from the quoted text setting.
            If Numerocampi2(NumeroValori).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then
                ValoreStringa = "'"
            End If

            If Numerocampi2(NumeroValori).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                ValoreStringa = "'"
            End If

            If Numerocampi2(NumeroValori).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then
                ValoreStringa = ""
            End If

            If Numerocampi2(NumeroValori).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                ' The time is dropped and month and day are not padded, so month 3, day 7 give
                ' "-3-7 00:00:00". A value that does not convert to Date, such as a null, is sent
                ' as the fixed fallback string instead.
                Try
                    Dim data1 As Date
                    data1 = reader31.Item(NumeroValori)
                    oValori = oValori & AggiungiValoreParametro(ValoriParametri, data1.Year & "-" & data1.Month & "-" & data1.Day & " 00:00:00") & ","
                Catch ex As Exception
                    oValori = oValori & AggiungiValoreParametro(ValoriParametri, "1900-01-01-00:00:00") & ","
                End Try
            ElseIf Numerocampi1(NumeroValori) = "ID" Then
                ' The ID is written inline rather than as a parameter and is followed by a literal
                ' Null for the next remote column; local ID 42 adds "42,Null," and takes no @v
                ' index.
                oValori = oValori & reader31.Item(NumeroValori) & ",Null,"
            ElseIf ValoreStringa = "" Then
                ' Int columns pass the raw reader value to the driver, while text and other
                ' columns pass its ToString form.
                oValori = oValori & AggiungiValoreParametro(ValoriParametri, reader31.Item(NumeroValori)) & ","
            Else
                oValori = oValori & AggiungiValoreParametro(ValoriParametri, reader31.Item(NumeroValori).ToString) & ","
            End If

        Next
        oValori = oValori & ")"

        ' Only the final comma is removed, so "42,Null,@v0,)" becomes "42,Null,@v0)".
        oValori = oValori.Replace(",)", ")")

        ''*****************************INSERISCE IL VALORE SUL DATABASACE REMOTO**************
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        stringaSQLREMOTO = oInserimento & oValori
        Dim commandREMOTO As New MySqlCommand(stringaSQLREMOTO, objConnection2)
        ' @NomeLocale is bound first, then @v0 upward in list order, which is the order in which
        ' AggiungiValoreParametro handed out the names.
        commandREMOTO.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        For NumeroParametro = 0 To ValoriParametri.Count - 1
            commandREMOTO.Parameters.AddWithValue("@v" & NumeroParametro, ValoriParametri(NumeroParametro))
        Next
        dataadapter22 = commandREMOTO.ExecuteScalar
        Dim IDNuovo As Long = commandREMOTO.LastInsertedId

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
        ' ''*****************************PRENDE ID NUOVO DA INSERIRE**************

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        ' The row just inserted is read back by the ID the server returned for that insert.
        comando = "Select ID From " & NomeTabella & "OL" & IDRete & " WHERE Nomelocale=@NomeLocale AND ID=@IDNuovo"
        Dim cmdSERVICE2 As New MySqlCommand(comando, objConnection2)
        cmdSERVICE2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        cmdSERVICE2.Parameters.AddWithValue("@IDNuovo", IDNuovo)
        Dim ReaderSERVICE2 As MySqlDataReader
        ReaderSERVICE2 = cmdSERVICE2.ExecuteReader
        ReaderSERVICE2.Read()
        ' This remote ID replaces the local client key in every child row that is copied
        ' afterwards.
        IDClienteTemp(1, 2) = ReaderSERVICE2.Item(0)
        ReaderSERVICE2.Close()

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
        reader31.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

    End Sub

    ''' <summary>
    ''' Copies every local row of NomeTabella that belongs to IDC into the remote table, rewriting
    ''' client and glasses keys to the remote IDs held in IDClienteTemp(1, 2) and IDOcchialiTemp(1,
    ''' 2). Only the table names tested below get a filter, so NomeTabella must be one of them.
    ''' </summary>
    Private Sub SINCRONOsincronizzaTabellaOnLine(ByVal NomeTabella As String, ByVal IDC As Integer)
        Dim Scelta As String = ""
        ' TessereFidelity compares with a quoted value and the others compare unquoted: with IDC
        ' 15 the filters read IDCliente='15', Cliente=15, IDCLIENTE=15, Occhiale=15 or Lente=15.
        If NomeTabella = "TessereFidelity" Then Scelta = "IDCliente='" & IDC & "'"
        If NomeTabella = "Visite" Or NomeTabella = "Privacy" Or NomeTabella = "LentineScheda" Or NomeTabella = "ProvaLAC1" Or NomeTabella = "ProvaLAC2" Or NomeTabella = "ProvaLAC3" Or NomeTabella = "ProvaLAC4" Or NomeTabella = "ProvaLAC5" Or NomeTabella = "ProvaLAC6" Then Scelta = "Cliente=" & IDC & ""
        If NomeTabella = "Scheda21Punti" Then Scelta = "IDCLIENTE=" & IDC & ""
        If NomeTabella = "LentiOcchialiDX" Or NomeTabella = "LentiOcchialiSX" Then Scelta = "Occhiale=" & IDC & ""
        If NomeTabella = "DettaglioLenteDX" Or NomeTabella = "DettaglioLenteSX" Then Scelta = "Lente=" & IDC & ""
        If NomeTabella = "DettaglioMontatura" Then Scelta = "Occhiale=" & IDC & ""

        Dim readerTestConta As OleDbDataReader
        Dim NumeroValoriConta As Integer = 0
        Dim cmdTestConta As OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count decides whether any work is done and how many rows the copy loop reads.
        Dim comando2 As String = "SELECT Count(*) FROM " & NomeTabella & " WHERE " & Scelta
        cmdTestConta = New OleDbCommand(comando2, objConnection)
        readerTestConta = cmdTestConta.ExecuteReader
        readerTestConta.Read()
        NumeroValoriConta = readerTestConta.Item(0)
        readerTestConta.Close()

        ' With no matching rows the method only closes the connections.
        If NumeroValoriConta > 0 Then
            Dim comando As String
            Dim cmd As OleDbCommand
            Dim cmd2 As MySqlCommand
            Dim Questotabella As String = ""
            Dim ValoreTipo As Integer = 0
            Dim ValoreTipo2 As Integer = 0
            Dim ValoreTipo4 As Integer = 0
            Dim NumeroCampi2Tot As Integer = 0
            Dim NumeroCampi1Tot As Integer = 0
            Dim NameTab3 As DataTable
            Dim NameTab31 As DataTable
            Dim reader31 As OleDbDataReader
            Dim reader32 As MySqlDataReader
            Dim dataadapter22 As MySqlDataAdapter
            Dim ValoreStringa As String
            Dim oInserimento As Object
            Dim oValori As String
            Dim stringaSQLREMOTO As String
            Dim IDCorretto As Integer

            Dim ol1 As OleDbCommand
            NameTab31 = New DataTable
            NameTab3 = New DataTable

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            comando = "Select * From " & NomeTabella & "OL" & IDRete
            cmd2 = New MySqlCommand(comando, objConnection2)
            reader32 = cmd2.ExecuteReader
            NameTab31.Load(reader32)


            For Each column11 As DataColumn In NameTab31.Columns
                NumeroCampi1Tot = NumeroCampi1Tot + 1
            Next
            Dim Numerocampi1occhi(NumeroCampi1Tot) As String
            Dim Numerocampi2occhi(NumeroCampi1Tot) As String
            NameTab31.Load(reader32)
            For Each column22 As DataColumn In NameTab31.Columns
                Numerocampi1occhi(ValoreTipo) = column22.ColumnName
                Numerocampi2occhi(ValoreTipo) = column22.DataType.Name
                ValoreTipo = ValoreTipo + 1

            Next

            ' The whole local table is loaded here only to read its schema; the rows to copy come
            ' from the filtered query below.
            comando = "SELECT * FROM " & NomeTabella
            ol1 = New OleDbCommand(comando, objConnection)
            reader31 = ol1.ExecuteReader
            NameTab3.Load(reader31)

            For Each column11 As DataColumn In NameTab3.Columns
                NumeroCampi2Tot = NumeroCampi2Tot + 1
            Next

            Dim Numerocampi1(NumeroCampi2Tot) As String
            Dim Numerocampi2(NumeroCampi2Tot) As String
            NameTab3.Load(reader31)
            For Each column22 As DataColumn In NameTab3.Columns
                Numerocampi1(ValoreTipo2) = column22.ColumnName
                Numerocampi2(ValoreTipo2) = column22.DataType.Name
                ValoreTipo2 = ValoreTipo2 + 1

            Next

            oInserimento = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("
            For CampoInserimento = 0 To NumeroCampi1Tot - 1
                oInserimento = oInserimento & Numerocampi1occhi(CampoInserimento) & ","
            Next
            oInserimento = oInserimento & ")"
            ' The same column-list rule as for the client row applies: @NomeLocale fills the first
            ' remote column.
            oInserimento = oInserimento.Replace(",)", ") VALUES (@NomeLocale,")
            ValoreStringa = "'"

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            oValori = ""
            comando = "SELECT * FROM " & NomeTabella & " WHERE " & Scelta
            cmd = New OleDbCommand(comando, objConnection)
            reader31 = cmd.ExecuteReader

            ' Reads exactly the counted number of rows and builds and sends one INSERT per row.
            For NumeroRecord = 0 To NumeroValoriConta - 1
                reader31.Read()
                oValori = ""
                ' A new parameter list for each row restarts numbering at @v0 for every INSERT.
                Dim ValoriParametri As New List(Of Object)

                For NumeroValori = 0 To NumeroCampi2Tot - 1


                    If Numerocampi2(NumeroValori).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then
                        ValoreStringa = "'"
                    End If

                    If Numerocampi2(NumeroValori).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        ValoreStringa = "'"
                    End If

                    If Numerocampi2(NumeroValori).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then
                        ValoreStringa = ""
                    End If

                    If Numerocampi2(NumeroValori).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        Try
                            Dim data1 As Date
                            data1 = reader31.Item(NumeroValori)
                            oValori = oValori & AggiungiValoreParametro(ValoriParametri, data1.Year & "-" & data1.Month & "-" & data1.Day & " 00:00:00") & ","
                        Catch ex As Exception
                            oValori = oValori & AggiungiValoreParametro(ValoriParametri, "1900-01-01-00:00:00") & ","
                        End Try
                    ElseIf Numerocampi1(NumeroValori) = "ID" Then
                        oValori = oValori & reader31.Item(NumeroValori) & ",Null,"
                        ' The local ID of this row is kept so its lens details can be synced after
                        ' a successful insert.
                        IDCorretto = CInt(reader31.Item(NumeroValori))
                    ElseIf Numerocampi1(NumeroValori) = "IDCliente" Or Numerocampi1(NumeroValori) = "IDCLIENTE" Or Numerocampi1(NumeroValori) = "Cliente" Then
                        ' Client key columns get the remote client ID inline, quoted only when the
                        ' column is text and with single quotes doubled, so a remote ID of 120 is
                        ' written as '120' for a Text column and as 120 for an Int column.
                        oValori = oValori & ValoreStringa & IDClienteTemp(1, 2).ToString.Replace("'", "''") & ValoreStringa & ","
                    ElseIf Numerocampi1(NumeroValori) = "Occhiale" Then
                        ' Occhiale columns point to the remote glasses ID in IDOcchialiTemp(1, 2)
                        ' instead of the local one.
                        oValori = oValori & ValoreStringa & IDOcchialiTemp(1, 2).ToString.Replace("'", "''") & ValoreStringa & ","
                    ElseIf ValoreStringa = "" And reader31.Item(NumeroValori).ToString = "" Then
                        ' An empty value in an Int-like column, such as a database null whose
                        ' ToString is empty, is sent as a literal 0.
                        oValori = oValori & ValoreStringa & "0" & ValoreStringa & ","
                    ElseIf ValoreStringa = "" Then
                        oValori = oValori & AggiungiValoreParametro(ValoriParametri, reader31.Item(NumeroValori)) & ","
                    Else
                        oValori = oValori & AggiungiValoreParametro(ValoriParametri, reader31.Item(NumeroValori).ToString) & ","
                    End If

                Next
                oValori = oValori & ")"
                oValori = oValori.Replace(",)", ")")

                ''*****************************INSERISCE IL VALORE SUL DATABASACE REMOTO**************
                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If
                ' A failed insert is skipped, and so are the details of that lens.
                Dim inserita As Boolean = False
                Try
                    stringaSQLREMOTO = oInserimento & oValori
                    Dim commandREMOTO As New MySqlCommand(stringaSQLREMOTO, objConnection2)
                    commandREMOTO.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    For NumeroParametro = 0 To ValoriParametri.Count - 1
                        commandREMOTO.Parameters.AddWithValue("@v" & NumeroParametro, ValoriParametri(NumeroParametro))
                    Next
                    dataadapter22 = commandREMOTO.ExecuteScalar
                    inserita = True
                Catch ex As Exception
                End Try
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

                ' Lens rows pass their local ID, so the detail tables, filtered by Lente, copy the
                ' details of the lens just inserted.
                If inserita And NomeTabella = "LentiOcchialiDX" Then
                    SINCRONOsincronizzaDettaglioLenteOnLine("DettaglioLenteDX", IDCorretto)
                End If
                If inserita And NomeTabella = "LentiOcchialiSX" Then
                    SINCRONOsincronizzaDettaglioLenteOnLine("DettaglioLenteSX", IDCorretto)
                End If
            Next
            reader31.Close()
        End If 'NumeroValoriConta > 0

        ' Both shared connections are closed at the end, matching the open-if-closed checks each
        ' method starts with.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
    End Sub

    Private Function AggiungiValoreParametro(ByVal Valori As List(Of Object), ByVal Valore As Object) As String
        Valori.Add(Valore)
        Return "@v" & (Valori.Count - 1)
    End Function

#End Region
End Class
