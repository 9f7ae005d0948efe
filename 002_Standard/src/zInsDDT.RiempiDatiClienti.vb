' Loads one record from the Fornitori table into the form's text boxes and opens a print preview
' of the grid's contents. riempidaticlienti uses the ComboBox1 position to pick an ID from
' CLIENTE, copies columns by ordinal into text boxes, and shows or hides a picture, label and
' radio-button pair depending on which of three fields came back filled. Button7_Click sets
' NumeroRighe and NumPagine from the grid's row count, then shows a fresh preview dialog bound to
' PrintDocument1. objConnection is opened and closed inside riempidaticlienti.
Imports MySql.Data.MySqlClient

Partial Public Class zInsDDT
    Inherits System.Windows.Forms.Form

#Region "Variabili"

    ''' <summary>
    ''' Set by Button7_Click to the grid's row count, or 0 when the grid is empty.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim Immediata As Integer = 0
    ''' <summary>
    ''' Page count at 20 grid rows per page, set by Button7_Click.
    ''' </summary>
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

#End Region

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

#Region "Pagina"

    ''' <summary>
    ''' SELECT * with reads by ordinal means the text boxes depend on the column order of Fornitori,
    ''' up to ordinal 31.
    ''' </summary>
    Private Sub riempidaticlienti()

        ' Any runtime error jumps to Error_Handler, which reports it, logs it and then closes the
        ' reader and connection.
        On Error GoTo Error_Handler

        ' An already open connection is reused; it is closed at the end on every path.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQLCOM As MySqlCommand
        Dim SQLREAD As MySqlDataReader

        Dim CMD As String = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(Me.ComboBox1.SelectedIndex) & ""

        SQLCOM = New MySqlCommand(CMD, objConnection)
        SQLREAD = SQLCOM.ExecuteReader
        ' The result of Read is not checked, so if no row matches, the first field read raises an
        ' error handled in Error_Handler.
        SQLREAD.Read()
        Me.TextBox20.Text = SQLREAD(1).ToString
        Me.TextBox19.Text = SQLREAD(2).ToString
        Me.TextBox21.Text = SQLREAD(3).ToString
        Me.TextBox3.Text = SQLREAD(7).ToString
        Me.TextBox4.Text = SQLREAD(8).ToString
        Me.TextBox5.Text = SQLREAD(9).ToString
        Me.TextBox7.Text = SQLREAD(10).ToString
        Me.TextBox18.Text = SQLREAD(11).ToString
        Me.TextBox8.Text = SQLREAD(17).ToString
        Me.TextBox9.Text = SQLREAD(4).ToString
        ' This shows the ID taken from CLIENTE, not a column of the row.
        Me.TextBox6.Text = CLIENTE(Me.ComboBox1.SelectedIndex)
        Me.TextBox22.Text = SQLREAD(31).ToString
        SQLREAD.Close()


        ' All three filled shows the choice; TextBox20 filled with TextBox19 or TextBox21 empty
        ' hides it and selects RadioButton1; TextBox20 empty hides it and selects RadioButton2.
        If Me.TextBox20.Text <> "" And (Me.TextBox19.Text <> "" And Me.TextBox21.Text <> "") Then
            Me.PictureBox3.Visible = True
            Me.Label28.Visible = True
            Me.RadioButton1.Visible = True
            Me.RadioButton2.Visible = True

        ElseIf Me.TextBox20.Text <> "" And (Me.TextBox19.Text = "" Or Me.TextBox21.Text = "") Then

            Me.PictureBox3.Visible = False
            Me.Label28.Visible = False
            Me.RadioButton1.Visible = False
            Me.RadioButton2.Visible = False
            Me.RadioButton1.Checked = True

        Else

            Me.PictureBox3.Visible = False
            Me.Label28.Visible = False
            Me.RadioButton1.Visible = False
            Me.RadioButton2.Visible = False
            Me.RadioButton2.Checked = True

        End If

        ' The successful path falls through into Error_Handler, where Err.Number is 0 and only the
        ' cleanup runs.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

Error_Handler:
        If Err.Number = Nothing Then

        Else
            Dim Risposta As String
            Risposta = MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitori del Software per segnalare l'errore.")
            Dim st2 As String

            ' The log file sits in the application's startup folder and each error appends one
            ' line.
            st2 = System.Windows.Forms.Application.StartupPath & "\Error.log"
            ' 18 pieces joined in order: day/month/year, hour:minute, error number, Erl line, form
            ' name, description, newline.
            Dim valore(17) As String
            valore(0) = Date.Now.Day.ToString
            valore(1) = "/"
            valore(2) = Date.Now.Month.ToString
            valore(3) = "/"
            valore(4) = Date.Now.Year.ToString
            valore(5) = " Ora:"
            valore(6) = Date.Now.Hour
            valore(7) = ":"
            valore(8) = Date.Now.Minute
            valore(9) = " - Error Number: "
            valore(10) = Err.Number
            valore(11) = " Line:"
            valore(12) = Err.Erl
            valore(13) = " in Form "
            valore(14) = Me.Name.ToString
            valore(15) = " - Descrizione Tecnica: "
            valore(16) = Err.Description
            valore(17) = vbNewLine
            System.IO.File.AppendAllText(st2, String.Concat(valore))

        End If
        ' This cleanup runs on both the success and the error path.
        If SQLREAD IsNot Nothing AndAlso Not SQLREAD.IsClosed Then SQLREAD.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' An empty grid needs a Yes before printing continues.
        If Me.DataGridView1.Rows.Count = 0 Then
            If MsgBox("Il Documento visualizzato è vuoto!" & vbCr & "Procedere ugualmente con la stampa?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        If Me.DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = Me.DataGridView1.Rows.Count
            ' Rounds up to whole pages for these counts: 20 rows gives Int(1.99) = 1 page, 21 rows
            ' gives Int(2.04) = 2.
            NumPagine = Int(1 + ((Me.DataGridView1.Rows.Count) / 20 - 0.01))
        End If

        'PER ANTEPRIMA E STAMPA
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        ' The previous dialog is disposed and a new one is created on every click.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' A non-empty Principale.TextBox8 names the printer; otherwise the document keeps its
        ' current printer.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()


    End Sub

#End Region


End Class
