' Loads one record from the Fornitori table into the form's text boxes and prepares a print
' preview of the grid. CLIENTE maps each ComboBox1 position to a record ID, so riempidaticlienti
' uses the current selection to fetch that row. The row's content decides which of the picture,
' label and radio-button group is shown and which radio button is checked. Button7_Click sets the
' row and page counts used by PrintDocument1 and opens a fresh preview dialog.
Imports system.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing


Partial Public Class InsDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 only once, when this form instance is
    ''' created, so later edits to that box do not affect it.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Entries must line up with ComboBox1's items by index, and the array must be filled before
    ''' riempidaticlienti runs.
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
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Opens the shared connection only if it is closed and closes it again on both the normal and
    ''' the error path.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Comand As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim sql As String

        ' If nothing is selected, SelectedIndex is -1, the array access fails and control jumps to
        ' L0.
        sql = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""
        Comand = New OleDbCommand(sql, objConnection)
        Reader = Comand.ExecuteReader()
        ' The result of Read is ignored, so when no row matches, the Item calls below fail and are
        ' handled at L0.
        Reader.Read()

        ' Columns are read by position, so changing the table's column order shifts which value
        ' lands in which box.
        TextBox20.Text = Reader.Item(1).ToString
        TextBox19.Text = Reader.Item(2).ToString
        TextBox21.Text = Reader.Item(3).ToString
        TextBox3.Text = Reader.Item(7).ToString
        TextBox4.Text = Reader.Item(8).ToString
        TextBox5.Text = Reader.Item(9).ToString
        TextBox7.Text = Reader.Item(10).ToString
        TextBox18.Text = Reader.Item(11).ToString
        TextBox8.Text = Reader.Item(17).ToString
        TextBox9.Text = Reader.Item(4).ToString
        ' Shows the record ID itself, not a column value.
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)

        TextBox22.Text = Reader.Item(31).ToString

        Reader.Close()

        ' All three name fields filled shows the choice; TextBox20 filled with either other box
        ' empty hides it and checks RadioButton1; TextBox20 empty hides it and checks
        ' RadioButton2.
        If (TextBox20.Text <> "") And (TextBox19.Text <> "") And (TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf (TextBox20.Text <> "") And ((TextBox19.Text = "") Or (TextBox21.Text = "")) Then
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

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
' Shows the error number and appends one timestamped line to Error.log beside the executable, then
' releases the reader and connection.
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            Dim pathW As String
            pathW = Application.StartupPath & "\Error.log"
            Dim Testo As String() = New String() {Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine}
            File.AppendAllText(pathW, Testo(0))
        End If
        If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' An empty grid still prints after confirmation, as a single page with no rows.
        If DataGridView1.Rows.Count = 0 Then
            If MsgBox("Il Documento visualizzato è vuoto!" + Chr(13) + "Procedere ugualmente con la stampa?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Twenty rows fit on a page. With 20 rows the page count is Int(1 + 0.99) = 1, and
            ' with 21 rows it is Int(1 + 1.04) = 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If

        ' A new dialog is built on every click, so a dialog disposed after an earlier preview is
        ' never reused.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty printer name in Principale.TextBox8 leaves the document's current printer
        ' selection unchanged.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()

    End Sub
End Class
