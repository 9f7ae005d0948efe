' Marks the invoice selected in DataGridView23 as signed, transmitted or archived by running
' UPDATE statements on the FattureElettroniche table through the shared objConnection, then
' reloading the grid with riempiGRIGLIAfatture. Each database helper takes the row ID from column
' 0 of the current row, opens the connection if it is closed and closes it if it is still open at
' the end. For the file check, Button76 fills the check tab from the selected row, Button77 picks
' the copy to compare, and Button78 runs three comparisons and stamps DataUltimoControllo only
' when all three pass. Other handlers require Principale.TextBox7 to be "SI" for some features,
' preview grid text for printing, and keep some input fields mutually exclusive.
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Line count of the grid text chosen for printing, set by Button71 and Button70 just before
    ''' the preview opens.
    ''' </summary>
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' Page count derived from NumeroRighe at 43 lines per page; see Button71.
    ''' </summary>
    Dim NumPagine As Integer

    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabControl6 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Val "SI" asks for a signed file, copies it into the archive folder and records its name; any
    ''' other value clears FileFirmato. In both cases Firmata is then set to Val, except when the
    ''' user cancels or the file is missing, which returns before any update.
    ''' </summary>
    Private Sub ImpostaFirma(Val As String)
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oDataAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim strSql As Object
        Dim Serial As Integer

        ' Column 0 of the current row holds the ID used in every WHERE clause below.
        Serial = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value

        ' The Then branch is empty: the connection is opened only when closed, so a connection a
        ' caller already opened is reused.
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If

        If Val = "SI" Then
            OpenFileDialog1.Title = "Selezionare il file firmato."
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If IO.File.Exists(OpenFileDialog1.FileName) Then
                    ' The copy overwrites a file of the same name already in the archive folder,
                    ' so re-signing replaces the previous copy.
                    IO.File.Copy(OpenFileDialog1.FileName, Principale.PercorsoDati & "\ArchivioFtPA\File\" & OpenFileDialog1.SafeFileName, True)
                    DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value = OpenFileDialog1.SafeFileName
                    ' Single quotes in the file name are doubled so the SQL string literal stays
                    ' closed, e.g. O'Neil.p7m becomes O''Neil.p7m.
                    strSql = "UPDATE FattureElettroniche SET FileFirmato='" & DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value.ToString.Replace("'", "''") & "' WHERE ID=" & Serial
                    Dim oCmd2 = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
                    ' The query's result is not used; only the update it performs matters.
                    Dim oDataAdapter2 As System.Data.OleDb.OleDbDataAdapter = oCmd2.ExecuteScalar 'Eseguiamo la query
                Else
                    MsgBox("File Inesistente! Operazione Annullata!", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Else
                MsgBox("Operazione Annullata!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            ' Clearing the stored file name keeps FileFirmato in step with a NO flag; the file
            ' already copied into the archive folder is not deleted.
            strSql = "UPDATE FattureElettroniche SET FileFirmato='' WHERE ID=" & Serial
            Dim oCmd3 = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
            Dim oDataAdapter3 As System.Data.OleDb.OleDbDataAdapter = oCmd3.ExecuteScalar 'Eseguiamo la query
        End If

        ' Val is concatenated as is, so callers pass only literal flags such as "SI" or "NO".
        strSql = "UPDATE FattureElettroniche SET Firmata='" & Val & "' WHERE ID=" & Serial

        oCmd = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
        oDataAdapter = oCmd.ExecuteScalar

        ' State 1 is ConnectionState.Open; closing here means the next helper opens the connection
        ' again.
        If objConnection.State = 1 Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' The user confirms first; the grid reload after the update shows the new flag.
    ''' </summary>
    Private Sub Button63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button63.Click
        'IMPOSTA NON FIRMATA
        If MsgBox("Impostare la fattura Selezionata come NON FIRMATA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call ImpostaFirma("NO")
            Call riempiGRIGLIAfatture()
        End If
    End Sub

    Private Sub Button64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button64.Click
        If MsgBox("Impostare la fattura Selezionata come TRASMESSA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call ImpostaTrasmessa("SI")
            Call riempiGRIGLIAfatture()
        End If
    End Sub

    Private Sub Button65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button65.Click
        If MsgBox("Impostare la fattura Selezionata come NON TRASMESSA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            'INIZIA AD IMPOSTARE COME NON TRASMESSA
            Call ImpostaTrasmessa("NO")
            Call riempiGRIGLIAfatture()
        End If
    End Sub

    ''' <summary>
    ''' Same open, update, close pattern as ImpostaFirma, writing Val into the Spedita column of the
    ''' selected row only.
    ''' </summary>
    Private Sub ImpostaTrasmessa(Val As String)
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oDataAdapter As System.Data.OleDb.OleDbDataAdapter


        Dim strSql As Object
        Dim Serial As Integer

        Serial = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value

        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If

        strSql = "UPDATE FattureElettroniche SET Spedita='" & Val & "' WHERE ID=" & Serial

        oCmd = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
        oDataAdapter = oCmd.ExecuteScalar

        If objConnection.State = 1 Then
            objConnection.Close()
        End If

    End Sub

    Private Sub Button66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button66.Click
        If MsgBox("Impostare la fattura Selezionata come ARCHIVIATA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call ImpostaArchiviata("SI")
            Call riempiGRIGLIAfatture()
        End If
    End Sub

    Private Sub Button67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button67.Click
        If MsgBox("Impostare la fattura Selezionata come NON ARCHIVIATA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call ImpostaArchiviata("NO")
            Call riempiGRIGLIAfatture()
        End If
    End Sub

    ''' <summary>
    ''' Sets Archiviata to Val first, then handles the archive reference: NO clears RifArchivio and
    ''' resets DataUltimoControllo; SI asks whether archiving is domestic, where a CD-ROM name can
    ''' be entered, or external, which writes 'Esterna'.
    ''' </summary>
    Private Sub ImpostaArchiviata(Val As String)
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oDataAdapter As System.Data.OleDb.OleDbDataAdapter

        Dim strSql As Object
        Dim Serial As Integer

        Serial = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value

        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If

        strSql = "UPDATE FattureElettroniche SET Archiviata='" & Val & "' WHERE ID=" & Serial

        oCmd = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
        oDataAdapter = oCmd.ExecuteScalar

        If Val = "NO" Then
            strSql = "UPDATE FattureElettroniche SET RifArchivio='' WHERE ID=" & Serial
            Dim oCmd2 = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
            Dim oDataAdapter2 As System.Data.OleDb.OleDbDataAdapter = oCmd2.ExecuteScalar
            ' '100000000' has the nine-character shape of the stamp Button78 writes ("1" followed
            ' by year, month and day), with every date digit zero.
            strSql = "UPDATE FattureElettroniche SET DataUltimoControllo='100000000' WHERE ID=" & Serial
            Dim oCmd3 = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
            Dim oDataAdapter3 As System.Data.OleDb.OleDbDataAdapter = oCmd3.ExecuteScalar

        Else
            ' Yes leads to the domestic branch; No tags the archive as external below.
            If MsgBox("Procedere con l'archivioazione Domestica?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The domestic branch requires Principale.TextBox7 to be "SI", like the other
                ' gated features here; the Archiviata update above has already run.
                If Not Principale.TextBox7.Text = "SI" Then
                    MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
                    Exit Sub
                End If
                If MsgBox("Masterizzare adesso l'archivio CD-ROM?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call MasterizzaFtPA()
                Else
                    If MsgBox("Inserire il nome dell'archivio CD-ROM?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' Assigning TextBox353 fires TextBox353_TextChanged, which saves the name
                        ' into RifArchivio and closes objConnection, so the close check at the end
                        ' then finds it closed.
                        TextBox353.Text = InputBox("Inserire il nome dell'archivio.")
                    End If
                End If
            Else
                strSql = "UPDATE FattureElettroniche SET RifArchivio='Esterna' WHERE ID=" & Serial
                Dim oCmd2 = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
                Dim oDataAdapter2 As System.Data.OleDb.OleDbDataAdapter = oCmd2.ExecuteScalar
                ' Same reset as the NO branch, after the reference is tagged as external.
                strSql = "UPDATE FattureElettroniche SET DataUltimoControllo='100000000' WHERE ID=" & Serial
                Dim oCmd3 = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
                Dim oDataAdapter3 As System.Data.OleDb.OleDbDataAdapter = oCmd3.ExecuteScalar
            End If
        End If

        If objConnection.State = 1 Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Shows the archiving form as an MDI child of the main form without waiting for it to close.
    ''' </summary>
    Private Sub MasterizzaFtPA()
        ArchiviazioneDomesticaFtPA.MdiParent = Principale
        ArchiviazioneDomesticaFtPA.Show()
    End Sub

    Private Sub Panel112_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel112.Paint

    End Sub

    ''' <summary>
    ''' Delegates to SaveImpostazioniPEC.
    ''' </summary>
    Private Sub Button73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button73.Click
        Call SaveImpostazioniPEC()
    End Sub

    Private Sub Panel32_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel32.Paint

    End Sub

    ''' <summary>
    ''' Previews column 12 of the selected row through PrintDocument1; Button70 does the same for
    ''' column 13 through PrintDocument2.
    ''' </summary>
    Private Sub Button71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button71.Click
        If Not Principale.TextBox7.Text = "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If

        If DataGridView23.CurrentRow Is Nothing Then Exit Sub
        Dim qwer As String = DataGridView23.Item(12, DataGridView23.CurrentRow.Index).Value.ToString
        ' Splitting on carriage returns gives one element per line; a text with no CR counts as
        ' one line.
        Dim linee1() As String = qwer.Split(Chr(13))
        NumeroRighe = linee1.GetLength(0)
        If NumeroRighe = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = linee1.GetLength(0)
            ' Pages of 43 lines: subtracting 0.01 stops an exact multiple from adding a page, e.g.
            ' 43 lines gives Int(1.99)=1, 44 gives Int(2.013)=2, 86 gives Int(2.99)=2.
            NumPagine = Int(1 + (NumeroRighe / 43) - 0.01)
        End If

        ' A fresh dialog is created for each preview and the old one disposed, so settings from an
        ' earlier preview do not carry over.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Not Principale.TextBox8.Text = "" Then
            ' A printer name in Principale.TextBox8 overrides the printer; when it is empty, the
            ' document's current setting is kept.
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub Button70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button70.Click
        If Not Principale.TextBox7.Text = "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If

        If DataGridView23.CurrentRow Is Nothing Then Exit Sub
        ' Column 13 instead of 12; the page count logic is identical to Button71.
        Dim qwer As String = DataGridView23.Item(13, DataGridView23.CurrentRow.Index).Value.ToString
        Dim linee1() As String = qwer.Split(Chr(13))
        NumeroRighe = linee1.GetLength(0)
        If NumeroRighe = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = linee1.GetLength(0)
            NumPagine = Int(1 + (NumeroRighe / 43) - 0.01)
        End If

        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        If Not Principale.TextBox8.Text = "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub ToolStripContainer1_LeftToolStripPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Panel33 can be used only while CheckBox21 is ticked.
    ''' </summary>
    Private Sub CheckBox21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox21.CheckedChanged
        If CheckBox21.Checked = True Then
            Panel33.Enabled = True
        Else
            Panel33.Enabled = False
        End If
    End Sub

    Private Sub Button74_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button74.Click
        ' Help message only; no state changes.
        MsgBox("Per rimuovere i dati già inseriti:" & Chr(13) & Chr(10) & "1° Selezionare la riga corrispondente" & Chr(13) & Chr(10) & "2° premere con il tasto detro del mouse sulla riga selezionata.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Text in TextBox55 clears and disables TextBox56 and ComboBox7; clearing TextBox56 re-enters
    ''' its handler with empty text, which does nothing. Neither handler enables the fields again.
    ''' </summary>
    Private Sub TextBox55_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox55.TextChanged
        If Not TextBox55.Text = "" Then
            TextBox56.Text = ""
            TextBox56.Enabled = False
            ComboBox7.Text = ""
            ComboBox7.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TextBox55_TextChanged for TextBox56, disabling TextBox55 but leaving ComboBox7
    ''' untouched.
    ''' </summary>
    Private Sub TextBox56_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox56.TextChanged
        If Not TextBox56.Text = "" Then
            TextBox55.Text = ""
            TextBox55.Enabled = False
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Button75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button75.Click
        If Not Principale.TextBox7.Text = "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Opens a web page in the default browser after the same Principale.TextBox7 check.
        System.Diagnostics.Process.Start("https://sdi.fatturapa.gov.it/SdI2FatturaPAWeb/AccediAlServizioAction.do?pagina=controlla_fattura")
    End Sub


    Private Sub CheckBox50_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox50.CheckedChanged

    End Sub

    ''' <summary>
    ''' Every edit of TextBox74 re-runs numerofattura.
    ''' </summary>
    Private Sub TextBox74_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox74.TextChanged
        numerofattura()
    End Sub

    ''' <summary>
    ''' Saves a non-empty archive name into RifArchivio of the selected row, mirrors it into grid
    ''' column 16 and empties the box; emptying the box fires this handler again, and the empty-text
    ''' test makes that call do nothing.
    ''' </summary>
    Private Sub TextBox353_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox353.TextChanged
        ' This is read before the empty-text test, so a current row must exist even when the box
        ' is being cleared.
        Dim IDinternoFattura As Integer = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value

        If Not TextBox353.Text = "" Then
            If Not objConnection.State = ConnectionState.Closed Then
            Else
                objConnection.Open()
            End If

            Dim strSql As Object = "UPDATE FattureElettroniche SET RifArchivio='" & TextBox353.Text.Replace("'", "''") & "' WHERE ID=" & IDinternoFattura

            Dim oCmd2 = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
            Dim oDataAdapter2 As System.Data.OleDb.OleDbDataAdapter = oCmd2.ExecuteScalar

            If objConnection.State = 1 Then
                objConnection.Close()
            End If

            DataGridView23.Item(16, DataGridView23.CurrentRow.Index).Value = TextBox353.Text

            TextBox353.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Copies the selected row's ID, the full path of its signed file (empty when column 15 is
    ''' empty) and its archive reference into the check tab, then switches to that tab.
    ''' </summary>
    Private Sub Button76_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button76.Click
        TextBox354.Text = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value
        ' Concatenating with "" turns a DBNull or Nothing cell into an empty string before the
        ' comparison.
        TextBox355.Text = If(DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value & "" = "", "", Principale.PercorsoDati & "\ArchivioFtPA\File\" & DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value)
        TextBox356.Text = DataGridView23.Item(16, DataGridView23.CurrentRow.Index).Value
        TabControl6.SelectedTab = TabPage30
    End Sub

    ''' <summary>
    ''' Checks the archived signed file against a copy chosen with Button77: the three comparisons
    ''' run only when both file names match, and DataUltimoControllo is stamped only when all three
    ''' pass.
    ''' </summary>
    Private Sub Button78_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button78.Click
        'Controlla se il file esistente
        If TextBox355.Text = "" Then
            MsgBox("Impossibile procedere!!! Nessun file firmato!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If TextBox356.Text = "" Then
            MsgBox("Impossibile procedere!!! Selezionare il file dall'archivio CD-ROM.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If IO.File.Exists(TextBox355.Text) = False Then
            MsgBox("Attenzione il file firmato è stato rimosso o spostato, controllare e riprovare.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        'Pre setup:
        Dim controlli As Integer = 0
        ' Reset so the ticks show only the result of this run.
        CheckBox57.Checked = False
        CheckBox55.Checked = False
        CheckBox56.Checked = False

        'Controllo Iniziale: Verificare nome file originale!
        If IO.Path.GetFileName(TextBox355.Text) = IO.Path.GetFileName(TextBox357.Text) Then

            'Uguaglianza metodo 1: 
            If LegibFILE(TextBox355.Text, TextBox357.Text) = True Then
                CheckBox57.Checked = True
                controlli = controlli + 1
            End If

            'Uguaglianza metodo 2:
            If ConfrontoCaratteri(TextBox355.Text, TextBox357.Text) = True Then
                CheckBox55.Checked = True
                controlli = controlli + 1
            End If

            'Uguaglianza metodo 3:
            If FileCompare(TextBox355.Text, TextBox357.Text) = True Then
                CheckBox56.Checked = True
                controlli = controlli + 1
            End If
        End If

        'controllo: 
        If controlli = 3 Then

            'operazione di aggiornamento dati su database
            Dim Serial As Integer = TextBox354.Text

            If Not objConnection.State = ConnectionState.Closed Then
            Else
                objConnection.Open()
            End If

            Dim g As String
            Dim v As String
            ' g and v add a leading zero to a one-digit month and day, so eight date digits always
            ' follow the "1": year Y, month 3, day 7 gives "1" & Y & "0307".
            If Date.Today.Month < 10 Then
                g = "0"
            Else : g = ""
            End If
            If Date.Today.Day < 10 Then
                v = "0"
            Else : v = ""
            End If

            ' The leading "1" gives the stamp the same nine-character shape as the reset value
            ' '100000000'.
            Dim strSql As Object = "UPDATE FattureElettroniche SET DataUltimoControllo='1" & Date.Today.Year & g & Date.Today.Month & v & Date.Today.Day & "' WHERE ID=" & Serial


            Dim oCmd2 = New System.Data.OleDb.OleDbCommand(strSql, objConnection)
            Dim oDataAdapter2 As System.Data.OleDb.OleDbDataAdapter = oCmd2.ExecuteScalar 'Eseguiamo la query

            ' The grid is reloaded while the connection is still open; closing follows.
            MsgBox("Comtrollo effettuato con successo!", MsgBoxStyle.Information)
            Call riempiGRIGLIAfatture()

            If objConnection.State = 1 Then
                objConnection.Close()
            End If
        Else
            MsgBox("Controllo fallito!" & Chr(13) & Chr(10) & "Assicurarsi di aver selezionato i file corretti." & Chr(13) & Chr(10) & "Se necessario copiare il file dall'archivio CD-ROM.", MsgBoxStyle.Exclamation)
        End If

    End Sub


    ''' <summary>
    ''' Readers used only by LegibFILE, which reopens them on each call.
    ''' </summary>
    Dim oRead1 As System.IO.StreamReader
    Dim oRead2 As System.IO.StreamReader
    ''' <summary>
    ''' Opens both files as text readers, closes them, then reads each in full; it returns False
    ''' only if a step inside a Try block throws, while errors opening or reading the files occur
    ''' outside those blocks and reach the caller.
    ''' </summary>
    Public Function LegibFILE(ByVal file1 As String, ByVal file2 As String) As Boolean
        oRead1 = IO.File.OpenText(file1)
        oRead2 = IO.File.OpenText(file2)

        Try
            Dim Linea1 As String = oRead1.ToString
            Dim Linea2 As String = oRead2.ToString
        Catch ex As Exception
            oRead1.Close()
            oRead2.Close()
            Return False
        End Try

        oRead1.Close()
        oRead2.Close()

        Dim testo1 As String
        Dim testo2 As String
        testo1 = System.IO.File.ReadAllText(file1)
        testo2 = System.IO.File.ReadAllText(file2)

        Try
            Dim Linea1 As String = testo1.ToString
            Dim Linea2 As String = testo2.ToString
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Reads both files as text and compares their lengths, then each character in order, returning
    ''' False at the first difference; two empty files compare equal.
    ''' </summary>
    Public Function ConfrontoCaratteri(ByVal file1 As String, ByVal file2 As String) As Boolean

        Dim testo1 As String
        Dim testo2 As String
        testo1 = System.IO.File.ReadAllText(file1)
        testo2 = System.IO.File.ReadAllText(file2)
        If testo1.Length <> testo2.Length Then
            Return False
        End If
        For Ax As Integer = 0 To testo1.ToString.Length - 1
            If testo1.ToString.Substring(Ax, 1) = testo2.ToString.Substring(Ax, 1) Then 'primo carattere != primo carattere
            Else
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Same check on raw bytes, so it also catches differences that text decoding hides, such as a
    ''' byte order mark.
    ''' </summary>
    Private Function FileCompare(ByVal file1 As String, ByVal file2 As String) As Boolean

        ' Typed as Object, so Length and indexing are resolved at run time on the returned byte
        ' arrays.
        Dim fileBytes As Object = System.IO.File.ReadAllBytes(file1)
        Dim file2Bytes As Object = System.IO.File.ReadAllBytes(file2)

        If fileBytes.Length <> file2Bytes.Length Then
            Return False
        End If

        For Ax As Integer = 0 To fileBytes.Length - 1
            If fileBytes(Ax) = file2Bytes(Ax) Then
            Else
                Return False
            End If

        Next

        Return True
    End Function

    ''' <summary>
    ''' The path is stored in TextBox357 only when it names an existing file; Button78 compares
    ''' against it and Button79 copies it.
    ''' </summary>
    Private Sub Button77_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button77.Click
        OpenFileDialog2.Filter = "File Tutti (*.*)|*.*"
        OpenFileDialog2.InitialDirectory = Application.StartupPath
        OpenFileDialog2.Multiselect = False
        OpenFileDialog2.ShowDialog()
        If IO.File.Exists(OpenFileDialog2.FileName) Then
            TextBox357.Text = OpenFileDialog2.FileName
        Else
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen comparison file into a folder the user picks, keeping its name.
    ''' </summary>
    Private Sub Button79_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button79.Click
        If TextBox357.Text = "" Then
            MsgBox("Nessun File Selezionato!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If IO.File.Exists(TextBox357.Text) = False Then
            MsgBox("Impossibile trovare il file selezionato!", MsgBoxStyle.Exclamation)
            Exit Sub

        End If

        Try
            ' The substring starts at the last backslash and keeps it, e.g. C:\cd\a.xml gives
            ' \a.xml, so it can be appended straight to the selected folder path.
            Dim nomefile As String = TextBox357.Text.Substring(TextBox357.Text.LastIndexOf("\"), TextBox357.TextLength - TextBox357.Text.LastIndexOf("\"))

            If FolderBrowserDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            If FolderBrowserDialog1.SelectedPath = "" Then
            Else
                ' File.Copy without overwrite throws when the target already exists; the Catch
                ' reports that as a failed copy.
                System.IO.File.Copy(TextBox357.Text, FolderBrowserDialog1.SelectedPath & nomefile)
                MsgBox("Copia completata.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Copia fallita.", MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Same Principale.TextBox7 check as Button75, then opens another web page.
    ''' </summary>
    Private Sub Button80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button80.Click
        If Not Principale.TextBox7.Text = "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If

        System.Diagnostics.Process.Start("http://sdi.fatturapa.gov.it/SdI2FatturaPAWeb/AccediAlServizioAction.do?pagina=visualizza_file_sdi")
    End Sub

End Class
