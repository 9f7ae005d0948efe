' Loads the customer selected in ComboBox1 from the Anagrafica table into the form's text boxes.
' It then shows or hides a picture, a label and a radio-button pair, depending on which of the
' first three name fields came back filled, and forces a radio choice when they are hidden.
' Button7 counts printed lines and pages from DataGridView1 into class-level fields, then opens a
' new preview dialog on one of two print documents. riempidaticlienti opens and closes
' objConnection itself, and reports any error to the user and appends it to Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Count of printed lines, set by Button7 before the preview opens; with wrapped descriptions
    ''' it can exceed the grid's row count.
    ''' </summary>
    Dim NumeroRighe As Integer
    '-Quest'sub riempie i dati del cliente leggendoli dal database-----
    Sub riempidaticlienti()
        On Error GoTo Err_Sub
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim query As String
        query = "SELECT * FROM Anagrafica WHERE ID=@ID"
        command = New MySqlCommand(query, objConnection)
        ' The ID is taken from CLIENTE at the same position as the combo's selection, so the two
        ' must stay in the same order.
        command.Parameters.AddWithValue("@ID", CLIENTE(ComboBox1.SelectedIndex))
        reader = command.ExecuteReader
        reader.Read()
        ' Columns are read by ordinal from SELECT *, so adding or reordering columns in Anagrafica
        ' shifts what lands in each text box.
        TextBox20.Text = reader.Item(1).ToString
        TextBox19.Text = reader.Item(2).ToString
        TextBox21.Text = reader.Item(3).ToString
        TextBox3.Text = reader.Item(7).ToString
        TextBox4.Text = reader.Item(8).ToString
        TextBox5.Text = reader.Item(9).ToString
        TextBox7.Text = reader.Item(10).ToString
        TextBox18.Text = reader.Item(11).ToString
        TextBox8.Text = reader.Item(17).ToString
        TextBox9.Text = reader.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = reader.Item(31).ToString
        reader.Close()
        ' Three cases: all three filled shows the choice; TextBox20 filled but TextBox19 or
        ' TextBox21 empty hides it and checks RadioButton1; TextBox20 empty hides it and checks
        ' RadioButton2.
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
        ' The connection is left closed after each successful load, since it is reopened at the
        ' start when needed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Err_Sub:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myfile As String = Application.StartupPath & "\Error.log"
            ' Builds one log line from the date, hour and minute, error number, Err.Erl, form name
            ' and description, and appends it to Error.log in the startup folder, creating the
            ' file if absent.
            Dim studentNames(17) As String : studentNames(0) = Date.Now.Day.ToString : studentNames(1) = "/" : studentNames(2) = Date.Now.Month.ToString : studentNames(3) = "/" : studentNames(4) = Date.Now.Year.ToString : studentNames(5) = " Ora:" : studentNames(6) = Date.Now.Hour() : studentNames(7) = ":" : studentNames(8) = Date.Now.Minute() : studentNames(9) = " - Error Number: " : studentNames(10) = Err.Number : studentNames(11) = " Line:" : studentNames(12) = Err.Erl : studentNames(13) = " in Form " : studentNames(14) = Me.Name.ToString : studentNames(15) = " - Descrizione Tecnica: " : studentNames(16) = Err.Description : studentNames(17) = vbNewLine : File.AppendAllText(myfile, String.Concat(studentNames))
            ' An error after ExecuteReader can leave the reader open; it is closed first so the
            ' connection can then be closed.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
            Exit Sub
        End If
    End Sub

    Dim RIGHEfatte As Integer
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim RigaI As Integer
    Dim RigheAssegnatePerPagina As Integer = 20
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' A MaxLength of 36 on TextBox11 selects the PrintDocument2 path, which counts one line
        ' per grid row and a fixed 20 rows per page.
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1 : NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 keeps exact multiples from adding a page: 40 rows give
                ' Int(2.99) = 2 pages, 45 rows give Int(3.24) = 3.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            ' A non-empty printer name in Principale.TextBox8 overrides the document's printer;
            ' otherwise its current setting stays.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
            ' A new dialog is created on every click and disposed after it closes.
            PrintPreviewDialog1.Dispose()
        Else
            'Numerazione righe ricevute---
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0
            'Calcolo del numero di pagine e numero di righe---------------------------------------
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0 'Serve a sommare il numero delle righe della tabella quando una descrizione eccede della larghezza di riga
                Dim LL As Integer = 0
                While LL <= DataGridView1.Rows.Count - 1
                    ' Each description needs Int((length + 34) / 35) printed lines, at least 1, so a
                    ' 40-character text counts as 2 lines, a 35-character one and an empty one as 1.
                    NumeroRighe = NumeroRighe + Math.Max(1, Int((DataGridView1.Rows(LL).Cells(3).Value.ToString.Length + 34) / 35))
                    LL = LL + 1
                End While
                ' When no description wraps, pages hold 20 rows; if any wraps, the page allowance
                ' drops to 14 lines.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If
                ' Same rounding as above with the chosen allowance: 30 lines at 14 per page give
                ' Int(1 + 2.14 - 0.01) = 3 pages.
                NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1

            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
            PrintPreviewDialog1.Dispose()
        End If
    End Sub

End Class
