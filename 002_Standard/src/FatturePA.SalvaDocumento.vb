' Saves an electronic invoice document, identified by number and year, through a DocFtPA header
' row in the Access database that objConnection points to. SAVEDOCUMENTO is the entry point. It
' checks whether the number/year pair already exists and refuses a signed document. On
' confirmation it wipes the old document and its generated invoices through DeleteALL, then calls
' emettifatturaNORMALE. In online mode the grid rows go out through UpFatturaOnLine and the remote
' circuit lock may be released; otherwise SalvaDOC records the header. The methods open
' objConnection only when it is closed and leave closing to whichever step runs last.
Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built when the form instance is created, so the database path is
    ''' read from Principale.TextBox5 at that moment; later edits to that text box do not reach this
    ''' form.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Points to FTPADB.mdb in the executable's folder, a separate database from objConnection.
    ''' </summary>
    Dim objConnectionFTPA As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\FTPADB.mdb;Persist Security Info=False")
    Dim DatiGeneraliNum As Integer = 0
    Dim UNO As Integer = 0
    Dim ValoreTemp As Double = 0
    Dim VARCombobox1 As String = ""
    Dim VARCombobox2 As String = ""
    Dim VARCombobox3 As String = ""
    Dim VARCombobox4 As String = ""
    Dim VARCombobox5 As String = ""
    Dim VARCombobox6 As String = ""
    Dim VARCombobox7 As String = ""
    Dim VARCombobox8 As String = ""
    Dim VARCombobox9 As String = ""
    Dim VARCombobox10 As String = ""
    Dim VARCombobox15 As String = ""
    Dim VARCombobox16 As String = ""
    Dim VARTextbox2 As String = ""
    Dim VARTextbox172 As String = ""
    Dim NewNum As Integer = 0
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until sized with ReDim.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim Tronca As Boolean = False

    Private Sub SAVEDOCUMENTO()

        ' Opening only when closed lets the method reuse a connection a caller left open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' OleDb parameters are positional: each ? is filled in the order the parameters are added,
        ' and the names are ignored. Count(*) always returns one row, so the single Read below is
        ' enough.
        Dim cmd As New OleDb.OleDbCommand("SELECT Count(*) FROM DocFtPA WHERE Numero=? AND Anno=?", objConnection)
        ' CInt throws on empty or non-numeric text before anything is read or written.
        cmd.Parameters.AddWithValue("@Numero", CInt(TextBox57.Text))
        cmd.Parameters.AddWithValue("@Anno", CInt(TextBox147.Text))
        Dim d As OleDb.OleDbDataReader = cmd.ExecuteReader()
        d.Read()
        Dim Count As Integer = d.Item(0)
        d.Close()

        If Count > 0 Then
            ' A signed document blocks the whole save. Every early exit closes the connection
            ' itself because the final check at the end is skipped.
            If DocumentoFirmato() = True Then
                MsgBox("Il Documento è già stato firmato!" & Chr(13) & Chr(10) & "Impossibile Modificarlo!", MsgBoxStyle.Exclamation)
                objConnection.Close()
                Exit Sub
            End If
            Select Case MsgBox("Salvare le modifiche del documento N°:" & TextBox57.Text & ", Anno:" & TextBox147.Text & "?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                    ' The text is converted to Integer implicitly. Removing the old header and
                    ' every invoice generated from it before regenerating makes a resave a full
                    ' replacement rather than a merge.
                    DeleteALL(TextBox57.Text, TextBox147.Text)
                    emettifatturaNORMALE()
                    ' TextBoxFOL is compared with 0 after implicit numeric conversion, so any
                    ' nonzero value selects online mode; non-numeric text throws here.
                    If Principale.TextBoxFOL.Text <> 0 Then
                        UpFatturaOnLine()
                    End If
                    If Principale.TextBoxFOL.Text <> 0 Then
                        ' The remote lock is released only when neither the ModFattura nor the
                        ' DelFattura form is showing.
                        If ModFattura.Visible = False And DelFattura.Visible = False Then
                            SbloccaFattureOnline()
                        End If
                        ' On the online path the form closes and returns before SalvaDOC and
                        ' SalvaFtPA, so those two calls run only in offline mode.
                        Me.Close()
                        objConnection.Close()
                        Exit Sub
                    End If
                    ' SalvaDOC closes objConnection itself, so the check at the end finds it
                    ' already closed on this path.
                    SalvaDOC()
                    SalvaFtPA()
                Case Else
                    objConnection.Close()
                    Exit Sub
            End Select
        Else
            ' A new number/year pair follows the same sequence as the existing case, minus the
            ' signature check and DeleteALL.
            Select Case MsgBox("Salvare il documento N°:" & TextBox57.Text & ", Anno:" & TextBox147.Text & "?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                    emettifatturaNORMALE()
                    If Principale.TextBoxFOL.Text <> 0 Then
                        UpFatturaOnLine()
                    End If
                    If Principale.TextBoxFOL.Text <> 0 Then
                        If ModFattura.Visible = False And DelFattura.Visible = False Then
                            SbloccaFattureOnline()
                        End If
                        Me.Close()
                        objConnection.Close()
                        Exit Sub
                    End If
                    SalvaDOC()
                    SalvaFtPA()
                Case Else
                    objConnection.Close()
                    Exit Sub
            End Select

        End If

        ' Catches any path that reaches the end with the connection still open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Deletes the DocFtPA header for a number/year, then every FattureElettroniche row whose DOC
    ''' refers to it, along with the linked Fatture invoice, the invoice's dependent rows and all
    ''' detail tables of the electronic record. It leaves objConnection open for the caller. It
    ''' requires the header to exist: on an empty reader, Item(0) throws.
    ''' </summary>
    Private Sub DeleteALL(ByVal NumeroI As Integer, ByVal AnnoI As Integer)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Both values are Integers, so concatenating them into the SQL needs no quoting.
        Dim CmdEH As New OleDb.OleDbCommand("SELECT ID FROM DocFtPA WHERE Numero=" & NumeroI & " AND Anno=" & AnnoI & "", objConnection)
        Dim rD As OleDb.OleDbDataReader = CmdEH.ExecuteReader()
        rD.Read()
        Dim IDD As Integer = rD.Item(0)
        rD.Close()
        ' The header ID is read before the header row is deleted, because the FattureElettroniche
        ' lookup below needs it.
        Dim Cmd As New OleDb.OleDbCommand("DELETE * FROM DocFtPA WHERE ID=" & IDD & "", objConnection)
        Dim Da As OleDb.OleDbDataAdapter = Cmd.ExecuteScalar()

        ' The count is taken first so the loop below reads exactly that many rows from the second
        ' reader.
        Dim Cmd0 As New OleDb.OleDbCommand("SELECT Count(*) FROM FattureElettroniche WHERE DOC=" & IDD & "", objConnection)


        Dim d As OleDb.OleDbDataReader = Cmd0.ExecuteReader()
        d.Read()
        Dim Count As Integer = d.Item(0)
        d.Close()

        If Count > 0 Then

            Dim Cmd1 As New OleDb.OleDbCommand("SELECT * FROM FattureElettroniche WHERE DOC=" & IDD & "", objConnection)
            Dim d1 As OleDb.OleDbDataReader = Cmd1.ExecuteReader()

            Dim i2 As Integer = 0
            ' Each pass reads one electronic record. The code uses Item(0) as its ID and Items 2,
            ' 3 and 6 as number, year and Numerazione of the matching Fatture row; these positions
            ' depend on the table's column order.
            For i2 = 0 To Count - 1
                d1.Read()

                Dim IDN As Integer = d1.Item(0)
                Dim N As Integer = 0

                Try
                    ' Single quotes in Numerazione are doubled to keep the SQL literal valid. If
                    ' this lookup throws, the exception is swallowed and N stays 0, so the deletes
                    ' keyed on N then target invoice ID 0.
                    Dim Cmd16 As New OleDb.OleDbCommand("SELECT ID FROM Fatture WHERE Numero=" & d1.Item(2) & " AND ANNO=" & d1.Item(3) & " AND Numerazione='" & d1.Item(6).ToString.Replace("'", "''") & "'", objConnection)
                    Dim d16 As OleDb.OleDbDataReader = Cmd16.ExecuteReader()
                    d16.Read()
                    N = d16.Item(0)
                    d16.Close()
                Catch ex As Exception

                End Try

                ' Each delete keyed on N removes the ordinary invoice: Fatture by ID, its heading,
                ' customer and content rows by Fattura, and its VAT rows by IDFattura.
                Dim Cmd2 As New OleDb.OleDbCommand("DELETE * FROM Fatture WHERE ID=" & N & "", objConnection)
                Dim Da2 As OleDb.OleDbDataAdapter = Cmd2.ExecuteScalar()

                Dim Cmd5 As New OleDb.OleDbCommand("DELETE * FROM IntestazioneFattura WHERE Fattura=" & N & "", objConnection)
                Dim Da5 As OleDb.OleDbDataAdapter = Cmd5.ExecuteScalar()

                Dim Cmd6 As New OleDb.OleDbCommand("DELETE * FROM ClienteFattura WHERE Fattura=" & N & "", objConnection)
                Dim Da6 As OleDb.OleDbDataAdapter = Cmd6.ExecuteScalar()

                Dim Cmd8 As New OleDb.OleDbCommand("DELETE * FROM ContenutoFattura WHERE Fattura=" & N & "", objConnection)
                Dim Da8 As OleDb.OleDbDataAdapter = Cmd8.ExecuteScalar()

                Dim Cmd9 As New OleDb.OleDbCommand("DELETE * FROM IVAFatture WHERE IDFattura=" & N & "", objConnection)
                Dim Da9 As OleDb.OleDbDataAdapter = Cmd9.ExecuteScalar()

                ' From here the key is IDN, the electronic record's own ID, not the Fatture ID
                ' held in N.
                Dim Cmd14 As New OleDb.OleDbCommand("DELETE * FROM FattureElettroniche WHERE ID=" & IDN & "", objConnection)
                Dim Da14 As OleDb.OleDbDataAdapter = Cmd14.ExecuteScalar()


                ' The Corpo and Intestazione detail tables all use IDFattura for the electronic
                ' record ID, so each is cleared with the same IDN filter.
                Dim CmdX2 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaAllegati WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX2 As OleDb.OleDbDataAdapter = CmdX2.ExecuteScalar()

                Dim CmdX8 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX8 As OleDb.OleDbDataAdapter = CmdX8.ExecuteScalar()


                Dim CmdX11 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX11 As OleDb.OleDbDataAdapter = CmdX11.ExecuteScalar()

                Dim CmdX12 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX12 As OleDb.OleDbDataAdapter = CmdX12.ExecuteScalar()

                Dim CmdX13 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX13 As OleDb.OleDbDataAdapter = CmdX13.ExecuteScalar()


                Dim CmdX14 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiDDTDDT WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX14 As OleDb.OleDbDataAdapter = CmdX14.ExecuteScalar()

                Dim CmdX15 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiDDTDT WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX15 As OleDb.OleDbDataAdapter = CmdX15.ExecuteScalar()

                Dim CmdX16 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiDDTFP WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX16 As OleDb.OleDbDataAdapter = CmdX16.ExecuteScalar()

                Dim CmdX1 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiGeneraliCP WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX1 As OleDb.OleDbDataAdapter = CmdX1.ExecuteScalar()

                Dim CmdX19 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiGeneraliDG WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX19 As OleDb.OleDbDataAdapter = CmdX19.ExecuteScalar()


                Dim CmdX20 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiGeneraliSM WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX20 As OleDb.OleDbDataAdapter = CmdX20.ExecuteScalar()

                Dim CmdX21 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiPagamento WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX21 As OleDb.OleDbDataAdapter = CmdX21.ExecuteScalar()

                Dim CmdX2x As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX2x As OleDb.OleDbDataAdapter = CmdX2x.ExecuteScalar()

                Dim CmdX3 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX3 As OleDb.OleDbDataAdapter = CmdX3.ExecuteScalar()

                Dim CmdX4 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX4 As OleDb.OleDbDataAdapter = CmdX4.ExecuteScalar()

                Dim CmdX7 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX7 As OleDb.OleDbDataAdapter = CmdX7.ExecuteScalar()


                Dim CmdX22 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX22 As OleDb.OleDbDataAdapter = CmdX22.ExecuteScalar()

                Dim CmdX23 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX23 As OleDb.OleDbDataAdapter = CmdX23.ExecuteScalar()

                Dim CmdX25 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX25 As OleDb.OleDbDataAdapter = CmdX25.ExecuteScalar()


                Dim CmdX17 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheIntestazioneSalvaCC WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX17 As OleDb.OleDbDataAdapter = CmdX17.ExecuteScalar()

                Dim CmdX18 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheIntestazioneSalvaCP WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX18 As OleDb.OleDbDataAdapter = CmdX18.ExecuteScalar()

                Dim CmdX26 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheIntestazioneSalvaDT WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX26 As OleDb.OleDbDataAdapter = CmdX26.ExecuteScalar()


                Dim CmdX28 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheIntestazioneSalvaRF WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX28 As OleDb.OleDbDataAdapter = CmdX28.ExecuteScalar()

                Dim CmdX29 As New OleDb.OleDbCommand("DELETE * FROM FattureElettronicheIntestazioneSalvaTI WHERE IDFattura=" & IDN & "", objConnection)
                Dim DaX29 As OleDb.OleDbDataAdapter = CmdX29.ExecuteScalar()


            Next

            ' The reader stays open across the whole loop, because each pass calls d1.Read for the
            ' next electronic record.
            d1.Close()

        End If
    End Sub
    ''' <summary>
    ''' Inserts the header row that marks this number/year as saved; SAVEDOCUMENTO's next save finds
    ''' it through Count(*). It closes the connection afterwards, including one opened by an earlier
    ''' step.
    ''' </summary>
    Private Sub SalvaDOC()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Cmd As New OleDb.OleDbCommand("INSERT INTO DocFtPA (Numero,Anno) VALUES (?,?)", objConnection)
        Cmd.Parameters.AddWithValue("@Numero", CInt(TextBox57.Text))
        Cmd.Parameters.AddWithValue("@Anno", CInt(TextBox147.Text))
        Dim Da As OleDb.OleDbDataAdapter = Cmd.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


    Private Sub UpFatturaOnLine()
        ' Each invoice just saved (a row: number, date as yyyy-MM-dd, series) goes to the circuit's online invoices.
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' The code passes column 5, the first four characters of column 4 (the year part), and
            ' column 6. The & "" turns a Nothing cell into an empty string, while Substring throws
            ' if column 4 holds fewer than four characters.
            Principale.InviaFatturaOnLine(DataGridView1(5, i).Value, DataGridView1(4, i).Value.ToString.Substring(0, 4), DataGridView1(6, i).Value & "")
        Next
    End Sub

    Private Sub SbloccaFattureOnline()
        ' The MySQL connection string is assembled from Principale's text boxes on every call, so
        ' it always uses their current values.
        Dim ConnectionStringRemoto = "Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;"
        Dim ConOnline As New MySql.Data.MySqlClient.MySqlConnection(ConnectionStringRemoto)
        Try
            If ConOnline.State = ConnectionState.Closed Then ConOnline.Open()
            ' Counting first means the UPDATE runs only when the circuit already has a lock row;
            ' no row is ever created here.
            Dim SQLLv As String = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            Dim CmdIdTot As New MySql.Data.MySqlClient.MySqlCommand(SQLLv, ConOnline)
            CmdIdTot.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim ReadIdTot As MySql.Data.MySqlClient.MySqlDataReader = CmdIdTot.ExecuteReader()
            ReadIdTot.Read()
            Dim esisteRiga As Integer = CInt(ReadIdTot(0))
            ReadIdTot.Close()
            If esisteRiga > 0 Then
                ' Blocco is written as the string '0', which is treated as the unlocked state for
                ' this circuit.
                SQLLv = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim CmdSblocca As New MySql.Data.MySqlClient.MySqlCommand(SQLLv, ConOnline)
                CmdSblocca.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim ReadSblocca As MySql.Data.MySqlClient.MySqlDataAdapter = CmdSblocca.ExecuteScalar()
            End If
            If ConOnline.State = ConnectionState.Open Then ConOnline.Close()
        Catch ex As Exception
            ' Any failure in the open, count or update ends here. The user gets a message with the
            ' error number, and a line is appended to Error.log in the startup folder with
            ' day/month/year, hour:minute, error number, line and description.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End Try
    End Sub
End Class
