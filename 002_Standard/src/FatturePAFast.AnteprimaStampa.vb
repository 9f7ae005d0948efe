' Handles part of the invoice form's user actions: saving an IBAN to the TabIBAN table through the
' shared objConnection, exporting the selected DataGridView4 invoice, and previewing DataGridView1
' for printing. Export takes two steps. GenraXMLdaElenco writes TextBox10's text to a folder the
' user picks and sets XMLGenerato, and only after that does SalvafilePerDirElenco copy the row's
' column 7 text into a year and month archive under the startup folder. Print preview first sets
' the form-level pagination fields and then picks one of two print documents. Several control
' events redraw the XML view through VisualizzazioneXML.
Imports System.Data.OleDb
Imports System.IO


Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Set by RadioButton3_CheckedChanged to "PA12" or "PR12" just before RiempiElencoFatture runs.
    ''' </summary>
    Dim TipoTrasmissioneRicerca As String
    ''' <summary>
    ''' Starts at 0, and only WebBrowser2's handler sets it to 1, which ends the refreshes in both
    ''' browser handlers.
    ''' </summary>
    Dim primocaricamento As Integer
    ''' <summary>
    ''' True only after GenraXMLdaElenco has written the file in the current run; Button6_Click
    ''' reads it to decide whether to make the archive copy.
    ''' </summary>
    Dim XMLGenerato As Boolean


    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' If the insert throws, the connection is still closed and the confirmation message is skipped.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try

        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objAdapter As System.Data.OleDb.OleDbDataAdapter
        ' OLE DB binds ? placeholders by position, so the "@IBAN" name below only labels the
        ' single parameter.
        objCommand = New System.Data.OleDb.OleDbCommand("INSERT INTO TabIBAN (IBAN) VALUES (?)", objConnection)
        objCommand.Parameters.AddWithValue("@IBAN", TextBox196.Text)
        objAdapter = objCommand.ExecuteScalar

        Finally
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
        MsgBox("IBAN Salvato.", MsgBoxStyle.Information)

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' An empty TextBox10 means there is no XML text to export, so nothing is written.
        If TextBox10.Text <> "" Then
            ' The archive copy runs only when GenraXMLdaElenco has written the XML file.
            GenraXMLdaElenco()
            If XMLGenerato Then
                SalvafilePerDirElenco()
            End If
        Else
            MsgBox("Nessun Documento Selezionato!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub GenraXMLdaElenco()
        ' Reset first so that a cancelled dialog or a declined overwrite leaves the flag False
        ' rather than a value from an earlier export.
        XMLGenerato = False
        FolderBrowserDialog1.SelectedPath = Application.StartupPath
        Dim nomefile As String

        ' The file name comes from column 8 of the current row and is read before the folder
        ' dialog opens.
        nomefile = DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            If File.Exists(FolderBrowserDialog1.SelectedPath & "\" & nomefile) Then
                If MsgBox("Il file corrispondente esiste già. Sovrascrivere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The old file is deleted first because AppendAllText would otherwise add the
                    ' new XML after its existing content.
                    File.Delete(FolderBrowserDialog1.SelectedPath & "\" & nomefile)
                Else
                    MsgBox("Operazione Annullata. File XML non sovrascritto.", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

            File.AppendAllText(FolderBrowserDialog1.SelectedPath & "\" & nomefile, TextBox10.Text)
            XMLGenerato = True
            MsgBox("File " & nomefile & " Generato.", MsgBoxStyle.Information)
        Else

            MsgBox("Operazione Annullata. File XML non generato.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub SalvafilePerDirElenco()
        Dim anno As String
        Dim mese As String
        Dim NumeroDoc As String

        ' The base archive folder sits under the application's startup path, and the year and
        ' month folders below it are created the same way when absent.
        If Directory.Exists(Application.StartupPath & "\FattureElettroniche") = True Then
        Else
            Directory.CreateDirectory(Application.StartupPath & "\FattureElettroniche")
        End If

        ' Column 5 reads yyyy-MM-dd, so characters 0 to 3 give the year folder and characters 5
        ' and 6 give the month folder. A shorter value throws ArgumentOutOfRangeException.
        anno = DataGridView4.Item(5, DataGridView4.CurrentRow.Index).Value.ToString.Substring(0, 4)
        If Directory.Exists(Application.StartupPath & "\FattureElettroniche\" & anno) = True Then
        Else
            Directory.CreateDirectory(Application.StartupPath & "\FattureElettroniche\" & anno)
        End If

        mese = DataGridView4.Item(5, DataGridView4.CurrentRow.Index).Value.ToString.Substring(5, 2)
        If Directory.Exists(Application.StartupPath & "\FattureElettroniche\" & anno & "\" & mese) = True Then
        Else
            Directory.CreateDirectory(Application.StartupPath & "\FattureElettroniche\" & anno & "\" & mese)
        End If

        NumeroDoc = DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value.ToString.Substring(DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value.ToString.Length - 9, 5)
        If NumeroDoc.Length > 4 Then
            NumeroDoc = DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value.ToString.Substring(DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value.ToString.Length - 9, 5)
        End If
        ' The archive file is named after column 8, the XML file's name, and holds the text of
        ' column 7. Answering No writes nothing and shows no message.
        If File.Exists(Application.StartupPath & "\FattureElettroniche\" & anno & "\" & mese & "\" & DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value) = True Then
            ' Uses the same delete-then-append as GenraXMLdaElenco, so the archive copy replaces
            ' the old file rather than extending it.
            If MsgBox("Il file " & DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value & " è già presente, SOVRASCRIVERLO??", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'SOVRASCRIVERLO
                File.Delete(Application.StartupPath & "\FattureElettroniche\" & anno & "\" & mese & "\" & DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value)
                File.AppendAllText(Application.StartupPath & "\FattureElettroniche\" & anno & "\" & mese & "\" & DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value, DataGridView4.Item(7, DataGridView4.CurrentRow.Index).Value)
            End If

        Else
            File.AppendAllText(Application.StartupPath & "\FattureElettroniche\" & anno & "\" & mese & "\" & DataGridView4.Item(8, DataGridView4.CurrentRow.Index).Value, DataGridView4.Item(7, DataGridView4.CurrentRow.Index).Value)
        End If

    End Sub



    ''' <summary>
    ''' WebBrowser1 never changes primocaricamento, so it refreshes after each completed load while
    ''' the flag is 0; once WebBrowser2's handler sets it to 1, both stop refreshing. The leading
    ''' semicolon keeps the zoom rule separate from any style already on the body.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Dim webDoc2 As HtmlElement
        webDoc2 = WebBrowser1.Document.Body
        webDoc2.Style &= ";zoom:100%"
        If primocaricamento = 0 Then
            WebBrowser1.Refresh()
        End If

    End Sub
    Private Sub WebBrowser2_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        Dim webDoc As HtmlElement
        webDoc = WebBrowser2.Document.Body
        webDoc.Style &= ";zoom:100%"
        If primocaricamento = 0 Then
            ' Setting the flag before Refresh limits WebBrowser2 to a single refresh.
            primocaricamento = 1
            WebBrowser2.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Copying the text into TextBox1 raises TextBox1_TextChanged, which recalculates the invoice
    ''' number and redraws the XML view.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        TextBox1.Text = ComboBox6.Text
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' numerofattura runs before VisualizzazioneXML on every text change, including changes
        ' made by ComboBox6.
        numerofattura()
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking RadioButton3, and it reads RadioButton4 rather than the
    ''' sender to choose the code.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton4.Checked = True Then
            TipoTrasmissioneRicerca = "PA12"
        Else
            TipoTrasmissioneRicerca = "PR12"
        End If

        RiempiElencoFatture()
    End Sub

    ''' <summary>
    ''' These fields hold form-level pagination state, and Button7_Click sets each of them before
    ''' showing a preview.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagParziale As Integer

    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer

    Dim RigheAssegnatePerPagina As Integer

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' A value of 2 means every column 3 description is 36 characters or shorter; a value of 1
        ' sends the preview down the wrapped-line branch.
        Dim VerCaum As Integer = 2
        NumPagParziale = 1

        STARTC = 0
        ENDC = 0

        STARTC = 0
        ENDC = 0
        RIGHEfatte = 0
        RigaI = 0
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Item(3, i).Value.ToString.Length > 36 Then
                VerCaum = 1
            End If
        Next
        If VerCaum = 2 Then
            ' Zero rows are handled separately because the formula below would give Int(0.99) = 0
            ' pages.
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Allows 20 rows per page, and the 0.01 keeps exact multiples from adding a page:
                ' 20 rows give Int(1.99) = 1 page, 21 give Int(2.04) = 2, and 40 give Int(2.99) =
                ' 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

            End If

            ' A new dialog is created on each click, and the printer named in Principale.TextBox8
            ' is used only when that box is not empty.
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If

            PrintPreviewDialog1.ShowDialog()

        Else


            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                For y As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Collapses double spaces in the grid cells themselves in a single pass, so
                    ' four spaces become two rather than one.
                    DataGridView1.Rows(y).Cells(3).Value = DataGridView1.Rows(y).Cells(3).Value.ToString.Replace("  ", " ")
                Next
                For y As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Each description counts as (length - 1) \ 35 + 1 printed lines. For example,
                    ' a 50-character description counts as Int(1.43) + 1 = 2 lines.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(y).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next

                ' Equality means each description fits on one 35-character line. This branch runs
                ' only when some description was longer than 36 characters, so equality happens
                ' only when collapsing spaces brought every description down to 35 or fewer.
                ' Otherwise 14 wrapped lines are allowed per page.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If

                ' Applies the same ceiling formula to wrapped lines: 30 lines at 14 per page give
                ' Int(1 + 2.13) = 3 pages.
                NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Toggling the box always redraws the view, whichever way it goes; the text boxes and
    ''' ComboBox8 below redraw only while it is checked.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        VisualizzazioneXML()
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If CheckBox3.Checked = True Then
            VisualizzazioneXML()
        End If

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        If CheckBox3.Checked = True Then
            VisualizzazioneXML()
        End If
    End Sub


    Private Sub ComboBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        ' Discards typed characters, so ComboBox8's text changes through list selection rather
        ' than typing.
        e.Handled = True
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        If CheckBox3.Checked = True Then
            VisualizzazioneXML()
        End If
    End Sub


End Class
