' Loads the selected customer's registry data and the quote's header type from an OleDb database
' into the form's controls, and opens a print preview of the quote. riempidaticlienti opens the
' shared objConnection if it is closed, runs three lookups in sequence, and closes the connection
' on success or in its error handler. Button7_Click sets the row and page counts before showing
' the preview of PrintDocument1.
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row count of DataGridView1 taken when the preview is requested; 0 when the grid is empty.
    ''' </summary>
    Private NumeroRighe As Int32
    ''' <summary>
    ''' Page count for the preview, at 20 grid rows per page; 1 when the grid is empty.
    ''' </summary>
    Private NumPagine As Int32
    Private NumPagParziale As Int32 = 1
    Private STARTC As Int32
    Private ENDC As Int32
    Private RIGHEfatte As Int32

    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    Private Sub riempidaticlienti()
        ' Any runtime error jumps to errGestione. On success, execution falls through to that
        ' label with Err.Number at 0, so the handler body is skipped.
        On Error GoTo errGestione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim stringaSql As String
        Dim cmdCliente, cmdPreventivo, cmdFatture As OleDbCommand
        Dim rdrCliente, rdrFattura, rdrFatture As OleDbDataReader
        Dim NumFattura As Int32
        'riempimento dati del cliente
        stringaSql = "SELECT * FROM Anagrafica WHERE ID=?"
        cmdCliente = New OleDbCommand(stringaSql, objConnection)
        ' OleDb binds "?" placeholders by position, not by the parameter name. The customer ID
        ' comes from the CLIENTE entry at the same index as the ComboBox8 selection.
        cmdCliente.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
        rdrCliente = cmdCliente.ExecuteReader
        rdrCliente.Read()
        TextBox20.Text = rdrCliente(1).ToString
        TextBox19.Text = rdrCliente(2).ToString
        TextBox21.Text = rdrCliente(3).ToString
        TextBox5.Text = rdrCliente(7).ToString
        TextBox4.Text = rdrCliente(8).ToString
        TextBox3.Text = rdrCliente(9).ToString
        TextBox7.Text = rdrCliente(10).ToString
        TextBox18.Text = rdrCliente(11).ToString
        TextBox8.Text = rdrCliente(17).ToString
        TextBox9.Text = rdrCliente(4).ToString
        ' Shows the customer ID itself, not a column read from the record.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = rdrCliente(31).ToString
        rdrCliente.Close()
        'riempimento dei dati del preventivo e del tipo
        Dim tipofat As String
        stringaSql = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        cmdPreventivo = New OleDbCommand(stringaSql, objConnection)
        ' CInt on the combo texts raises an error for non-numeric input, and the error handler
        ' reports it.
        cmdPreventivo.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        cmdPreventivo.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        rdrFattura = cmdPreventivo.ExecuteReader
        rdrFattura.Read()
        ' The quote's ID is the key for the Fattura column queried next.
        NumFattura = rdrFattura(0)
        rdrFattura.Close()
        stringaSql = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=?"
        cmdFatture = New OleDbCommand(stringaSql, objConnection)
        cmdFatture.Parameters.AddWithValue("@Fattura", NumFattura)
        rdrFatture = cmdFatture.ExecuteReader
        rdrFatture.Read()
        tipofat = rdrFatture(0).ToString
        ' A header value of "R" checks RadioButton1. Any other value, including an empty one,
        ' checks RadioButton2.
        If tipofat = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        rdrFatture.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errGestione:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the application folder, with the date,
            ' the time, the error number, Erl and the description.
            File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This works out to the ceiling of rows/20 for realistic counts. For example, 20 rows
            ' gives Int(1 + 0.99) = 1, 21 rows gives Int(1 + 1.04) = 2, and 40 rows gives Int(1 +
            ' 1.99) = 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If
        ' A new dialog is created for each click and disposed once the modal preview closes.
        PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' The printer named in the main form's TextBox8 is used when that box is not empty;
        ' otherwise the document keeps its current printer.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub
End Class
