' Loads one customer's record from the Anagrafica table into the form's text boxes and prepares a
' print preview of the quote grid. riempidaticlienti turns the combo box index into a record ID
' through CLIENTE, reads the matching row by column position, and then shows or hides a picture,
' label and radio-button choice depending on which name fields are filled. Button7_Click calls
' numerofattura, works out the row and page totals at 20 grid rows per page, and opens a fresh
' preview over PrintDocument1, sending it to the printer named on the main form when one is given.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Math
Imports System.IO

Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button7_Click sets NumeroRighe and NumPagine before the preview opens, and NumPagParziale
    ''' starts at page 1.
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
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog


    Private Sub riempidaticlienti()
        On Error GoTo Err_Handler
        ' With no selection the index is -1, so the method returns before CLIENTE is indexed or
        ' the shared connection is opened.
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL As String
        ' CLIENTE is read at the same position as the selected combo item, so item n maps to the
        ' ID stored at CLIENTE(n).
        sSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""
        Dim objCommand As New OleDbCommand(sSQL, objConnection)
        Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
        ' If no row matches, the Item calls below raise an error, and control passes to
        ' Err_Handler.
        objDataReader.Read()
        ' Columns are read by ordinal, so these positions in Anagrafica (1 to 4, 7 to 11, 17 and
        ' 31) must keep their order.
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
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = objDataReader.Item(31).ToString

        objDataReader.Close()
        ' There are three cases. If all three fields are filled, the choice is shown. If TextBox20
        ' is filled but one of the others is empty, the choice is hidden and RadioButton1 is
        ' forced. Otherwise RadioButton2 is forced, for example when TextBox20 is empty.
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

        ' On success the connection is closed here, and on error it is closed by the handler
        ' instead.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


' The success path also falls into this label, but Err.Number is 0 there, so nothing is logged.
Err_Handler:
        If (Err.Number <> 0) Then
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then
                objDataReader.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & _
                        " in Form " & Me.Name.ToString & vbCrLf & _
                            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String

            ' Error.log sits beside the executable and gets one appended line per error, with
            ' day/month/year, hour:minute, error number, Err.Erl and the description.
            filename = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText( _
            filename, _
            DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
                            Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                            " - Descrizione Tecnica: " & Err.Description & _
            vbCrLf)

        Else

        End If


    End Sub


    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        numerofattura()
        ' An empty grid still yields one page, so the preview always has something to render.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This rounds up to whole pages of 20. With 20 rows, 1+0.99 truncates to 1 page, and
            ' with 21 rows, 1+1.04 truncates to 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' When the main form's TextBox8 is empty, PrintDocument1 keeps its existing printer
        ' settings.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()

    End Sub
End Class
