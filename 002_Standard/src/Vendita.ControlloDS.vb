' Part of the Vendita form that turns the sales list in DataGridView1 into an invoice or a fiscal
' receipt, and saves the list as sales history. Button5 requires a receipt number and then runs
' controlloDS2; controlloDS and controlloDS2 confirm that company data exists in DatiFatture
' before generating anything. GeneraFattura fills the InsFattura form one grid row at a time,
' using IVAOK and SalvaIVA to ask for and save a VAT rate for any article that lacks one. Each
' database method opens the shared objConnection when it is closed and closes it on its normal
' exit. The CLIENTE array maps ComboBox3 positions to customer IDs.
Imports System.Data.OleDb
Partial Public Class Vendita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds Anagrafica IDs in ComboBox3 order. RicercaCodiceFiscale and SalvaListaVendite index it
    ''' by ComboBox3.SelectedIndex, so it needs an entry at each position the combo can select.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim DIPENDENTE() As Integer
    Dim ModuloROL As Integer = 0
    Dim controlloDUE_ZERO As Integer = 0
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' GeneraFattura maps RadioButton3, 4 and 5 to the payment texts Contanti, Assegno and Carta.
    ''' </summary>
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton

    Private Sub controlloDS()
        ' On any runtime error, control jumps to ERRH, which shows the error number and form name
        ' and appends a line to Error.log.
        On Error GoTo ERRH
        'Verifica che i dati societari siano stati compilati
        Dim objCommand As New OleDbCommand
        Dim SQL As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand.Connection = objConnection
        SQL = "SELECT count(*) FROM DatiFatture"
        Dim cmd As New OleDbCommand(SQL, objConnection)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        dr.Read()
        Dim DS As Object = dr(0)
        dr.Close()
        ' A zero count means there is no company header row, so the user is only offered the
        ' DatiFatt form, and no invoice is generated in this call.
        If DS = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere Fatture è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
            End If
        Else
            If DataGridView1.RowCount > 0 Then
                If MsgBox("Generare una Fattura da questa lista di vendita?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call GeneraFattura()
                    ' The form closes only when the accounting menu item is enabled. That is the
                    ' same check GeneraFattura makes, so when it is disabled the warning is shown
                    ' and the sales list stays open.
                    If Principale.FatturazioneToolStripMenuItem1.Enabled = True Then Me.Close()
                End If
            Else
                MsgBox("La lista vendita è vuota!!!", MsgBoxStyle.Exclamation)
            End If
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            Dim strError(4) As String
            strError(0) = "Unexpected error"
            strError(1) = Err.Number.ToString
            strError(2) = " in Form "
            strError(3) = Me.Name.ToString
            strError(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(strError))
            ' The log sits in the application startup folder. Day, month, hour and minute are
            ' written without zero padding, so 9:07 is logged as 9:7.
            Dim strLogFile As String = String.Concat(Application.StartupPath, "\Error.log")
            Dim strError2(17) As String
            strError2(0) = System.DateTime.Now.Day.ToString
            strError2(1) = "/"
            strError2(2) = System.DateTime.Now.Month.ToString
            strError2(3) = "/"
            strError2(4) = System.DateTime.Now.Year.ToString
            strError2(5) = " Ora:"
            strError2(6) = System.DateTime.Now.Hour
            strError2(7) = ":"
            strError2(8) = System.DateTime.Now.Minute
            strError2(9) = " - Error Number: "
            strError2(10) = Err.Number
            strError2(11) = " Line:"
            strError2(12) = Err.Erl
            strError2(13) = " in Form "
            strError2(14) = Me.Name.ToString
            strError2(15) = " - Descrizione Tecnica: "
            strError2(16) = Err.Description
            strError2(17) = vbCrLf
            System.IO.File.AppendAllText(strLogFile, String.Concat(strError2))
        End If
        Exit Sub
ERRH:
        If Err.Number Then
            Dim strErrorh(4) As String
            strErrorh(0) = "Unexpected error"
            strErrorh(1) = Err.Number.ToString
            strErrorh(2) = " in Form "
            strErrorh(3) = Me.Name.ToString
            strErrorh(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(strErrorh))
            Dim strLogFileh As String = String.Concat(Application.StartupPath, "\Error.log")
            Dim strError2h(17) As String
            strError2h(0) = System.DateTime.Now.Day.ToString
            strError2h(1) = "/"
            strError2h(2) = System.DateTime.Now.Month.ToString
            strError2h(3) = "/"
            strError2h(4) = System.DateTime.Now.Year.ToString
            strError2h(5) = " Ora:"
            strError2h(6) = System.DateTime.Now.Hour
            strError2h(7) = ":"
            strError2h(8) = System.DateTime.Now.Minute
            strError2h(9) = " - Error Number: "
            strError2h(10) = Err.Number
            strError2h(11) = " Line:"
            strError2h(12) = Err.Erl
            strError2h(13) = " in Form "
            strError2h(14) = Me.Name.ToString
            strError2h(15) = " - Descrizione Tecnica: "
            strError2h(16) = Err.Description
            strError2h(17) = vbCrLf
            System.IO.File.AppendAllText(strLogFileh, String.Concat(strError2h))
            ' Clearing Err before Exit Sub leaves no pending error for the caller.
            Err.Clear()
            Exit Sub
        Else
            Err.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Requires the accounting menu item to be enabled. It opens InsFattura as an MDI child, copies
    ''' the customer, the payment mode and the receipt number, then adds one invoice line per grid
    ''' row through InsFattura.InserimentoRiga.
    ''' </summary>
    Private Sub GeneraFattura()
        If Principale.FatturazioneToolStripMenuItem1.Enabled = False Then
            MsgBox("ATTENZIONE!!!" & vbNewLine & "Non si dispone del Modulo Contabilità!" & vbNewLine & "Impossibile generare la fattura.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        InsFattura.MdiParent = Principale
        InsFattura.Show()
        Dim i As Integer
        ' Decrementing i on each pass cancels the Next increment (0 becomes -1, then 0 again), so
        ' the loop ends only once InsFattura reports Visible.
        For i = 0 To 3
            If InsFattura.Visible = True Then Exit For
            i = i - 1
        Next
        ' When CheckBox2 is checked, the invoice customer is not set from this form.
        If CheckBox2.Checked = False Then InsFattura.ComboBox1.SelectedIndex = ComboBox3.SelectedIndex
        Dim MPay As String
        MPay = ""
        If RadioButton3.Checked = True Then MPay = "Contanti"
        If RadioButton4.Checked = True Then MPay = "Assegno"
        If RadioButton5.Checked = True Then MPay = "Carta"
        ' If none of the three buttons is checked, the payment mode is written as an empty string.
        InsFattura.ComboBox4.Text = MPay
        InsFattura.RadioButton1.Checked = True
        InsFattura.TextBox23.Text = TextBox23.Text
        For i = 0 To DataGridView1.RowCount - 1
            ' Column 4 holds the article code that SalvaListaVendite stores as CodiceInterno. If
            ' Materiale has no numeric rate for it, the user is asked for one, and it is saved
            ' before the line is built and before the code is selected in ComboBox5.
            If IVAOK(DataGridView1.Item(4, i).Value) = False Then
                SalvaIVA(DataGridView1.Item(4, i).Value)
            End If
            InsFattura.ComboBox5.SelectedItem = DataGridView1.Item(4, i).Value
            InsFattura.ComboBox2.SelectedItem = "n°"
            InsFattura.TextBox10.Text = DataGridView1.Item(2, i).Value
            ' The column 8 text is appended in parentheses to whatever InsFattura.TextBox11
            ' already holds; an empty value adds nothing.
            If DataGridView1.Item(8, i).Value <> "" Then InsFattura.TextBox11.Text += " (" & DataGridView1.Item(8, i).Value & ") "
            ' All line fields must be set before this call, because each call adds one line from
            ' the current contents of InsFattura's inputs.
            InsFattura.InserimentoRiga()
        Next
        InsFattura.TextBox23.Enabled = False
    End Sub
    Private Sub SalvaIVA(ByVal CodInt As String)
        Dim t As String = ""
        ' An invalid entry sets i to 1 and Next raises it to 2, so the prompt repeats: "" (also
        ' returned on Cancel) or "abc" asks again. The loop exits only with a non-empty numeric
        ' value, and Principale.IVA4 supplies the default.
        For i As Integer = 0 To 3
            t = InputBox("IVA=", "Inserire l'iva dell'articolo " & CodInt, Principale.IVA4.Text)
            If Not t = "" And IsNumeric(t) Then Exit For
            MsgBox("Inserimento non valido!", MsgBoxStyle.Critical)
            i = 1
        Next
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL As String
        ' OleDb binds ? markers by position, so the rate must be added before the article code.
        SQL = "UPDATE Materiale SET IVAConsigliata=? WHERE CodInterno=?"
        Dim objCommand As New OleDbCommand(SQL, objConnection)
        objCommand.Parameters.AddWithValue("?", t)
        objCommand.Parameters.AddWithValue("?", CodInt)
        Dim objDataReader As OleDbDataAdapter = objCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Returns a boxed Boolean that is True only when the article's IVAConsigliata reads back as a
    ''' non-empty number.
    ''' </summary>
    Function IVAOK(ByVal CodInt As String) As Object
        Try
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim SQL1 As String = "SELECT IVAConsigliata FROM Materiale WHERE CodInterno=?"
            Dim cmd1 As New OleDbCommand(SQL1, objConnection)
            cmd1.Parameters.AddWithValue("?", CodInt)
            Dim dr1 As OleDbDataReader
            dr1 = cmd1.ExecuteReader()
            ' An unknown article or a null IVAConsigliata leaves SConferma empty, which counts as
            ' having no rate.
            Dim SConferma As String = ""
            If dr1.Read() Then SConferma = dr1(0).ToString
            dr1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' For example, "22" gives True, while "" or "abc" gives False.
            If Not SConferma = "" And IsNumeric(SConferma) Then
                IVAOK = True
            Else
                IVAOK = False
            End If
        Catch ex As Exception
            ' A database error also reads as "no rate", so GeneraFattura will prompt for one.
            IVAOK = False
        End Try
    End Function
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            ComboBox3.Enabled = False
            TextBox1.Focus()
        Else
            ComboBox3.Enabled = True
        End If
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If CheckBox2.Checked = True Then TextBox1.Focus()
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If CheckBox2.Checked = True Then TextBox1.Focus()
        Call RicercaCodiceFiscale()
    End Sub
    ''' <summary>
    ''' Shows the codice fiscale of the customer chosen in ComboBox3 in TextBox20, or clears
    ''' TextBox20 when that ID is not in Anagrafica.
    ''' </summary>
    Private Sub RicercaCodiceFiscale()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The ID comes from the Integer array CLIENTE, so only a number is concatenated into the
        ' SQL.
        Dim Sql As String = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox3.SelectedIndex)
        Dim cmd As New OleDbCommand(Sql, objConnection)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        dr.Read()
        Dim NCli As Object = dr(0)
        dr.Close()
        ' Counting first ensures the second reader is read only when a row exists. A null
        ' CodiceFiscale becomes an empty string through ToString.
        If NCli > 0 Then
            Sql = "SELECT CodiceFiscale FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox3.SelectedIndex)
            Dim cmd1 As New OleDbCommand(Sql, objConnection)
            Dim dr1 As OleDbDataReader = cmd1.ExecuteReader()
            dr1.Read()
            TextBox20.Text = dr1(0).ToString
            dr1.Close()
        Else
            TextBox20.Text = ""
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If CheckBox2.Checked = True Then TextBox1.Focus()
    End Sub
    Private Sub DataGridView1_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If CheckBox2.Checked = True Then TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Compares available quantity (TextBox13) with requested quantity (TextBox14), sets the
    ''' form-level VenditaOK flag and toggles Label15.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        Dim QDisp, QReq As Object
        QDisp = TextBox13.Text
        QReq = TextBox14.Text
        ' An empty or non-numeric field counts as zero, and Int drops decimals.
        ' With 5 available and 3 requested the first branch runs; with 5 and 5 the second
        ' one does.
        If Not IsNumeric(TextBox13.Text) Then QDisp = "0"
        If Not IsNumeric(TextBox14.Text) Then QReq = "0"
        If Int(QDisp) > Int(QReq) Then
            ' With TextBox14 empty, the first branch leaves Label15's visibility unchanged while
            ' still setting VenditaOK to 0.
            If TextBox14.Text <> "" Then Label15.Visible = True
            VenditaOK = 0
        Else
            Label15.Visible = False
            VenditaOK = 1
        End If
        If CheckBox2.Checked = True Then TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Writes every grid row to StoricoListaVendite under one new list number, along with today's
    ''' date, the receipt number, the customer, TextBox20, and the register number from TextBox21.
    ''' </summary>
    Private Sub SalvaListaVendite()
        Dim SQL As String
        Dim Stringa As Object
        Dim InsID As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        SQL = "SELECT count(*) FROM StoricoListaVendite"
        Dim cmd1 As New OleDbCommand(SQL, objConnection)
        Dim dr1 As OleDbDataReader = cmd1.ExecuteReader()
        dr1.Read()
        Dim Q_Count As Object = dr1(0)
        dr1.Close()
        ' An empty table keeps InsID at 0; otherwise it is max+1, so if the highest IDLista is 41,
        ' every row of this list is saved as 42.
        If Q_Count > 0 Then
            SQL = "SELECT max(IDLista) FROM StoricoListaVendite"
            Dim cmd2 As New OleDbCommand(SQL, objConnection)
            Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
            dr2.Read()
            InsID = dr2(0) + 1
            dr2.Close()
        End If
        For i As Integer = 0 To (DataGridView1.Rows.Count) - 1
            Stringa = "INSERT INTO StoricoListaVendite (IDLista,IDMerce,Descrizione,"
            Stringa += "Qta,PrezzoUnitario,CodiceInterno,"
            Stringa += "CH,IVA,DataLista,ModPag,NumScontrino,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES "
            Stringa += "(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            ' The parameters are positional, so the AddWithValue calls below must follow the
            ' column order of the INSERT exactly.
            Dim objCommand As New OleDbCommand(Stringa, objConnection)
            objCommand.Parameters.AddWithValue("?", InsID)
            objCommand.Parameters.AddWithValue("?", DataGridView1.Item(0, i).Value)
            ' Columns 1 and 4 use .ToString, which raises an error on a Nothing cell, while
            ' Convert.ToString turns Nothing into an empty string.
            objCommand.Parameters.AddWithValue("?", DataGridView1.Item(1, i).Value.ToString)
            objCommand.Parameters.AddWithValue("?", DataGridView1.Item(2, i).Value)
            objCommand.Parameters.AddWithValue("?", Convert.ToString(DataGridView1.Item(3, i).Value))
            objCommand.Parameters.AddWithValue("?", DataGridView1.Item(4, i).Value.ToString)
            objCommand.Parameters.AddWithValue("?", Convert.ToString(DataGridView1.Item(5, i).Value))
            objCommand.Parameters.AddWithValue("?", Convert.ToString(DataGridView1.Item(6, i).Value))
            ' Only the date is stored; Date.Today carries no time of day.
            objCommand.Parameters.AddWithValue("?", CDate(Date.Today.Date))
            objCommand.Parameters.AddWithValue("?", Convert.ToString(DataGridView1.Item(7, i).Value))
            objCommand.Parameters.AddWithValue("?", TextBox23.Text)
            ' IDCliente is taken from CLIENTE even when ComboBox3 is disabled, so a valid
            ' selection index is still needed.
            objCommand.Parameters.AddWithValue("?", CLIENTE(ComboBox3.SelectedIndex))
            objCommand.Parameters.AddWithValue("?", TextBox20.Text)
            objCommand.Parameters.AddWithValue("?", Convert.ToString(DataGridView1.Item(8, i).Value))
            objCommand.Parameters.AddWithValue("?", TextBox21.Text)
            Dim objDataReader As OleDbDataAdapter = objCommand.ExecuteScalar
        Next
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click

    End Sub
    ''' <summary>
    ''' Shows a fixed help text: quick-sale items sell as soon as their barcode is entered, with
    ''' quantity 1, no customer, and from the main warehouse.
    ''' </summary>
    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        Dim t As String = ""
        t = "La Funzione Vendita Rapida permette di vendere in modo rapido." & vbNewLine
        t += "La merce sarà venduta non appena sarà riportato il suo codice a barre." & vbNewLine
        t += "La vendita sarà sempre di q.tà 1 e non assegnata ad un cliente." & vbNewLine
        t += "La merce sarà sempre venduta dal magazzino Principale."
        MsgBox(t, MsgBoxStyle.Information)
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The receipt number in TextBox23 is required before the receipt path runs, because
        ' GeneraFattura and SalvaListaVendite both copy it.
        If TextBox23.Text = "" Then
            MsgBox("Per Procedere è necessario inserire il numero dello scontrino.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        controlloDS2()
    End Sub
    ''' <summary>
    ''' Follows the same checks and error handling as controlloDS, but on confirmation calls
    ''' GeneraRicevutaFiscale and asks about a fiscal receipt instead of an invoice.
    ''' </summary>
    Private Sub controlloDS2()
        On Error GoTo ERRH
        'Verifica che i dati societari siano stati compilati
        Dim objCommand As New OleDbCommand
        Dim SQL As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand.Connection = objConnection
        SQL = "SELECT count(*) FROM DatiFatture"
        Dim cmd As New OleDbCommand(SQL, objConnection)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        dr.Read()
        Dim DS As Object = dr(0)
        dr.Close()
        ' Without a company data row, only the DatiFatt form is offered, and no receipt is
        ' generated in this call.
        If DS = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere Ricevute Fiscali è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
            End If
        Else
            If DataGridView1.RowCount > 0 Then
                If MsgBox("Generare una Ricevuta Fiscale da questa lista di vendita?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call GeneraRicevutaFiscale()
                    ' The form closes under the same accounting-menu condition as the invoice
                    ' path.
                    If Principale.FatturazioneToolStripMenuItem1.Enabled = True Then Me.Close()
                End If
            Else
                MsgBox("La lista vendita è vuota!!!", MsgBoxStyle.Exclamation)
            End If
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            Dim strError(4) As String
            strError(0) = "Unexpected error"
            strError(1) = Err.Number.ToString
            strError(2) = " in Form "
            strError(3) = Me.Name.ToString
            strError(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(strError))
            ' Appends to the same Error.log in the startup folder, using the unpadded date and
            ' time format described for controlloDS.
            Dim strLogFile As String = String.Concat(Application.StartupPath, "\Error.log")
            Dim strError2(17) As String
            strError2(0) = System.DateTime.Now.Day.ToString
            strError2(1) = "/"
            strError2(2) = System.DateTime.Now.Month.ToString
            strError2(3) = "/"
            strError2(4) = System.DateTime.Now.Year.ToString
            strError2(5) = " Ora:"
            strError2(6) = System.DateTime.Now.Hour
            strError2(7) = ":"
            strError2(8) = System.DateTime.Now.Minute
            strError2(9) = " - Error Number: "
            strError2(10) = Err.Number
            strError2(11) = " Line:"
            strError2(12) = Err.Erl
            strError2(13) = " in Form "
            strError2(14) = Me.Name.ToString
            strError2(15) = " - Descrizione Tecnica: "
            strError2(16) = Err.Description
            strError2(17) = vbCrLf
            System.IO.File.AppendAllText(strLogFile, String.Concat(strError2))
        End If
        Exit Sub
ERRH:
        If Err.Number Then
            Dim strErrorh(4) As String
            strErrorh(0) = "Unexpected error"
            strErrorh(1) = Err.Number.ToString
            strErrorh(2) = " in Form "
            strErrorh(3) = Me.Name.ToString
            strErrorh(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(strErrorh))
            Dim strLogFileh As String = String.Concat(Application.StartupPath, "\Error.log")
            Dim strError2h(17) As String
            strError2h(0) = System.DateTime.Now.Day.ToString
            strError2h(1) = "/"
            strError2h(2) = System.DateTime.Now.Month.ToString
            strError2h(3) = "/"
            strError2h(4) = System.DateTime.Now.Year.ToString
            strError2h(5) = " Ora:"
            strError2h(6) = System.DateTime.Now.Hour
            strError2h(7) = ":"
            strError2h(8) = System.DateTime.Now.Minute
            strError2h(9) = " - Error Number: "
            strError2h(10) = Err.Number
            strError2h(11) = " Line:"
            strError2h(12) = Err.Erl
            strError2h(13) = " in Form "
            strError2h(14) = Me.Name.ToString
            strError2h(15) = " - Descrizione Tecnica: "
            strError2h(16) = Err.Description
            strError2h(17) = vbCrLf
            System.IO.File.AppendAllText(strLogFileh, String.Concat(strError2h))
            ' Err is cleared before leaving, as in controlloDS.
            Err.Clear()
            Exit Sub
        Else
            Err.Clear()
        End If
    End Sub
End Class
