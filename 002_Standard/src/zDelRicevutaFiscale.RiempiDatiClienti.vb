' Loads the Anagrafica record picked in ComboBox8 and the heading flag of the receipt chosen by
' number and year into the form, and sets up a print preview for it. riempidaticlienti uses the
' field connection for three reads in a row: the Anagrafica row, then the RicevuteFiscali ID, then
' the ClienteRicevutaFiscale heading flag for that ID. It then shows or hides the heading choices
' depending on which name fields came back filled. Button7_Click computes NumeroRighe and
' NumPagine into form fields and opens a preview on PrintDocument2 or PrintDocument1.
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop

Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is read from the Principale text boxes once, when this form instance
    ''' is created, so later edits there do not reach this connection.
    ''' </summary>
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim NumeroRighe As Integer
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    ''' <summary>
    ''' Paging state kept at form level; Button7_Click resets STARTC, ENDC, RIGHEfatte and RigaI to
    ''' 0 before each PrintDocument1 preview, so a new preview starts from the first row.
    ''' </summary>
    Dim NumPagParziale As Integer = 1
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    Dim RigheAssegnatePerPagina As Integer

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
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    Private Sub riempidaticlienti()
        ' Any error jumps to L0 and skips every later step; L0 closes the readers and connection.
        On Error GoTo L0

        ' The connection is a shared field, so it is opened only when closed and is closed again
        ' on both the normal path and the error path.
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If

        Dim comando As MySqlCommand
        Dim comando1 As MySqlCommand
        Dim comando2 As MySqlCommand
        Dim MyData As MySqlDataReader
        Dim MyData1 As MySqlDataReader
        Dim MyData2 As MySqlDataReader
        ' CLIENTE must hold one ID per ComboBox8 entry in the same order; with no selection the
        ' index is -1 and the error path runs.
        Dim SQLQuery As String = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        comando = New MySqlCommand(SQLQuery, objConnectionbis)
        MyData = comando.ExecuteReader
        MyData.Read()
        ' Fields are read by column position in Anagrafica, so the order of that table's columns
        ' must match these ordinals.
        TextBox20.Text = MyData(1).ToString
        TextBox19.Text = MyData(2).ToString
        TextBox21.Text = MyData(3).ToString
        TextBox3.Text = MyData(7).ToString
        TextBox4.Text = MyData(8).ToString
        TextBox5.Text = MyData(9).ToString
        TextBox7.Text = MyData(10).ToString
        TextBox18.Text = MyData(11).ToString
        TextBox8.Text = MyData(17).ToString
        TextBox9.Text = MyData(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = MyData(31).ToString
        MyData.Close()

        Dim NumeroRicevuta As Integer
        SQLQuery = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        comando1 = New MySqlCommand(SQLQuery, objConnectionbis)
        comando1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        comando1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        MyData1 = comando1.ExecuteReader
        MyData1.Read()
        ' If no receipt matches the number and year, Read finds no row, reading column 0 raises an
        ' error, and the L0 path runs.
        NumeroRicevuta = CInt(MyData1(0))
        MyData1.Close()

        Dim Risposta As String
        SQLQuery = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & NumeroRicevuta & ""
        comando2 = New MySqlCommand(SQLQuery, objConnectionbis)
        MyData2 = comando2.ExecuteReader
        MyData2.Read()
        Risposta = MyData2(0).ToString
        ' Only the exact value "R" selects RadioButton1; any other value, including an empty one,
        ' selects RadioButton2.
        If Risposta = "R" Then RadioButton1.Checked = True Else RadioButton2.Checked = True
        MyData2.Close()


        ' This check runs after the stored flag has been applied. For example, if TextBox20 is
        ' filled but TextBox19 is empty, the choices are hidden and RadioButton1 is forced on
        ' whatever the flag said. If TextBox20 is empty, RadioButton2 is forced on.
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

        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If

L0:

        ' L0 is also reached when every step succeeds. In that case Err.Number is 0 and the method
        ' just exits.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) + " in Form " & Me.Name.ToString & vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The date and time are joined from their parts without zero padding, so the log shows
            ' values like 5/3/2024 Ora:9:7.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Readers that the failing step left open are closed before the connection, so the
            ' connection can close cleanly.
            If MyData IsNot Nothing AndAlso Not MyData.IsClosed Then MyData.Close()
            If MyData1 IsNot Nothing AndAlso Not MyData1.IsClosed Then MyData1.Close()
            If MyData2 IsNot Nothing AndAlso Not MyData2.IsClosed Then MyData2.Close()
            If objConnectionbis.State <> ConnectionState.Closed Then objConnectionbis.Close()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim CuntRec As Integer
        ' The dialog from the previous click is disposed before a new one is created for each
        ' preview.
        If PrintPreviewDialog1 IsNot Nothing Then
            PrintPreviewDialog1.Dispose()
        End If

        ' A MaxLength of 36 on TextBox11 selects PrintDocument2 with a fixed 20 rows per page. Any
        ' other value selects PrintDocument1, which pages by printed lines.
        If ((TextBox11.MaxLength) = 36) Then
            If (DataGridView1.Rows.Count = 0) Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 before truncating gives a ceiling. For example, 20 rows gives
                ' Int(1.99) = 1 page, 21 rows gives Int(2.04) = 2 pages, and 40 rows gives 2
                ' pages.
                NumPagine = (Int((1 + (DataGridView1.Rows.Count / 20 - 0.01))))
            End If

            PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            ' An empty TextBox8 leaves the document's existing printer setting unchanged.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()

        Else
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0

            If (DataGridView1.Rows.Count = 0) Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                For CuntRec = 0 To DataGridView1.Rows.Count - 1
                    ' A row's column 3 text takes (length - 1) \ 35 + 1 printed lines, so 1–35
                    ' characters count as 1 line and 36–70 as 2.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows.Item(CuntRec).Cells.Item(3).Value.ToString.Length - 1) \ 35 + 1)
                Next
                ' If every row fits on one line, the line total equals the row count and a page
                ' holds 20 rows. If any row wraps, a page holds 14 lines.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If
                ' With 14 lines per page, 15 lines gives Int(1 + 1.071 - 0.01) = 2 pages, and 28
                ' lines gives Int(2.99) = 2 pages.
                NumPagine = (Int((1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))))
            End If
            PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If

    End Sub
End Class
