' Fills the customer fields of the DelDDT form from the database and opens a print preview.
' riempidaticlienti opens the shared objConnection and reads a Fornitori row by ID. It then looks
' up the DDT ID for the chosen number and year, and reads the Intestazione value in ClienteDDT to
' pick a radio button. It closes the connection itself on both the normal path and the error path.
' Button7_Click stores the grid's row and page counts in the form fields before showing the
' preview for PrintDocument1.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by Button7_Click to the grid's row count, or 0 when the grid is empty.
    ''' </summary>
    Private NumeroRighe As Integer
    ''' <summary>
    ''' Page count, at 20 rows per page and never less than 1.
    ''' </summary>
    Private NumPagine As Integer
    Private NumPagParziale As Integer = 1
    Private STARTC As Integer
    Private ENDC As Integer
    Private RIGHEfatte As Integer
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
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    Private Sub riempidaticlienti()
        ' Any failure, such as a missing row, a SelectedIndex of -1 or a database error, jumps to
        ' errorelog.
        On Error GoTo errorelog
        ' The connection is opened only when closed, but it is closed before this sub returns
        ' either way.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The ID is joined into the SQL text from the CLIENTE entry at ComboBox8's selected index.
        Dim strSQL = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim objCommand As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        Dim objDataReader As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader()
        Dim objCommand1, objCommand2 As System.Data.OleDb.OleDbCommand
        Dim objDataReader1, objDataReader2 As System.Data.OleDb.OleDbDataReader
        Dim ID As Integer
        Dim Intestazione As String
        ' If no row matches, the Item reads below raise an error and control moves to errorelog,
        ' leaving the text boxes unchanged.
        objDataReader.Read()
        ' Columns are read by position, so these ordinals must follow the Fornitori column order.
        TextBox20.Text = objDataReader.Item(1).ToString
        TextBox19.Text = objDataReader.Item(2).ToString
        TextBox21.Text = objDataReader.Item(3).ToString
        TextBox3.Text = objDataReader.Item(7).ToString
        TextBox4.Text = objDataReader.Item(8).ToString
        TextBox5.Text = objDataReader.Item(9).ToString
        TextBox7.Text = objDataReader.Item(10).ToString
        TextBox18.Text = objDataReader.Item(11).ToString
        TextBox8.Text = objDataReader.Item(17).ToString
        TextBox9.Text = objDataReader.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objDataReader.Item(31).ToString()

        ' Each reader is closed before the next command runs on the same connection.
        objDataReader.Close()
        ' The OleDb ? placeholders are bound by order: Numero from ComboBox7, then Anno from
        ' ComboBox1.
        strSQL = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        objCommand1 = New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        objCommand1.Parameters.AddWithValue("?", ComboBox7.Text)
        objCommand1.Parameters.AddWithValue("?", ComboBox1.Text)
        objDataReader1 = objCommand1.ExecuteReader()
        objDataReader1.Read()
        ID = objDataReader1.Item(0)
        objDataReader1.Close()

        ' The DDT ID found above matches the Fattura column of ClienteDDT.
        strSQL = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & ID & ""
        objCommand2 = New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        objDataReader2 = objCommand2.ExecuteReader()
        objDataReader2.Read()
        Intestazione = objDataReader2.Item(0).ToString
        ' Only an exact "R" checks RadioButton1; any other value, including empty, checks
        ' RadioButton2.
        If Intestazione = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objDataReader2.Close()

        ' If all three boxes are filled, the choice is shown and keeps the database value. If
        ' TextBox20 is filled but TextBox19 or TextBox21 is empty, it is hidden and forced to
        ' RadioButton1. Otherwise it is hidden and forced to RadioButton2.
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
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' On the normal path the connection is closed and the sub exits before reaching errorelog.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errorelog:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileEr As String = Application.StartupPath & "\Error.log"
            ' Appends one line to Error.log in the startup folder, with an unpadded day/month/year
            ' and hour:minute, the error number, Erl and the description.
            IO.File.AppendAllText(fileEr, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
        ' Closes whichever reader was still open when the error occurred.
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then
            objDataReader.Close()
        End If
        If objDataReader1 IsNot Nothing AndAlso Not objDataReader1.IsClosed Then
            objDataReader1.Close()
        End If
        If objDataReader2 IsNot Nothing AndAlso Not objDataReader2.IsClosed Then
            objDataReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Int rounds down, so 20 rows give Int(1.99)=1, 21 rows give Int(2.04)=2 and 40 rows
            ' give Int(2.99)=2.
            NumPagine = Int(1 + (((DataGridView1.Rows.Count) / 20) - 0.01))
        End If
        ' A new dialog is made on each click so that no disposed instance is reused.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' A non-empty Principale.TextBox8 sets the printer name; otherwise the document keeps its
        ' current printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        ' ShowDialog is modal, so disposal happens only after the preview is closed.
        PrintPreviewDialog1.Dispose()

    End Sub

End Class
