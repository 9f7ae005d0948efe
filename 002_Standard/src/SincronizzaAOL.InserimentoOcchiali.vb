' Copies a local client's spectacle records, and the frame each one references, from the OleDb
' database into MySQL tables whose names are the local table name plus "OL" plus IDRete, and
' clears a deleted client's online records in a background job. Column lists are found at run
' time. The online table gives the INSERT column names and the local table gives the values, and
' the two must line up position by position once an @NomeLocale value is placed first and a Null
' after the local ID. After each insert, the row's online ID is fetched with MAX(ID) for this
' NomeLocale and kept in the shared IDOcchialiTemp and IDMontatureTemp arrays, which link
' spectacles to frames and details. objConnection is the local source. objConnection2 is the
' online target for spectacles and lookups, and objConnection3 is used for frames, so the nested
' frame copy leaves the spectacle loop's connections alone.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Collections.Generic

Partial Public Class SincronizzaAOL
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies every local row of NomeTabella whose Cliente equals IDC, with one parameterised
    ''' INSERT per row. IDClienteTemp(1, 2) must already hold the client's online ID, because client
    ''' columns are written from it rather than from the local row. Both connections are closed on
    ''' exit, in the Finally and again at the end.
    ''' </summary>
    Private Sub SINCRONOsincronizzaOcchialiOnLine(NomeTabella As String, IDC As Integer)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Comando As String
        Dim Comando1 As OleDbCommand
        Dim Reader1 As OleDbDataReader

        ' The count sets how many times the copy loop calls Read, so it must still match the row
        ' count when the later SELECT for this client runs.
        Comando = "SELECT Count(*) FROM " & NomeTabella & " WHERE Cliente=" & IDC
        Comando1 = New OleDbCommand(Comando, objConnection)
        Reader1 = Comando1.ExecuteReader
        Reader1.Read()
        Dim NumDocumenti As Integer = Reader1(0)
        Reader1.Close()

        ' With zero rows, all work is skipped, including the online schema query.
        If NumDocumenti > 0 Then

            Dim SPAZIO() As String
            Dim CAMPO() As String
            Dim TYPE() As String
            Dim Comando2 As OleDbCommand
            Dim Comando22 As OleDbCommand
            Dim Reader2 As OleDbDataReader
            Dim Reader22 As OleDbDataReader
            Dim Contacampi As Integer
            Dim contacampi1 As Integer
            Dim NumeroCampi As Integer
            Dim NumeroCampi1 As Integer
            Dim comandolocale As Object
            Dim CampoLocale As String
            Dim dt1 As DataTable
            Dim NomeColonna As String

            Dim drc1 As DataColumn
            Dim drc3 As DataColumn
            Dim contacampi11 As Integer

            Dim n2 As Integer
            Dim dataadapter2 As MySql.Data.MySqlClient.MySqlDataAdapter

            Dim myDT As DataTable

            Dim contacampi111 As Integer


            NomeColonna = ""
            contacampi = 0
            contacampi1 = 0
            NumeroCampi = 0
            contacampi11 = 0
            NumeroCampi1 = 0
            myDT = New DataTable
            dt1 = New DataTable

            'apro e ottengo i campi e le tipologie di campi
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            ' Only the column names and types of the online table are used here, not its rows.
            Comando = "Select * From " & NomeTabella & "OL" & IDRete

            Dim cmd As MySql.Data.MySqlClient.MySqlCommand
            Dim dr As MySqlDataReader
            cmd = New MySql.Data.MySqlClient.MySqlCommand(Comando, objConnection2)
            dr = cmd.ExecuteReader()
            myDT.Load(dr)

            For Each drc3 In myDT.Columns
                NumeroCampi1 += 1
            Next


            ' ReDim takes an upper bound, so each array gets one more slot than there are columns;
            ' only indexes 0 to NumeroCampi1-1 are filled.
            ReDim CAMPO(NumeroCampi1)
            ReDim TYPE(NumeroCampi1)

            myDT.Load(dr)

            For Each drc3 In myDT.Columns

                ' CAMPO keeps the online column names in table order; they become the INSERT
                ' column list.
                CAMPO(contacampi111) = drc3.ColumnName
                TYPE(contacampi111) = drc3.DataType.Name
                contacampi111 += 1

            Next

            'apro e ottengo i campi e le tipologie di campi
            Comando = "SELECT * FROM " & NomeTabella

            Comando22 = New OleDbCommand(Comando, objConnection)
            Reader22 = Comando22.ExecuteReader()
            dt1.Load(Reader22)

            For Each drc1 In dt1.Columns
                NumeroCampi += 1
            Next

            ReDim SPAZIO(NumeroCampi)
            ' TYPE is reallocated here, so from now on it holds the local column types that drive
            ' the value loop.
            ReDim TYPE(NumeroCampi)

            dt1.Load(Reader22)

            For Each drc3 In dt1.Columns

                ' SPAZIO(i) and TYPE(i) describe local column i, and they match Reader2.Item(i) in
                ' the copy loop because both come from SELECT * on the same table.
                SPAZIO(contacampi1) = drc3.ColumnName
                TYPE(contacampi1) = drc3.DataType.Name
                contacampi1 += 1

            Next


            comandolocale = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("
            For i = 0 To NumeroCampi1 - 1
                comandolocale = comandolocale & CAMPO(i) & ","
            Next
            comandolocale = comandolocale & ")"
            ' Replacing the trailing ",)" closes the column list and opens VALUES with
            ' @NomeLocale, so the first online column always receives NomeLocale. Example: online
            ' columns A,B,C give "(A,B,C) VALUES (@NomeLocale,".
            comandolocale = comandolocale.Replace(",)", ") VALUES (@NomeLocale,")

            CampoLocale = "'"

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If


            Dim stringadainserire As String
            stringadainserire = ""


            Comando = "SELECT * FROM " & NomeTabella & " WHERE Cliente=" & IDC
            Comando2 = New OleDbCommand(Comando, objConnection)
            Reader2 = Comando2.ExecuteReader
            Try
            For n2 = 0 To NumDocumenti - 1

                    Reader2.Read()

                    ' The first local column is kept as this row's local key; the frame copy and
                    ' the detail sync below both receive it.
                    IDOcchialiTemp(1, 1) = Reader2(0)

                    stringadainserire = ""
                    ' Each placeholder is named "@v" plus the list count taken just before its
                    ' Add, so @vK always maps to valori(K); the literal Null adds no entry.
                    Dim valori As New List(Of Object)

                    'ciclo nei campi del documento

                    For contacampi = 0 To NumeroCampi - 1

                        ' The Replace chain turns .NET type names into Text, Int or Date. Types
                        ' that match none of these, such as Double or Boolean, fall to the generic
                        ' branches below.
                        If TYPE(contacampi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then
                            CampoLocale = "'"
                        End If
                        If TYPE(contacampi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                            CampoLocale = "'"
                        End If
                        If TYPE(contacampi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then
                            CampoLocale = ""
                        End If

                        ' Date columns are sent as the text "year-month-day 00:00:00" with
                        ' unpadded month and day, so any time part is dropped; a null date is
                        ' passed as DBNull.
                        If TYPE(contacampi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                            Dim daTA As Date
                            stringadainserire = stringadainserire & "@v" & valori.Count & ","
                            If Convert.IsDBNull(Reader2.Item(contacampi)) Then
                                valori.Add(DBNull.Value)
                            Else
                                daTA = Reader2.Item(contacampi)
                                valori.Add(daTA.Year & "-" & daTA.Month & "-" & daTA.Day & " 00:00:00")
                            End If

                        Else

                            ' The local ID is sent as a parameter followed by a literal Null, so
                            ' this one local column fills two online positions, and the online
                            ' table needs one more column there for the lists to line up.
                            If SPAZIO(contacampi) = "ID" Then

                                stringadainserire = stringadainserire & "@v" & valori.Count & ",Null,"
                                valori.Add(Reader2.Item(contacampi))

                            ElseIf SPAZIO(contacampi) = "IDCliente" Or SPAZIO(contacampi) = "IDCLIENTE" Or SPAZIO(contacampi) = "Cliente" Then

                                ' Any of the three client column names takes the online client ID
                                ' instead of the local value, which links the row to the online
                                ' client record.
                                stringadainserire = stringadainserire & "@v" & valori.Count & ","
                                valori.Add((IDClienteTemp(1, 2)).ToString)

                            ElseIf SPAZIO(contacampi) = "Montatura" Then

                                ' The frame is copied first so that IDMontatureTemp(1, 2) holds
                                ' its online ID before it is written into this row. If the copy
                                ' throws or copies no frame, Null is written instead.
                                Dim montaturaOL As Object = DBNull.Value
                                Try
                                    Dim precedente As Object = IDMontatureTemp(1, 2)
                                    ' The frame is found through the Occhiali row whose ID is this
                                    ' row's local key, not through the value in the Montatura
                                    ' column.
                                    SINCRONOsincronizzaMontatureOnLine("Montature", IDC, IDOcchialiTemp(1, 1))
                                    If Not Object.Equals(precedente, IDMontatureTemp(1, 2)) Then montaturaOL = (IDMontatureTemp(1, 2)).ToString
                                Catch ex As Exception

                                End Try

                                stringadainserire = stringadainserire & "@v" & valori.Count & ","
                                valori.Add(montaturaOL)

                            Else

                                stringadainserire = stringadainserire & "@v" & valori.Count & ","
                                ' Everything else is sent as text; DBNull.ToString gives an empty
                                ' string, so local nulls arrive as empty strings.
                                valori.Add((Reader2.Item(contacampi)).ToString)

                            End If

                        End If
                    Next

                    ' Example: local columns ID, Nome, Data build "@v0,Null,@v1,@v2," and the
                    ' replace yields "@v0,Null,@v1,@v2)". With @NomeLocale first, that is five
                    ' values, so the online table must have five columns.
                    stringadainserire = stringadainserire & ")"
                    stringadainserire = stringadainserire.Replace(",)", ")")

                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If

                    Dim stringSQL As String

                    stringSQL = comandolocale & stringadainserire

                    Try
                        Dim objcommand2 As MySqlCommand
                        objcommand2 = New MySqlCommand(stringSQL, objConnection2)
                        ' NomeLocale is bound to the placeholder that the column-list step put at
                        ' the head of VALUES.
                        objcommand2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                        For k As Integer = 0 To valori.Count - 1
                            objcommand2.Parameters.AddWithValue("@v" & k, valori(k))
                        Next
                        dataadapter2 = objcommand2.ExecuteScalar
                    Catch ex As Exception
                        ' The rethrow ends the loop, and the Finally below still closes the reader
                        ' and both connections.
                        Throw
                    End Try

                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If

                    'query per l'ultimo inserimento
                    If objConnection2.State = ConnectionState.Closed Then
                        objConnection2.Open()
                    End If

                    ' The new row's online ID is taken as the highest ID stored for this
                    ' NomeLocale, which holds only if no other insert for the same NomeLocale
                    ' lands in between.
                    Comando = "Select MAX(ID) From " & NomeTabella & "OL" & IDRete & " WHERE Nomelocale=@NomeLocale"
                    Dim comando5 As MySql.Data.MySqlClient.MySqlCommand
                    Dim reader6 As MySqlDataReader
                    comando5 = New MySql.Data.MySqlClient.MySqlCommand(Comando, objConnection2)
                    comando5.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    reader6 = comando5.ExecuteReader
                    reader6.Read()
                    ' Slot n2 of IDOcchiali receives the online ID of the n2-th copied row, and
                    ' IDOcchialiTemp then pairs it with the local key read at the top of the loop.
                    IDOcchiali(n2, 2) = reader6(0)
                    reader6.Close()
                    IDOcchialiTemp(1, 2) = IDOcchiali(n2, 2)

                ' Called only after both halves of IDOcchialiTemp are set for the current row.
                SINCRONOsincronizzaDettaglioMontatureOnLine(IDOcchialiTemp(1, 1))
                    If objConnection2.State = ConnectionState.Open Then
                        objConnection2.Close()
                    End If

            Next

            Finally
                Reader2.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If
            End Try

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

    End Sub

    ''' <summary>
    ''' Copies the frame that a spectacle row references. It reads Occhiali row IDO, takes its third
    ''' column as the local frame ID, and copies matching NomeTabella rows online through
    ''' objConnection3. When no frame row exists, IDMontatureTemp(1, 2) stays unchanged, which is
    ''' how the caller tells that nothing was copied. It opens objConnection if needed but never
    ''' closes it, so the caller's open reader on that connection keeps working.
    ''' </summary>
    Private Sub SINCRONOsincronizzaMontatureOnLine(NomeTabella As String, IDC As Integer, IDO As Integer)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim Comando As String
        Dim Comando1 As OleDbCommand
        Dim Comando2 As OleDbCommand
        Dim Reader1 As OleDbDataReader
        Dim Reader2 As OleDbDataReader

        ' The table name is fixed to Occhiali whatever NomeTabella is; if no row has ID IDO, Read
        ' returns False and Reader1(2) throws into the caller's Catch.
        Comando = "SELECT * FROM Occhiali WHERE ID=" & IDO
        Comando1 = New OleDbCommand(Comando, objConnection)
        Reader1 = Comando1.ExecuteReader
        Reader1.Read()
        IDMontatureTemp(1, 1) = Reader1(2)
        Reader1.Close()
        ' Since ID is the matching key, the count sets how many frame rows the loop below copies.
        Comando = "SELECT Count(*) FROM " & NomeTabella & " WHERE ID=" & IDMontatureTemp(1, 1)
        Comando2 = New OleDbCommand(Comando, objConnection)
        Reader2 = Comando2.ExecuteReader
        Reader2.Read()
        Dim NumDocumenti As Integer = Reader2(0)
        Reader2.Close()

        If NumDocumenti > 0 Then

            Dim SPAZIO() As String
            Dim CAMPO() As String
            Dim TYPE() As String
            Dim Comando5 As OleDbCommand
            Dim Comando6 As OleDbCommand
            Dim Reader5 As OleDbDataReader
            Dim Reader6 As OleDbDataReader
            Dim Contacampi As Integer
            Dim contacampi1 As Integer
            Dim NumeroCampi As Integer
            Dim NumeroCampi1 As Integer
            Dim comandolocale As Object
            Dim CampoLocale As String
            Dim dt1 As DataTable
            Dim NomeColonna As String

            Dim drc1 As DataColumn
            Dim drc3 As DataColumn
            Dim contacampi11 As Integer

            Dim n2 As Integer
            Dim dataadapter2 As MySql.Data.MySqlClient.MySqlDataAdapter

            Dim myDT As DataTable

            Dim contacampi111 As Integer


            NomeColonna = ""
            contacampi = 0
            contacampi1 = 0
            NumeroCampi = 0
            contacampi11 = 0
            NumeroCampi1 = 0
            myDT = New DataTable
            dt1 = New DataTable

            'apro e ottengo i campi e le tipologie di campi
            If objConnection3.State = ConnectionState.Closed Then
                objConnection3.Open()
            End If

            Comando = "Select * From " & NomeTabella & "OL" & IDRete

            Dim cmd As MySql.Data.MySqlClient.MySqlCommand
            Dim dr As MySqlDataReader
            cmd = New MySql.Data.MySqlClient.MySqlCommand(Comando, objConnection3)
            dr = cmd.ExecuteReader()
            myDT.Load(dr)

            For Each drc3 In myDT.Columns
                NumeroCampi1 += 1
            Next

            ReDim CAMPO(NumeroCampi1)
            ReDim TYPE(NumeroCampi1)

            myDT.Load(dr)

            For Each drc3 In myDT.Columns

                CAMPO(contacampi111) = drc3.ColumnName
                TYPE(contacampi111) = drc3.DataType.Name
                contacampi111 += 1

            Next

            'apro e ottengo i campi e le tipologie di campi
            Comando = "SELECT * FROM " & NomeTabella

            Comando6 = New OleDbCommand(Comando, objConnection)
            Reader6 = Comando6.ExecuteReader()
            dt1.Load(Reader6)

            For Each drc1 In dt1.Columns
                NumeroCampi += 1
            Next

            ReDim SPAZIO(NumeroCampi)
            ReDim TYPE(NumeroCampi)

            dt1.Load(Reader6)

            For Each drc3 In dt1.Columns

                SPAZIO(contacampi1) = drc3.ColumnName
                TYPE(contacampi1) = drc3.DataType.Name
                contacampi1 += 1

            Next


            comandolocale = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("
            For i = 0 To NumeroCampi1 - 1
                comandolocale = comandolocale & CAMPO(i) & ","
            Next
            comandolocale = comandolocale & ")"
            comandolocale = comandolocale.Replace(",)", ") VALUES (@NomeLocale,")

            CampoLocale = "'"

            If objConnection3.State = ConnectionState.Open Then
                objConnection3.Close()
            End If


            Dim stringadainserire As String
            stringadainserire = ""


            Comando = "SELECT * FROM " & NomeTabella & " WHERE ID=" & IDMontatureTemp(1, 1)
            Comando5 = New OleDbCommand(Comando, objConnection)
            Reader5 = Comando5.ExecuteReader
            For n2 = 0 To NumDocumenti - 1

                Reader5.Read()

                stringadainserire = ""
                Dim valori As New List(Of Object)

                'ciclo nei campi del documento
                For contacampi = 0 To NumeroCampi - 1

                    ' The same type mapping as in the spectacle copy; here only Date and ID
                    ' columns get special handling, with no client-column substitution.
                    If TYPE(contacampi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then
                        CampoLocale = "'"
                    End If
                    If TYPE(contacampi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        CampoLocale = "'"
                    End If
                    If TYPE(contacampi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then
                        CampoLocale = ""
                    End If

                    If TYPE(contacampi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        Dim daTA As Date
                        daTA = Reader5.Item(contacampi)

                        stringadainserire = stringadainserire & "@v" & valori.Count & ","
                        valori.Add(daTA.Year & "-" & daTA.Month & "-" & daTA.Day & " 00:00:00")

                    Else
                        If SPAZIO(contacampi) = "ID" Then

                            ' As with spectacles, the local ID fills one online position and a
                            ' literal Null the next.
                            stringadainserire = stringadainserire & "@v" & valori.Count & ",Null,"
                            valori.Add(Reader5.Item(contacampi))

                        Else

                            stringadainserire = stringadainserire & "@v" & valori.Count & ","
                            valori.Add((Reader5.Item(contacampi)).ToString)

                        End If

                    End If
                Next

                stringadainserire = stringadainserire & ")"
                stringadainserire = stringadainserire.Replace(",)", ")")

                If objConnection3.State = ConnectionState.Closed Then
                    objConnection3.Open()
                End If

                Dim stringSQL As String

                stringSQL = comandolocale & stringadainserire

                Try
                    Dim objcommand2 As MySqlCommand
                    objcommand2 = New MySqlCommand(stringSQL, objConnection3)
                    objcommand2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    For k As Integer = 0 To valori.Count - 1
                        objcommand2.Parameters.AddWithValue("@v" & k, valori(k))
                    Next
                    dataadapter2 = objcommand2.ExecuteScalar
                Catch ex As Exception
                    Throw
                End Try

                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If

                'query per l'ultimo inserimento
                If objConnection3.State = ConnectionState.Closed Then
                    objConnection3.Open()
                End If

                Comando = "Select MAX(ID) From " & NomeTabella & "OL" & IDRete & " WHERE Nomelocale=@NomeLocale"
                Dim comando7 As MySql.Data.MySqlClient.MySqlCommand
                Dim reader7 As MySqlDataReader
                comando7 = New MySql.Data.MySqlClient.MySqlCommand(Comando, objConnection3)
                comando7.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                reader7 = comando7.ExecuteReader
                reader7.Read()
                ' This is the value the caller compares with its earlier copy to decide whether to
                ' write a frame ID or Null.
                IDMontatureTemp(1, 2) = reader7(0)
                reader7.Close()

                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If


            Next

            Reader5.Close()

        End If

        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If

    End Sub

    Private Sub BackgroundWorker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork

        ' The delete sync is skipped entirely when IDRete is empty, since every online table name
        ' is built from it.
        If IDRete <> "" Then

            DelCLiSINC()

        End If

    End Sub

    ''' <summary>
    ''' Removes a deleted client's online data: the online ID is looked up from the local ID
    ''' IDdelCLI, then the anagrafica row and each dependent table are cleared with it. The two lens
    ''' tables run last and receive IDdelOCC instead of the online client ID. If the lookup fails,
    ''' IDOL is 0 and every delete runs with 0.
    ''' </summary>
    Private Sub DelCLiSINC()

        Dim IDOL As Integer
        IDOL = RicavaIDOL(IDdelCLI)
        DELsincronizzaAnagraficaOnLine("Anagrafica", IDOL)
        DELsincronizzaTabellaOnLine("TessereFidelity", IDOL)
        DELsincronizzaTabellaOnLine("Visite", IDOL)
        DELsincronizzaTabellaOnLine("Scheda21Punti", IDOL)
        DELsincronizzaTabellaOnLine("Privacy", IDOL)
        DELsincronizzaTabellaOnLine("LentineScheda", IDOL)
        DELsincronizzaTabellaOnLine("ProvaLAC1", IDOL)
        DELsincronizzaTabellaOnLine("ProvaLAC2", IDOL)
        DELsincronizzaTabellaOnLine("ProvaLAC3", IDOL)
        DELsincronizzaTabellaOnLine("ProvaLAC4", IDOL)
        DELsincronizzaTabellaOnLine("ProvaLAC5", IDOL)
        DELsincronizzaTabellaOnLine("ProvaLAC6", IDOL)
        DELsincronizzaOcchialiOnLine("Occhiali", IDOL)
        DELsincronizzaTabellaOnLine("LentiOcchialiDX", IDdelOCC)
        DELsincronizzaTabellaOnLine("LentiOcchialiSX", IDdelOCC)

    End Sub

    'Questa funzione ricava l'ID online dell'ID locale
    Public Function RicavaIDOL(ByVal IDlocale As Integer)

        'apro il database
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        Dim IDOL As Integer = 0


        Try

            ' Matches on both the local ID and NomeLocale, so the same local ID from different
            ' stores maps to separate online rows; the third column of the first match is the
            ' online ID.
            Dim Comando As String = "Select * From AnagraficaOL" & IDRete & " WHERE IDLocale=" & IDlocale & " AND Nomelocale=@NomeLocale"
            Dim comando1 As MySql.Data.MySqlClient.MySqlCommand
            Dim Reader2 As MySqlDataReader
            comando1 = New MySql.Data.MySqlClient.MySqlCommand(Comando, objConnection2)
            comando1.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Reader2 = comando1.ExecuteReader
            Reader2.Read()
            IDOL = Reader2(2)
            Reader2.Close()

        Catch ex As Exception

        End Try


        'chiudo il database
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

        Return IDOL

    End Function

    'SINCRONIZZA DELLE CANCELLAZIONI (non avvengono quando eliminati ma solo quando si avvia il sincronizzatore di TORVALIO)

    Private Sub DELsincronizzaAnagraficaOnLine(NomeTabella As String, DelIDcliOL As Integer)

        'apro il database
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If


        ' Deletes by the online key ID alone; when DelIDcliOL is 0, it targets ID 0.
        Dim Comando As String = "DELETE From " & NomeTabella & "OL" & IDRete & " WHERE ID=" & DelIDcliOL
        Dim comando1 As MySql.Data.MySqlClient.MySqlCommand
        Dim dataadapter1 As MySql.Data.MySqlClient.MySqlDataAdapter
        comando1 = New MySql.Data.MySqlClient.MySqlCommand(Comando, objConnection2)
        dataadapter1 = comando1.ExecuteScalar

        'chiudo il database
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If


    End Sub

End Class
