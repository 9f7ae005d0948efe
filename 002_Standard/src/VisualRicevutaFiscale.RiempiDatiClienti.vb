' Loads the selected customer's details and the receipt's heading type into the receipt form, and
' opens a print preview with page counts worked out from the grid rows. riempidaticlienti reads an
' Anagrafica row by the ID that CLIENTE maps from ComboBox8's index. It then finds the receipt ID
' from the number in ComboBox7 and the year in ComboBox1, and uses that ID to choose between the
' two radio buttons. Any runtime error jumps to one handler that closes the shared connection,
' shows a message and appends to Error.log. Button7_Click picks PrintDocument2 or PrintDocument1
' depending on TextBox11's MaxLength.
Imports System.Data.OleDb

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub riempidaticlienti()
        ' On success, control falls through to the errore label with Err.Number at 0, so the
        ' handler is skipped.
        On Error GoTo errore
        ''''''Riempimento del pannello dei clienti

        'Prima compiamo l'operazione di connessione predefinita
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim objCommandFornitore As OleDbCommand
        Dim strSqlStatementFornitore As String
        Dim objDataReaderRifornitore As OleDbDataReader

        ' The reader is read by column position, so these indexes rely on the column order of
        ' Anagrafica.
        strSqlStatementFornitore = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommandFornitore = New OleDbCommand(strSqlStatementFornitore, objConnection)
        objDataReaderRifornitore = objCommandFornitore.ExecuteReader()
        ' The result of Read is ignored; if no customer row exists, the field reads below raise an
        ' error and control goes to errore.
        objDataReaderRifornitore.Read()

        TextBox20.Text = objDataReaderRifornitore(1).ToString
        TextBox19.Text = objDataReaderRifornitore(2).ToString
        TextBox21.Text = objDataReaderRifornitore(3).ToString
        TextBox5.Text = objDataReaderRifornitore(7).ToString
        TextBox4.Text = objDataReaderRifornitore(8).ToString
        TextBox3.Text = objDataReaderRifornitore(9).ToString
        TextBox7.Text = objDataReaderRifornitore(10).ToString
        TextBox18.Text = objDataReaderRifornitore(11).ToString
        TextBox8.Text = objDataReaderRifornitore(17).ToString
        TextBox9.Text = objDataReaderRifornitore(4).ToString
        ' This box shows the customer ID from the CLIENTE array, not a value from the reader.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objDataReaderRifornitore(31).ToString
        objDataReaderRifornitore.Close()

        ''''''Questo primo blocco serve solo per determinare l'ID della Ricevuta Fiscale

        Dim objCommandFatture As OleDbCommand
        Dim strSqlStatementFatture As String
        Dim objDataReaderFatture As OleDbDataReader
        Dim IdRicevuta As Integer

        strSqlStatementFatture = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        objCommandFatture = New OleDbCommand(strSqlStatementFatture, objConnection)
        ' OleDb binds "?" parameters by position, so these two must stay in the order Numero, then
        ' Anno.
        objCommandFatture.Parameters.AddWithValue("?", ComboBox7.Text)
        objCommandFatture.Parameters.AddWithValue("?", ComboBox1.Text)
        objDataReaderFatture = objCommandFatture.ExecuteReader()
        objDataReaderFatture.Read()
        ' If no receipt matches this number and year, the error path runs.
        IdRicevuta = objDataReaderFatture(0)
        objDataReaderFatture.Close()


        '''''Gestione cliente che può essere scelto sia come ragione che come nominativo

        strSqlStatementFatture = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & IdRicevuta & ""
        Dim objCommandFornitoreRicevuta As OleDbCommand
        Dim objDataReaderFornitoreRicevuta As OleDbDataReader

        objCommandFornitoreRicevuta = New OleDbCommand(strSqlStatementFatture, objConnection)
        objDataReaderFornitoreRicevuta = objCommandFornitoreRicevuta.ExecuteReader()
        objDataReaderFornitoreRicevuta.Read()

        ' Only the exact value "R" selects RadioButton1; any other value, including an empty one,
        ' selects RadioButton2.
        If objDataReaderFornitoreRicevuta(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objDataReaderFornitoreRicevuta.Close()
        ' Closing here leaves the connection closed for the next call, which reopens it at the
        ' top.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

errore:
        ' Err.Number is 0 on the normal path, so only a trapped error reaches the message and the
        ' log.
        If (Err.Number <> 0) Then
            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' In this branch every grid row counts as one printed line, with 20 lines per page.
        If TextBox11.MaxLength = 36 Then   'Questo significa che il carattere della fattura è IT
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' The subtraction of 0.01 keeps exact multiples on one page fewer: 20 rows give
                ' Int(1.99) = 1 page and 21 give Int(2.04) = 2. An empty grid is handled above
                ' because it would give Int(0.99) = 0.
                NumPagine = Int(1 + (((DataGridView1.Rows.Count) / 20) - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            ' When the box is empty, the printer in the document's current settings is left
            ' unchanged.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        Else
            ' These counters are zeroed before each preview of PrintDocument1.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                For rowIndex As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Each description in column 3 takes (length - 1) \ 35 + 1 printed lines, so 35
                    ' characters take 1 line and 40 take 2. Every row must hold a value there,
                    ' because Nothing raises an exception.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(rowIndex).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next

                'Qui facciamo una veirifca sul numero massimo di righe contenibili: secondo l'impostazione attuale sono o 14 o 20
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If

                ' With 14 lines per page, 28 lines give Int(2.99) = 2 pages and 29 give Int(3.06)
                ' = 3.
                NumPagine = Int(1 + (((NumeroRighe) / RigheAssegnatePerPagina) - 0.01))

            End If

            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

End Class
