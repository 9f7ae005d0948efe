' Holds the menu and checkbox handlers of the main MDI form for invoices, tax receipts, "R"
' invoices, module activation, network windows and software update. Most handlers call controlli()
' and open a child window only when it returns 0. The text of TextBoxiContabilità picks the plain
' form or its z-prefixed twin, and ReFunControlli is then set back to 0. For the invoice edit,
' delete and view entries, when TextBoxFOL holds "1", the handler runs a chain of steps first:
' ConnessioneInternet, a test of the shared flags InternetCheck, Connessione and StatoInternet,
' ControlloNMaxFatture, the BloccoFatture lock check with BloccaFatture, and then
' AggiornamentoFatture. Exceptions in that online path are shown to the user and appended to
' Error.log in the startup folder.
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.ServiceModel
Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens ModFattura, or zModFattura when TextBoxiContabilità is not "0". Handlers 3, 4 and 15
    ''' share the same online sequence, so a change to the connection or lock steps must be made in
    ''' all three.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Call Audio("Click")
        ' Only the exact text "1" takes the online path. Any other value, including an empty box,
        ' goes to the Else branch, which has no connection test, no lock, no AggiornamentoFatture
        ' and no Try.
        If TextBoxFOL.Text = "1" Then
            Try
                ' Called before the test below, which reads InternetCheck, Connessione and
                ' StatoInternet straight after this call.
                ConnessioneInternet()
                ' VB's And does not short-circuit, so all three conditions are always evaluated.
                ' StatoInternet must have a modem, LAN or proxy flag; any other value,
                ' including 0, counts as no connection.
                If InternetCheck = 1 And Connessione = True And (StatoInternet And &H7) <> 0 Then
                    ' Runs just before BloccoFatture is read, so the lock check uses whatever
                    ' value is in place after this call.
                    ControlloNMaxFatture()
                    ' A BloccoFatture of 0 counts as free, and a value equal to this terminal's
                    ' number counts as already held here; both call BloccaFatture. For example,
                    ' BloccoFatture 3 with TextBoxNegozioFatture "3" goes on, while 5 against "3"
                    ' shows the busy message. Or does not short-circuit, so Int() always parses
                    ' the text; text that is not numeric raises an exception that lands in the
                    ' Catch below.
                    If BloccoFatture = 0 Or BloccoFatture = Int(TextBoxNegozioFatture.Text) Then
                        BloccaFatture()
                    Else
                        MsgBox("Funzione occupata dal terminale N°" & BloccoFatture & ".", MsgBoxStyle.Information)
                        ' Leaves before AggiornamentoFatture runs and before ReFunControlli is
                        ' reset.
                        Exit Sub
                    End If
                    ' Runs only after the lock step has passed and before controlli() decides
                    ' whether the window opens.
                    AggiornamentoFatture()
                    ' A return of 0 means the database checks passed; any other value shows the
                    ' database message and opens nothing.
                    If controlli() = 0 Then
                        ' "0" selects the plain form; any other text, including empty, selects the
                        ' z-prefixed form.
                        If TextBoxiContabilità.Text = "0" Then
                            ' MdiParent is set before Show so that the form opens as a child
                            ' inside this main window.
                            ModFattura.MdiParent = Me
                            ModFattura.Show()
                        Else
                            zModFattura.MdiParent = Me
                            zModFattura.Show()
                        End If
                    Else
                        MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
                    End If
                    ' Reached whether or not the window opened. It is not reached on the
                    ' no-connection branch or after an exception, so ReFunControlli keeps its
                    ' value there.
                    ReFunControlli = 0
                Else
                    ' Shown when any of the three conditions fails, for example InternetCheck 1
                    ' and Connessione True but no modem, LAN or proxy bit in StatoInternet.
                    MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                End If

            Catch ex As Exception
                ' Err is filled from the caught exception, so Err.Number and Err.Description here
                ' describe ex.
                MsgBox("Unexpected error" & Str(Err.Number()) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim filenameE = Application.StartupPath & "\Error.log"
                ' The parts of the time stamp are not zero padded, so 9:07 is written as
                ' "Ora:9:7". AppendAllText creates Error.log when it does not exist.
                File.AppendAllText(filenameE, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl()) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
            End Try
        Else
            ' The offline path opens the same form without any lock or refresh. It has no Try, so
            ' an exception here leaves the handler unhandled by this code.
            If controlli() = 0 Then
                If TextBoxiContabilità.Text = "0" Then
                    ModFattura.MdiParent = Me
                    ModFattura.Show()
                Else
                    zModFattura.MdiParent = Me
                    zModFattura.Show()
                End If
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If
            ReFunControlli = 0
        End If
    End Sub

    ''' <summary>
    ''' Same online sequence as handler 3, opening DelFattura or zDelFattura.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Call Audio("Click")
        If TextBoxFOL.Text = "1" Then
            Try
                ConnessioneInternet()
                If InternetCheck = 1 And Connessione = True And (StatoInternet And &H7) <> 0 Then
                    ControlloNMaxFatture()
                    If BloccoFatture = 0 Or BloccoFatture = Int(TextBoxNegozioFatture.Text) Then
                        BloccaFatture()
                    Else
                        MsgBox("Funzione occupata dal terminale N°" & BloccoFatture & ".", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    AggiornamentoFatture()
                    If controlli() = 0 Then
                        If TextBoxiContabilità.Text = "0" Then
                            DelFattura.MdiParent = Me
                            DelFattura.Show()
                        Else
                            zDelFattura.MdiParent = Me
                            zDelFattura.Show()
                        End If
                    Else
                        MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
                    End If
                    ReFunControlli = 0
                Else
                    MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                End If

            Catch ex As Exception
                MsgBox("Unexpected error" & Str(Err.Number()) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim filenameE = Application.StartupPath & "\Error.log"
                ' Same log format as the other handlers; each line ends with vbNewLine so entries
                ' stay one per line.
                File.AppendAllText(filenameE, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl()) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
            End Try
        Else
            If controlli() = 0 Then
                If TextBoxiContabilità.Text = "0" Then
                    DelFattura.MdiParent = Me
                    DelFattura.Show()
                Else
                    zDelFattura.MdiParent = Me
                    zDelFattura.Show()
                End If
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If
            ReFunControlli = 0
        End If
    End Sub

    ''' <summary>
    ''' Same online sequence as handler 3, opening VisualFattura or zVisualFattura.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Call Audio("Click")
        If TextBoxFOL.Text = "1" Then
            Try
                ConnessioneInternet()
                If InternetCheck = 1 And Connessione = True And (StatoInternet And &H7) <> 0 Then
                    ControlloNMaxFatture()
                    If BloccoFatture = 0 Or BloccoFatture = Int(TextBoxNegozioFatture.Text) Then
                        BloccaFatture()
                    Else
                        MsgBox("Funzione occupata dal terminale N°" & BloccoFatture & ".", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    AggiornamentoFatture()
                    If controlli() = 0 Then
                        If TextBoxiContabilità.Text = "0" Then
                            VisualFattura.MdiParent = Me
                            VisualFattura.Show()
                        Else
                            zVisualFattura.MdiParent = Me
                            zVisualFattura.Show()
                        End If
                    Else
                        MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
                    End If
                    ReFunControlli = 0
                Else
                    MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                End If

            Catch ex As Exception
                MsgBox("Unexpected error" & Str(Err.Number()) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim filenameE = Application.StartupPath & "\Error.log"
                File.AppendAllText(filenameE, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl()) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
            End Try
        Else
            If controlli() = 0 Then
                If TextBoxiContabilità.Text = "0" Then
                    VisualFattura.MdiParent = Me
                    VisualFattura.Show()
                Else
                    zVisualFattura.MdiParent = Me
                    zVisualFattura.Show()
                End If
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If
            ReFunControlli = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens the tax-receipt entry form. It has no connection or lock step, but it does need
    ''' ControlloIntegrità on "Fatture" to return True.
    ''' </summary>
    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        Call Audio("Click")
        If controlli() = 0 Then
            ' On False the handler leaves before ReFunControlli is reset, unlike the
            ' database-failure branch below.
            If ControlloIntegrità("Fatture", TextBoxiContabilità.Text) = False Then
                Exit Sub
            End If
            If TextBoxiContabilità.Text = "0" Then
                InsRicevutaFiscale.MdiParent = Me
                InsRicevutaFiscale.Show()
            Else
                zInsRicevutaFiscale.MdiParent = Me
                zInsRicevutaFiscale.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Receipt edit. It is gated only by controlli(), with the same plain/z form choice and reset.
    ''' </summary>
    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                ModRicevutaFiscale.MdiParent = Me
                ModRicevutaFiscale.Show()
            Else
                zModRicevutaFiscale.MdiParent = Me
                zModRicevutaFiscale.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Receipt delete. It uses the same gate and form choice as the handler above.
    ''' </summary>
    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                DelRicevutaFiscale.MdiParent = Me
                DelRicevutaFiscale.Show()
            Else
                zDelRicevutaFiscale.MdiParent = Me
                zDelRicevutaFiscale.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Receipt view. It uses the same gate and form choice as the handler above.
    ''' </summary>
    Private Sub ToolStripMenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                VisualRicevutaFiscale.MdiParent = Me
                VisualRicevutaFiscale.Show()
            Else
                zVisualRicevutaFiscale.MdiParent = Me
                zVisualRicevutaFiscale.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Insert for the "R" invoices. It is gated only by controlli(), with no online check even when
    ''' TextBoxFOL is "1".
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                InsFatturaR.MdiParent = Me
                InsFatturaR.Show()
            Else
                zInsFatturaR.MdiParent = Me
                zInsFatturaR.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Edit for the "R" invoices, with the same gate as the insert handler.
    ''' </summary>
    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                ModFatturaR.MdiParent = Me
                ModFatturaR.Show()
            Else
                zModFatturaR.MdiParent = Me
                zModFatturaR.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Delete for the "R" invoices, with the same gate as the insert handler.
    ''' </summary>
    Private Sub ToolStripMenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                DelFatturaR.MdiParent = Me
                DelFatturaR.Show()
            Else
                zDelFatturaR.MdiParent = Me
                zDelFatturaR.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' View for the "R" invoices, with the same gate as the insert handler.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                VisualFatturaR.MdiParent = Me
                VisualFatturaR.Show()
            Else
                zVisualFatturaR.MdiParent = Me
                zVisualFatturaR.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Both branches call AttivazioneModulare, so it runs on every change whatever the new
        ' state is.
        If CheckBox1.Checked = True Then
            Call AttivazioneModulare()
        Else
            Call AttivazioneModulare()
        End If
    End Sub

    ''' <summary>
    ''' Opens CodiceModuli only after controlli() returns 0, then resets ReFunControlli like the
    ''' other handlers.
    ''' </summary>
    Private Sub AttivazioneModuliToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttivazioneModuliToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            CodiceModuli.MdiParent = Me
            CodiceModuli.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub


    Private Sub CheckBox1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
        ' This event usually fires together with CheckedChanged for the same click, so a single
        ' toggle can run AttivazioneModulare twice.
        If CheckBox1.Checked = True Then
            Call AttivazioneModulare()
        Else
            Call AttivazioneModulare()
        End If
    End Sub

    Private Sub SelReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelReteToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            ' Close disposes the default instance if it is open. The next access then yields a new
            ' instance, so the window always reopens in a fresh state.
            SelROL.Close()
            SelROL.MdiParent = Me
            SelROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub CercaNellaReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CercaNellaReteToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            ' The same close-then-show step as SelROL, so CercaROL starts fresh on each open.
            CercaROL.Close()
            CercaROL.MdiParent = Me
            CercaROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub SincronizzaReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SincronizzaReteToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            ' The same close-then-show step, so SincronizzaROL starts fresh on each open.
            SincronizzaROL.Close()
            SincronizzaROL.MdiParent = Me
            SincronizzaROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' DoWork runs on a background thread, so any control used inside download2 has to be
        ' reached through the UI thread.
        download2()
    End Sub

    Private Sub AggiornamentoSoftwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AggiornamentoSoftwareToolStripMenuItem.Click
        Call Audio("Click")
        ' Only a value of exactly 0 blocks the update. ConnessioneInternet is not called first, so
        ' the flag keeps whatever value it last had.
        If InternetCheck = 0 Then
            MsgBox("Impossibile Aggiornare il Software!" & vbNewLine & "Nessun Collegamento ad Internet.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        AggiornamentoSoftware()
    End Sub


    ''' <summary>
    ''' Aggiornamento richiesto dal menu: dopo la conferma avvia LorviTia (AutoAGG), che scarica la
    ''' nuova versione; il programma si chiude.
    ''' </summary>
    Private Sub AggiornamentoSoftware()
        ' AutoAGG runs only when the user answers Yes; No returns without doing anything.
        If MsgBox("Il software verrà chiuso per essere aggiornato." & vbCrLf & "Procedere con l'aggiornamento?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            AutoAGG()
        End If
    End Sub
End Class
