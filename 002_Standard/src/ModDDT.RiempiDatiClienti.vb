' Fills the form's customer fields from the Fornitori table for the customer picked in ComboBox8,
' then sets the heading choice (RadioButton1 or RadioButton2) from the ClienteDDT row of the DDT
' picked by number and year. It then shows or hides the heading controls depending on which
' address fields came back filled. All queries share one Jet OLE DB connection, which is opened
' and closed within each call. CLIENTE must hold customer IDs in the same order as ComboBox8's
' items. Button7 works out the page count for 20-row pages before opening a print preview.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built when the form instance is created, so it uses the database path in Principale.TextBox5
    ''' at that moment; later edits to that box are not seen.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Customer IDs indexed in parallel with ComboBox8's items; riempidaticlienti uses the selected
    ''' index to pick the ID.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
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
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    Private Sub riempidaticlienti()

        On Error GoTo Errore

        ' Opens only when closed, so the one shared connection is reused by every query below.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Fl2 As String
        Dim FLORE As Integer
        Dim myCommand4 As OleDbCommand
        Dim myReader4 As OleDbDataReader

        ' A SelectedIndex of -1 makes the CLIENTE lookup throw, which jumps to Errore.
        Fl2 = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim myCommand As New OleDbCommand(Fl2, objConnection)
        Dim myReader1 As OleDbDataReader = myCommand.ExecuteReader
        ' The Read result is not tested; if no row matches, the column reads below throw and are
        ' handled at Errore.
        myReader1.Read()
        ' Columns are read by position from SELECT *, so the Fornitori column order decides which
        ' value lands in which box.
        TextBox20.Text = myReader1(1).ToString
        TextBox19.Text = myReader1(2).ToString
        TextBox21.Text = myReader1(3).ToString
        TextBox3.Text = myReader1(7).ToString
        TextBox4.Text = myReader1(8).ToString
        TextBox5.Text = myReader1(9).ToString
        TextBox7.Text = myReader1(10).ToString
        TextBox18.Text = myReader1(11).ToString
        TextBox8.Text = myReader1(17).ToString
        TextBox9.Text = myReader1(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = myReader1(31).ToString
        myReader1.Close()

        Fl2 = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        Dim myCommand1 As New OleDbCommand(Fl2, objConnection)
        ' OLE DB binds ? placeholders by position, not by name, so these two calls must stay in
        ' Numero, Anno order; non-numeric combo text makes CDbl throw.
        myCommand1.Parameters.AddWithValue("@Numero", CDbl(ComboBox7.Text))
        myCommand1.Parameters.AddWithValue("@Anno", CDbl(ComboBox1.Text))
        Dim myReader5 As OleDbDataReader = myCommand1.ExecuteReader
        myReader5.Read()
        FLORE = myReader5(0)
        myReader5.Close()
        Fl2 = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & FLORE & ""
        myCommand4 = New OleDbCommand(Fl2, objConnection)
        myReader4 = myCommand4.ExecuteReader
        myReader4.Read()
        ' A stored "R" selects RadioButton1; any other value, including an empty one, selects
        ' RadioButton2.
        If myReader4(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        myReader4.Close()

        ' With all three fields filled, the controls are shown and the choice loaded above stays;
        ' otherwise they are hidden and the choice is forced, overriding the stored value.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            ' TextBox20 is filled but TextBox19 or TextBox21 is blank, so RadioButton1 is forced.
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            ' Reached when TextBox20 is empty, so RadioButton2 is forced.
            RadioButton2.Checked = True
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

Errore:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine &
         "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        ' VB locals exist for the whole procedure, so readers not yet assigned when the error
        ' struck are Nothing, hence the checks.
        If myReader1 IsNot Nothing AndAlso Not myReader1.IsClosed Then myReader1.Close()
        If myReader5 IsNot Nothing AndAlso Not myReader5.IsClosed Then myReader5.Close()
        If myReader4 IsNot Nothing AndAlso Not myReader4.IsClosed Then myReader4.Close()
        If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' The 0.01 offset stops an exact multiple from adding a page: 20 rows gives Int(1 + 1
            ' - 0.01) = 1, and 21 rows gives Int(1 + 1.05 - 0.01) = 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If
        ' A fresh dialog is made on each click and disposed after it closes, while PrintDocument1
        ' is reused.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' Without a name in Principale.TextBox8, the document's existing printer setting is left
        ' unchanged.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub
End Class
