' Marks the selected electronic invoice archived in MySQL, prints the multi-line text of grid
' column 12 or 13 through a print preview, and links the enabled state of several input controls.
' Button71 and Button70 count the lines of the selected row's text, derive the page count and open
' a fresh preview. The matching PrintPage handler then draws up to 43 lines per page, using
' class-level counters that carry its position from one page to the next. After the last page it
' resets those counters, so the next preview or print starts again from the first line.
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography

Imports System.IO.Compression
Imports System
Imports System.Drawing.Printing

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

#Region "GESTIONE IMPOSTAZIONI FATTURA PA"

    ''' <summary>
    ''' Writes Val into Archiviata for the FattureElettroniche row whose ID is in column 0 of the
    ''' current grid row, so a row must be selected. The connection is opened only if it was closed,
    ''' and closed again afterwards.
    ''' </summary>
    Private Sub ImpostaArchiviata(ByVal Val As String)
        Dim ID As Integer
        ID = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The integer ID is appended to the SQL text, while the archive value is passed as a
        ' parameter.
        Dim sSQL As Object = "UPDATE FattureElettroniche SET Archiviata=@Archiviata WHERE ID=" & ID
        Dim my_command As New MySqlCommand(sSQL, objConnection)
        my_command.Parameters.AddWithValue("@Archiviata", Val)
        Dim my_reader As MySqlDataAdapter
        my_reader = my_command.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Panel112_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel112.Paint

    End Sub

    Private Sub Button73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button73.Click
        'Salva impostazioni PEC attuali
        SaveImpostazioniPEC()

    End Sub

    Private Sub Panel32_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel32.Paint

    End Sub

    ''' <summary>
    ''' Set by the button handlers before a preview and read by the PrintPage handlers: NumeroRighe
    ''' is the line count and NumPagine the number of 43-line pages.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer

    Private Sub Button71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button71.Click

        If DataGridView23.CurrentRow Is Nothing Then Exit Sub
        Dim RigheNote() As String = DataGridView23.Item(12, DataGridView23.CurrentRow.Index).Value.ToString().Split(vbCrLf)
        NumeroRighe = RigheNote.GetLength(0)

        If NumeroRighe = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = RigheNote.GetLength(0)
            ' The subtraction of 0.01 makes Int round up except on exact multiples of 43. For
            ' example, 43 lines gives Int(1.99) = 1 page, 44 lines gives Int(2.013) = 2, and 86
            ' lines gives Int(2.99) = 2.
            NumPagine = Int(1 + (NumeroRighe / 43) - 0.01)
        End If

        ' A new dialog is built for each preview so that no previous preview state is reused. The
        ' printer in Principale.TextBox8 is applied only when it is filled in.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Any failing statement is skipped and the page still completes.
        On Error Resume Next

        Dim RigheNote() As String = DataGridView23.Item(12, DataGridView23.CurrentRow.Index).Value.ToString().Split(vbCrLf)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim fontNote As Font = New Font("Arial", 10)
        Dim fontNote2 As Font = New Font("Arial", 11, FontStyle.Bold)

        ' Each page continues from where the previous one ended. With 50 lines on 2 pages, page 1
        ' draws rows 0 to 42 and page 2 draws rows 43 to 49.
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe

        Else
            STARTC = ENDC
            ENDC = ENDC + 43
        End If
        For r As Integer = STARTC To ENDC - 1
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The Y position subtracts 43 × 25 for each earlier page, so the first row of
                ' every page lands at 40. Row 43 on page 2 gives 40 + 1075 - 1075 = 40.
                e.Graphics.DrawString(RigheNote(r).ToString(), fontNote, Brushes.Black, 40, 40 + (r * 25) - ((NumPagParziale - 1) * 43 * 25))
                ' RIGHEfatte records one past the last drawn row, and the check above stops
                ' drawing once it reaches NumeroRighe.
                RIGHEfatte = r + 1
            End If
        Next

        ' On the last page the counters return to their starting values and the page count is
        ' recomputed from the same text. This lets a later render of this document begin on page
        ' 1.
        If NumPagParziale = NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = RigheNote.GetLength(0)
            NumPagine = Int(1 + (NumeroRighe / 43) - 0.01)
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

    End Sub

    Private Sub Button70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button70.Click

        If DataGridView23.CurrentRow Is Nothing Then Exit Sub
        Dim RigheNote() As String = DataGridView23.Item(13, DataGridView23.CurrentRow.Index).Value.ToString().Split(vbCrLf)
        NumeroRighe = RigheNote.GetLength(0)

        If NumeroRighe = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = RigheNote.GetLength(0)
            NumPagine = Int(1 + (NumeroRighe / 43) - 0.01)
        End If

        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Pages the column 13 text with the same counter logic as PrintDocument1_PrintPage, but draws
    ''' it in bold red.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument2.PrintPage
        On Error Resume Next

        Dim RigheNote() As String = DataGridView23.Item(13, DataGridView23.CurrentRow.Index).Value.ToString().Split(vbCrLf)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim fontNote As Font = New Font("Arial", 10)
        Dim fontNote2 As Font = New Font("Arial", 10, FontStyle.Bold)

        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe

        Else
            STARTC = ENDC
            ENDC = ENDC + 43
        End If
        For r As Integer = STARTC To ENDC - 1
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                e.Graphics.DrawString(RigheNote(r).ToString(), fontNote2, Brushes.Red, 40, 40 + (r * 25) - ((NumPagParziale - 1) * 43 * 25))
                RIGHEfatte = r + 1
            End If
        Next

        If NumPagParziale = NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = RigheNote.GetLength(0)
            NumPagine = Int(1 + (NumeroRighe / 43) - 0.01)
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

    End Sub
#End Region

    Private Sub ToolStripContainer1_LeftToolStripPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox21.CheckedChanged
        ' Panel33 is usable only while CheckBox21 is ticked.
        If CheckBox21.Checked = True Then
            Panel33.Enabled = True
        Else
            Panel33.Enabled = False
        End If
    End Sub

    Private Sub TextBox55_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox55.TextChanged
        ' Filling TextBox55 clears and disables TextBox56 and ComboBox7. Clearing TextBox56 also
        ' raises its TextChanged event, but that handler acts only on non-empty text.
        If TextBox55.Text <> "" Then
            TextBox56.Text = ""
            TextBox56.Enabled = False
            ComboBox7.Text = ""
            ComboBox7.Enabled = False
        End If

    End Sub

    Private Sub TextBox56_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox56.TextChanged
        If TextBox56.Text <> "" Then
            TextBox55.Text = ""
            TextBox55.Enabled = False
        End If
    End Sub

    Private Sub Button75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button75.Click
        ' Opens the SdI invoice-check page in the default browser through the shell.
        Process.Start("https://sdi.fatturapa.gov.it/SdI2FatturaPAWeb/AccediAlServizioAction.do?pagina=controlla_fattura")
    End Sub

    Private Sub TextBox74_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox74.TextChanged
        ' numerofattura runs again on every keystroke in TextBox74.
        numerofattura()
    End Sub
End Class
