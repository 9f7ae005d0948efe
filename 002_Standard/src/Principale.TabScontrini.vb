' Makes sure that the Access database named in TextBox5 contains the working tables that each
' cash-register import uses, creating any that are missing. Each routine opens its own Jet OLE DB
' connection and probes a table with a COUNT query. A failed probe is taken to mean the table is
' absent, and the Catch branch then runs CREATE TABLE statements on a reopened connection.
' FixVenditeGestione adds a one-time repair on top of this pattern. It uses TabFix2 as a marker
' table and fills missing document IDs in SistemaTSGestione from StoricoListaVendite. A Finally
' block closes the connection in every routine, whichever branch ran.
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates StoricoTempScontriniXLS if the probe against it fails. It is one of two routines
    ''' here that create only a history table, with no matching Temp table.
    ''' </summary>
    Private Sub TABScontriniXLS()
        ' The database file path is taken as typed in TextBox5 at call time. The Jet 4.0 provider
        ' expects an Access .mdb file and is available only to 32-bit processes.
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            ' A connection created on the line above starts closed, so Open always runs here. If
            ' Open throws because the file cannot be reached, the Catch branch tries Open again
            ' and that exception propagates to the caller.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            ' This query only tests whether the table exists. Any exception it raises is treated
            ' as "table missing", including errors that have nothing to do with the table.
            shitString = "SELECT count(ID) FROM StoricoTempScontriniXLS"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            ' On the success path the connection is closed here and again in Finally. Closing an
            ' already closed OleDbConnection does nothing, so the repeat is harmless.
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            ' Reached after any failure in the Try block. The connection may already be open if
            ' the failure came from the query rather than from Open, which is why the state is
            ' checked first.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            ' This is the history schema shared by every StoricoTemp table in this file: an
            ' auto-number ID, document and device identifiers, emission date, total, a sent flag,
            ' operation date, protocol and outcome code.
            shitString = "create table StoricoTempScontriniXLS (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            ' A CREATE TABLE statement returns no result set, so ExecuteScalar is used only to run
            ' it. An exception here, for example if the file is read-only, escapes the method
            ' after Finally runs.
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            ' Runs on every exit path, including when the Catch branch itself throws, so the file
            ' is not left locked by an open connection.
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Probes only Nettuna300Temp. If that table exists, the history table is not checked at all.
    ''' If it is missing, both tables are created in sequence.
    ''' </summary>
    Private Sub TABNettuna300()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM Nettuna300Temp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            ' This is the per-receipt import schema shared by every Temp table here: device,
            ' price, fiscal code, separate date and time columns, and receipt number.
            shitString = "create table Nettuna300Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            ' This runs after the first CREATE has already succeeded, and Jet DDL here is not
            ' wrapped in a transaction. If StoricoTempNettuna300 already exists, this statement
            ' throws, but Nettuna300Temp remains created.
            shitString = "create table StoricoTempNettuna300 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same two-table pattern for DitronProgressTemp and StoricoTempDitronProgress. Only the Temp
    ''' table is probed.
    ''' </summary>
    Private Sub TABDitronProgress()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM DitronProgressTemp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table DitronProgressTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            shitString = "create table StoricoTempDitronProgress (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same two-table pattern for DitronMI320EJTemp and StoricoTempDitronMI320EJ. A missing history
    ''' table alone is not detected, because only the Temp table is probed.
    ''' </summary>
    Private Sub TABDitronMI320EJ()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM DitronMI320EJTemp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table DitronMI320EJTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            shitString = "create table StoricoTempDitronMI320EJ (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same two-table pattern for MCTOverGlobeTemp and StoricoTempMCTOverGlobe, using the shared
    ''' import and history schemas.
    ''' </summary>
    Private Sub TABMCTOverGlobe()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM MCTOverGlobeTemp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table MCTOverGlobeTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            shitString = "create table StoricoTempMCTOverGlobe (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Like TABScontriniXLS, this probes and creates only a history table, StoricoTempPazzaglia,
    ''' with no Temp import table.
    ''' </summary>
    Private Sub TABPazzaglia()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM StoricoTempPazzaglia"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table StoricoTempPazzaglia (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same two-table pattern for KUBEFTemp and StoricoTempKUBEF. The Temp table must be missing
    ''' for either table to be created.
    ''' </summary>
    Private Sub TABCustomKUBEF()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM KUBEFTemp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table KUBEFTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            shitString = "create table StoricoTempKUBEF (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same two-table pattern for XMLMultiploTemp and StoricoTempXMLMultiplo, using the shared
    ''' import and history schemas.
    ''' </summary>
    Private Sub TABXMLMultiplo()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM XMLMultiploTemp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table XMLMultiploTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            shitString = "create table StoricoTempXMLMultiplo (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same two-table pattern for DitronQuadraTemp and StoricoTempDitronQuadra. Only the Temp table
    ''' is probed.
    ''' </summary>
    Private Sub TABDitronQuadra()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM DitronQuadraTemp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table DitronQuadraTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            shitString = "create table StoricoTempDitronQuadra (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Performs a data repair that runs only on the call that finds TabFix2 missing. Once TabFix2
    ''' has been created, later calls pass the probe and skip the repair entirely.
    ''' </summary>
    Private Sub FixVenditeGestione()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            ' TabFix2 acts as a marker here. Its existence, not its contents, decides whether the
            ' repair below runs.
            shitString = "SELECT count(ID) FROM TabFix2"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            ' The marker is created before the repair starts. If the repair then throws partway
            ' through, the next call still finds TabFix2 and does not retry the repair.
            shitString = "create table TabFix2 (ID COUNTER primary key, Descrizione text(255), Numero int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar

            Dim allOpenAnnullate As Integer
            ' Counts the insert-type operations ('I') that have no document ID yet
            ' (IDDocumento=0). This count sets how many rows the loop below reads.
            shitString = "SELECT Count(*) FROM SistemaTSGestione WHERE IDDocumento=0 AND TipoDiOperazione='I'"
            comando = New OleDb.OleDbCommand(shitString, con)
            Dim result As OleDb.OleDbDataReader
            result = comando.ExecuteReader
            result.Read()
            allOpenAnnullate = result(0)
            result.Close()
            ' When no rows are open, the method only creates the marker and closes the connection.
            If allOpenAnnullate > 0 Then
                Dim lastIDDocumento As Integer = 0
                Dim tesseraSanitaria As String = ""
                Dim lastDataOperazione As Date
                Dim lastID As Integer = 0

                ' Uses SELECT *, so the column positions read in the loop depend on the physical
                ' column order of SistemaTSGestione.
                shitString = "SELECT * FROM SistemaTSGestione WHERE IDDocumento=0 AND TipoDiOperazione='I'"
                comando = New OleDb.OleDbCommand(shitString, con)
                Dim rs As OleDb.OleDbDataReader
                rs = comando.ExecuteReader
                ' Reads exactly the number of rows counted above, without checking the return
                ' value of Read. The row set must not shrink between the count and this loop.
                For y = 0 To allOpenAnnullate - 1
                    rs.Read()
                    ' Column 0 is read as the row ID, column 2 as the operation date and column 3
                    ' as the fiscal code. A null in column 3 cannot be assigned to the String and
                    ' would throw.
                    lastID = rs(0)
                    lastDataOperazione = rs(2)
                    tesseraSanitaria = rs(3)
                    Dim comando2 As OleDb.OleDbCommand
                    Dim rs2 As OleDb.OleDbDataReader
                    ' Finds the sale list recorded for the same health card on the same day, so
                    ' that its document ID can be copied into the open operation.
                    shitString = "SELECT * FROM StoricoListaVendite WHERE TesseraSanitaria=? AND DataLista=?"
                    comando2 = New OleDb.OleDbCommand(shitString, con)
                    ' OLE DB binds ? placeholders by the order in which parameters are added, not
                    ' by name. These two Add calls must stay in the same order as TesseraSanitaria
                    ' and DataLista in the SQL.
                    comando2.Parameters.Add("@TesseraSanitaria", OleDb.OleDbType.VarWChar).Value = tesseraSanitaria
                    ' Only the date part is passed. For example, an operation at 10:30 on a given
                    ' day matches only a DataLista stored as midnight of that day.
                    comando2.Parameters.Add("@DataLista", OleDb.OleDbType.Date).Value = lastDataOperazione.Date
                    rs2 = comando2.ExecuteReader
                    ' Only the first matching sale is read, and column 1 of StoricoListaVendite is
                    ' taken as its document ID. If no sale matches, the ID is 0 and the UPDATE
                    ' below leaves the row open.
                    If rs2.Read() Then lastIDDocumento = rs2(1) Else lastIDDocumento = 0
                    rs2.Close()
                    ' Updates every open 'I' row that has the same fiscal code and exact operation
                    ' timestamp, not only the row just read. When a later loop pass reaches such a
                    ' row, it matches nothing, because IDDocumento is no longer 0 for it, unless
                    ' the value written was 0.
                    shitString = "UPDATE SistemaTSGestione SET IDDocumento=? WHERE IDDocumento=0 AND TipoDiOperazione='I' AND CodiceFiscale=? AND DataOperazione=?"
                    Dim comando3 As OleDb.OleDbCommand
                    Dim adapter3 As OleDb.OleDbDataAdapter
                    comando3 = New OleDb.OleDbCommand(shitString, con)
                    ' The parameters are added in the order IDDocumento, CodiceFiscale,
                    ' DataOperazione to match the positional ? placeholders in the UPDATE.
                    comando3.Parameters.Add("@IDDocumento", OleDb.OleDbType.Integer).Value = lastIDDocumento
                    comando3.Parameters.Add("@CodiceFiscale", OleDb.OleDbType.VarWChar).Value = tesseraSanitaria
                    ' Unlike the lookup, the full date and time are passed here, so the UPDATE
                    ' matches rows with the exact timestamp that was read.
                    comando3.Parameters.Add("@DataOperazione", OleDb.OleDbType.Date).Value = lastDataOperazione
                    ' The UPDATE runs on the same connection while the outer reader rs is still
                    ' open over SistemaTSGestione.
                    adapter3 = comando3.ExecuteScalar
                Next
                ' The outer reader is closed only after the loop. If anything in the loop throws,
                ' the reader is released when Finally closes the connection.
                rs.Close()
            End If
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            ' Also runs when the probe succeeds, so that case leaves the connection closed as
            ' well, without touching SistemaTSGestione.
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same two-table pattern for DitronNessoTemp and StoricoTempDitronNesso. Only the Temp table's
    ''' absence triggers creation.
    ''' </summary>
    Private Sub TABDitronNesso()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM DitronNessoTemp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table DitronNessoTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            shitString = "create table StoricoTempDitronNesso (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same two-table pattern for Nettuna700Temp and StoricoTempNettuna700. It mirrors
    ''' TABNettuna300 apart from the table names.
    ''' </summary>
    Private Sub TABNettuna700()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim shitCount As Object
            Dim shitString As Object
            shitString = "SELECT count(ID) FROM Nettuna700Temp"
            cmd = New OleDb.OleDbCommand(shitString, con)
            dr = cmd.ExecuteReader()
            dr.Read()
            shitCount = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim shitString As Object
            Dim comando As OleDb.OleDbCommand
            Dim adapter As OleDb.OleDbDataAdapter
            shitString = "create table Nettuna700Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            shitString = "create table StoricoTempNettuna700 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            comando = New OleDb.OleDbCommand(shitString, con)
            adapter = comando.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Close()
        End Try
    End Sub
End Class
