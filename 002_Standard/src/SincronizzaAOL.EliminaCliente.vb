' Removes a client's records from the online MySQL tables and copies frame-detail rows from the
' local OleDb database to the online table. Each online table name is a base name plus "OL" plus
' the IDRete suffix. IDdelOCC and IDdelMON are shared fields: DELsincronizzaOcchialiOnLine sets
' them for each glasses row, and the lens branch of DELsincronizzaTabellaOnLine reads IDdelOCC, so
' the glasses pass must run before it. Connections are opened just before each command and closed
' right after. objConnection3 handles deletes and inserts nested inside a reader that is still
' open on another connection.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class SincronizzaAOL
    Inherits Form

    ''' <summary>
    ''' Deletes a client's rows from one online table, picking the key column by table name. The
    ''' lens tables also clear their frame-detail and lens-detail children first.
    ''' </summary>
    Private Sub DELsincronizzaTabellaOnLine(ByVal NomeTabella As String, ByVal DelIDcliOL As Integer)
        Dim selezione As String = ""

        If NomeTabella = "TessereFidelity" Then
            ' Only the fidelity-card table compares the client ID as a quoted string; the other
            ' tables compare it as a bare number.
            selezione = "IDCliente='" & DelIDcliOL & "'"
        End If
        If NomeTabella = "Visite" Then
            selezione = "Cliente=" & DelIDcliOL
        End If
        If NomeTabella = "Scheda21Punti" Then
            selezione = "IDCLIENTE=" & DelIDcliOL
        End If
        If NomeTabella = "Privacy" Then
            selezione = "Cliente=" & DelIDcliOL
        End If
        If NomeTabella = "LentineScheda" Then
            selezione = "Cliente=" & DelIDcliOL
        End If
        If NomeTabella = "ProvaLAC1" Or NomeTabella = "ProvaLAC2" Or NomeTabella = "ProvaLAC3" Or NomeTabella = "ProvaLAC4" Or NomeTabella = "ProvaLAC5" Or NomeTabella = "ProvaLAC6" Then
            selezione = "Cliente=" & DelIDcliOL
        End If

        ' Lens rows are keyed by the glasses ID, so DelIDcliOL must be a glasses ID here, not a
        ' client ID.
        If NomeTabella = "LentiOcchialiDX" Or NomeTabella = "LentiOcchialiSX" Then
            selezione = "Occhiale=" & DelIDcliOL

            If objConnection3.State = ConnectionState.Closed Then
                objConnection3.Open()
            End If
            Dim NumeLente As Integer
            Try
                ' The lookup uses the shared IDdelOCC, not the parameter, and reads only the first
                ' matching lens ID.
                Dim command As Object = "SELECT ID FROM " & NomeTabella & "OL" & IDRete & " WHERE Occhiale=" & IDdelOCC
                Dim queryConsulta As New MySqlCommand(command, objConnection3)
                Dim rst As MySqlDataReader = queryConsulta.ExecuteReader()
                rst.Read()
                NumeLente = rst.Item(0)
                rst.Close()
                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If
            Catch ex As Exception
                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If
            End Try

            If objConnection3.State = ConnectionState.Closed Then
                objConnection3.Open()
            End If
            Try
                ' Children go first: frame details for the glasses, then the lens details for the
                ' side that matches the table name.
                Dim commandmom As Object = "DELETE From DettaglioMontaturaOL" & IDRete & " WHERE Occhiale=" & IDdelOCC
                Dim queryinsertmom As New MySqlCommand(commandmom, objConnection3)
                Dim rstinsertmon As MySqlDataAdapter = queryinsertmom.ExecuteScalar()

                If NomeTabella = "LentiOcchialiDX" Then
                    Dim commandlente As Object = "DELETE From DettaglioLenteDXOL" & IDRete & " WHERE Lente=" & NumeLente
                    Dim queryinsertlente As New MySqlCommand(commandlente, objConnection3)
                    Dim rstinsertlente As MySqlDataAdapter = queryinsertlente.ExecuteScalar()
                Else
                    Dim commandlente As Object = "DELETE From DettaglioLenteSXOL" & IDRete & " WHERE Lente=" & NumeLente
                    Dim queryinsertlente As New MySqlCommand(commandlente, objConnection3)
                    Dim rstinsertlente As MySqlDataAdapter = queryinsertlente.ExecuteScalar()
                End If

                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If
            Catch ex As Exception
                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If
            End Try
        End If


        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        ' Final delete on objConnection2 with the clause chosen above. It runs after any child
        ' deletes in the lens branch.
        Dim command2 As Object = "DELETE From " & NomeTabella & "OL" & IDRete & " WHERE " & selezione
        Dim querycanc1 As New MySqlCommand(command2, objConnection2)
        Dim rstcanc1 As MySqlDataAdapter = querycanc1.ExecuteScalar()
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

    End Sub


    ''' <summary>
    ''' Deletes a client's glasses rows together with each glasses row's frame and frame details. It
    ''' counts first, then walks a reader for exactly that many rows.
    ''' </summary>
    Private Sub DELsincronizzaOcchialiOnLine(ByVal NomeTabella As String, ByVal DelIDcliOL As Integer)

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        ' The count sets how many times the loop below calls Read. A count of 0 skips straight to
        ' the final delete.
        Dim command As Object = "Select count(*) From " & NomeTabella & "OL" & IDRete & " WHERE Cliente=" & DelIDcliOL
        Dim queryConsulta As New MySqlCommand(command, objConnection2)
        Dim rst As MySqlDataReader = queryConsulta.ExecuteReader()
        rst.Read()
        Dim numOcc As Integer = rst.Item(0)
        rst.Close()
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

        If numOcc > 0 Then
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Dim commandOCC As Object = "Select * From " & NomeTabella & "OL" & IDRete & " WHERE Cliente=" & DelIDcliOL
            Dim queryConsultaOCC As New MySqlCommand(commandOCC, objConnection2)
            ' The reader stays open on objConnection2 during the loop, so the deletes inside it
            ' run on objConnection3; a MySQL connection allows only one open reader.
            Dim rstTemp As MySqlDataReader = queryConsultaOCC.ExecuteReader()
            For i As Integer = 0 To numOcc - 1
                rstTemp.Read()
                ' Reads by position: column 4 holds the frame ID and column 2 the glasses ID.
                ' After the loop the shared fields hold the last row's values.
                IDdelMON = rstTemp.Item(4)
                IDdelOCC = rstTemp.Item(2)

                If objConnection3.State = ConnectionState.Closed Then
                    objConnection3.Open()
                End If
                Dim commandmont As Object = "DELETE From MontatureOL" & IDRete & " WHERE ID=" & IDdelMON
                Dim querycancmont As New MySqlCommand(commandmont, objConnection3)
                Dim rstcancmont As MySqlDataAdapter = querycancmont.ExecuteScalar()
                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If


                If objConnection3.State = ConnectionState.Closed Then
                    objConnection3.Open()
                End If
                ' Frame-detail rows are removed per glasses, matching the DettaglioMontaturaOL
                ' delete in the lens branch.
                Dim commandmon As Object = "DELETE From DettaglioMontaturaOL" & IDRete & " WHERE Occhiale=" & IDdelOCC
                Dim queryinsertmon As New MySqlCommand(commandmon, objConnection3)
                Dim rstinsertmon As MySqlDataAdapter = queryinsertmon.ExecuteScalar()
                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If
            Next
            rstTemp.Close()
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

        End If

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        ' The parent glasses rows are deleted last, after their frames and details.
        Dim commandcanc As Object = "DELETE From " & NomeTabella & "OL" & IDRete & " WHERE Cliente=" & DelIDcliOL
        Dim querycanc As New MySqlCommand(commandcanc, objConnection2)
        Dim rstcanc As MySqlDataAdapter = querycanc.ExecuteScalar()

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. When a network suffix is set it does the delete pass first, then
    ''' the insert pass. With an empty IDRete nothing runs.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        If IDRete <> "" Then
            DelCLiSINC()
            InsCLiSINC()
        End If
    End Sub

    ''' <summary>
    ''' Copies the local frame-detail rows of glasses IDOcchialiTemp(1,1) to the online table and
    ''' re-points them to glasses IDOcchialiTemp(1,2). The IDOcchialiTemporaneo parameter is never
    ''' read.
    ''' </summary>
    Private Sub SINCRONOsincronizzaDettaglioMontatureOnLine(ByVal IDOcchialiTemporaneo As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The local row count decides whether any work is done and how many times the copy loop
        ' reads.
        Dim command As Object = "SELECT Count(*) FROM DettaglioMontatura WHERE Occhiale=" & IDOcchialiTemp(1, 1)
        Dim queryConsulta As New OleDbCommand(command, objConnection)
        Dim rst As OleDbDataReader = queryConsulta.ExecuteReader()
        rst.Read()
        Dim tempnumDCOL As Integer = rst.Item(0)
        rst.Close()
        Dim NomeColonna(), TipoColonna(), NomeColonnaOL(), TipoColonnaOL(), TempSelect, TempSelectOL As String
        If tempnumDCOL > 0 Then
            Dim Campi, Valori, Conto As Integer
            Dim Comando, SostituitoVirg, ComandoCompleto As String
            Dim numcoltotOL, numcoltotLoc, colsel, jj, ww, kk, mm, xx As Integer

            TempSelect = ""
            jj = 0
            kk = 0
            numcoltotOL = 0
            colsel = 0
            numcoltotLoc = 0
            Dim rstOL As MySqlDataReader
            Dim dtOL As New DataTable

            Dim dtLocale As New DataTable
            Dim rstLoc As OleDbDataReader

            If objConnection3.State = ConnectionState.Closed Then
                objConnection3.Open()
            End If
            ' SELECT * loads the whole online table, but only its column names and types are used
            ' afterwards.
            command = "Select * From DettaglioMontaturaOL" & IDRete
            Dim queryConsultaOL As New MySqlCommand(command, objConnection3)
            rstOL = queryConsultaOL.ExecuteReader()
            dtOL.Load(rstOL)

            For Each column As DataColumn In dtOL.Columns
                numcoltotOL = numcoltotOL + 1
            Next
            ' ReDim sets the upper bound, so each array gets one slot more than the column count.
            ' Only indices 0 to count-1 are filled.
            ReDim NomeColonna(numcoltotOL)
            ReDim TipoColonna(numcoltotOL)

            ' The reader was already consumed by the first Load, so this call leaves dtOL's
            ' columns unchanged. The loop records the online names and types.
            dtOL.Load(rstOL)
            For Each column As DataColumn In dtOL.Columns
                NomeColonna(colsel) = column.ColumnName
                TipoColonna(colsel) = column.DataType.Name
                colsel = colsel + 1
            Next

            command = "SELECT * FROM DettaglioMontatura"
            Dim queryConsultaloc As New OleDbCommand(command, objConnection)
            rstLoc = queryConsultaloc.ExecuteReader()
            dtLocale.Load(rstLoc)

            For Each column As DataColumn In dtLocale.Columns
                numcoltotLoc = numcoltotLoc + 1
            Next
            ' Despite the OL suffix, NomeColonnaOL and TipoColonnaOL hold the local table's column
            ' names and types.
            ReDim NomeColonnaOL(numcoltotLoc)
            ReDim TipoColonnaOL(numcoltotLoc)
            dtLocale.Load(rstLoc)
            For Each column As DataColumn In dtLocale.Columns
                NomeColonnaOL(kk) = column.ColumnName
                TipoColonnaOL(kk) = column.DataType.Name
                kk = kk + 1
            Next
            ' The column list comes from the online table. Replacing the trailing ",)" opens
            ' VALUES with @NomeLocale, so the first online column receives NomeLocale and the
            ' remaining columns match local values by position.
            Comando = "INSERT INTO DettaglioMontaturaOL" & IDRete & " ("
            For mm = 0 To numcoltotOL - 1
                Comando = Comando & NomeColonna(mm) & ","
            Next
            Comando = Comando & ")"
            Comando = Comando.Replace(",)", ") VALUES (@NomeLocale,")
            If objConnection3.State = ConnectionState.Open Then
                objConnection3.Close()
            End If

            Dim CampiVal As String
            CampiVal = ""

            command = "SELECT * FROM DettaglioMontatura WHERE Occhiale=" & IDOcchialiTemp(1, 1)
            Dim queryConsultaLoc2 As New OleDbCommand(command, objConnection)
            Dim rstLoc2 As OleDbDataReader
            rstLoc2 = queryConsultaLoc2.ExecuteReader()

            ' Reads one local row per pass and builds a matching placeholder list with its value
            ' array.
            For Ripet As Integer = 0 To tempnumDCOL - 1

                rstLoc2.Read()
                CampiVal = ""
                Dim ValoriCampi(numcoltotLoc - 1) As Object
                For Campi = 0 To numcoltotLoc - 1
                    ' The .NET type name is mapped, and only DateTime becomes "Date". Such values
                    ' are sent as year-month-day text at midnight with no zero padding, which
                    ' drops the time of day; null dates are sent as DBNull.
                    If TipoColonnaOL(Campi).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        Dim dat As New Date
                        CampiVal = CampiVal & "@v" & Campi & ","
                        If rstLoc2.IsDBNull(Campi) Then
                            ValoriCampi(Campi) = DBNull.Value
                        Else
                            dat = rstLoc2.Item(Campi)
                            ValoriCampi(Campi) = dat.Year & "-" & dat.Month & "-" & dat.Day & " 00:00:00"
                        End If
                    ElseIf NomeColonnaOL(Campi) = "ID" Then
                        ' The local ID is followed by a literal Null, so one extra online column
                        ' gets NULL. For local columns (ID, Occhiale, Colore) the values become
                        ' (@NomeLocale,@v0,Null,@v1,@v2), which needs five online columns.
                        CampiVal = CampiVal & ("@v" & Campi & ",Null,")
                        ValoriCampi(Campi) = rstLoc2.Item(Campi)
                    ElseIf NomeColonnaOL(Campi) = "Occhiale" Then
                        CampiVal = CampiVal & "@v" & Campi & ","
                        ' The glasses ID is swapped for the online one, so the copied detail rows
                        ' attach to the online glasses.
                        ValoriCampi(Campi) = IDOcchialiTemp(1, 2).ToString
                    Else
                        CampiVal = CampiVal & "@v" & Campi & ","
                        ' Other values are sent as strings; a DBNull becomes an empty string here
                        ' rather than NULL.
                        ValoriCampi(Campi) = rstLoc2.Item(Campi).ToString
                    End If
                Next
                CampiVal = CampiVal & ")"
                ' Drops the trailing comma so the placeholder list closes cleanly, giving
                ' "...,@vN)".
                CampiVal = CampiVal.Replace(",)", ")")
                If objConnection3.State = ConnectionState.Closed Then
                    objConnection3.Open()
                End If
                ComandoCompleto = Comando & CampiVal
                Try
                    Dim queryinsertmon As New MySqlCommand(ComandoCompleto, objConnection3)
                    ' Adds one parameter per local column, in the same order as the @v
                    ' placeholders.
                    queryinsertmon.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    For Campi = 0 To numcoltotLoc - 1
                        queryinsertmon.Parameters.AddWithValue("@v" & Campi, ValoriCampi(Campi))
                    Next
                    Dim rstinsertmon As MySqlDataAdapter = queryinsertmon.ExecuteScalar()
                Catch ex As Exception

                End Try

                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If
            Next
            rstLoc2.Close()
        End If
        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If
    End Sub

End Class
