' Fills the quote form's customer fields from the Anagrafica record chosen in ComboBox1 and
' prepares a print preview whose page count comes from the grid's row count. riempidaticlienti
' opens the shared objConnection only when it is closed, reads one row by ID, then decides from
' three of the filled fields whether the RadioButton1/RadioButton2 choice is shown. It closes the
' connection on both the success path and the error path. Button7_Click calls numerofattura first,
' then sets NumeroRighe and NumPagine before showing the preview.
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level counters; NumeroRighe and NumPagine are set in Button7_Click, and NumPagParziale
    ''' starts at 1.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox

    Private Sub riempidaticlienti()
        On Error GoTo Err_Routine
        ' With no selection the index is -1, so the method leaves before opening the connection or
        ' indexing CLIENTE.
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query = "SELECT * FROM Anagrafica WHERE ID=@ID"
        Dim Comando As New MySqlCommand(Query, objConnection)
        ' CLIENTE must stay parallel to the ComboBox1 items.
        Comando.Parameters.AddWithValue("@ID", CLIENTE(ComboBox1.SelectedIndex))
        Dim Dati As MySqlDataReader
        Dati = Comando.ExecuteReader()
        ' The Read result is not checked; if no row matches, the ordinal reads below raise an
        ' error that On Error sends to Err_Routine.
        Dati.Read()
        ' Columns are read by position, so these assignments depend on the column order of
        ' Anagrafica, and index 31 needs at least 32 columns.
        TextBox20.Text = Dati(1).ToString
        TextBox19.Text = Dati(2).ToString
        TextBox21.Text = Dati(3).ToString
        TextBox3.Text = Dati(7).ToString
        TextBox4.Text = Dati(8).ToString
        TextBox5.Text = Dati(9).ToString
        TextBox7.Text = Dati(10).ToString
        TextBox18.Text = Dati(11).ToString
        TextBox8.Text = Dati(17).ToString
        TextBox9.Text = Dati(4).ToString
        ' TextBox6 shows the ID from CLIENTE rather than a column of the row.
        TextBox6.Text = CStr(CLIENTE(ComboBox1.SelectedIndex))
        TextBox22.Text = Dati(31).ToString
        Dati.Close()
        ' All three filled shows the choice; TextBox20 filled with either other empty hides it and
        ' forces RadioButton1; TextBox20 empty hides it and forces RadioButton2.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' This closes the connection even when it was already open on entry.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' The success path falls through to this label as well; Err.Number is 0 there, so the handler is
' skipped.
Err_Routine:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf &
                       "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" &
  Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        numerofattura()
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This rounds up to 20 rows per page, with the 0.01 keeping exact multiples from
            ' adding a page: 20 rows gives Int(1.99)=1, 21 gives Int(2.04)=2, and 40 gives
            ' Int(2.99)=2.
            NumPagine = CInt(Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01)))
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' A non-empty printer name on the Principale form overrides the document's printer;
        ' otherwise the existing setting is kept.
        If My.Forms.Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()

    End Sub

End Class
