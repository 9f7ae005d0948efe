' Menu and control handlers of the main MDI window, each opening a child form inside it after a
' database check. Almost every handler plays the "Click" sound, requires controlli() to return 0,
' and then clears ReFunControlli. Handlers with a plain and a z-prefixed form pick between them
' from TextBoxiContabilità. The three invoice handlers add a shared path when TextBoxFOL is "1":
' they refresh the connection state, take the invoice lock held in BloccoFatture and call
' AggiornamentoFatture. Only those three log unexpected errors, appending them to Error.log next
' to the executable.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Microsoft.Office.Interop


Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the invoice-modify form. With TextBoxFOL at "1" it runs, in order, the connection
    ''' check, lock, AggiornamentoFatture and database check. Any other value skips straight to the
    ''' database check. The delete and view handlers below repeat this sequence exactly and differ
    ''' only in the form they show.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Audio("Click")
        If TextBoxFOL.Text = "1" Then
            Try
                ConnessioneInternet()
                ' A modem, LAN or proxy flag in StatoInternet counts as connected, and ConnessioneInternet just
                ' above must run first because it refreshes InternetCheck, Connessione and
                ' StatoInternet.
                If InternetCheck = 1 And Connessione = True And (StatoInternet And &H7) <> 0 Then
                    ' ControlloNMaxFatture is called right before the test below reads
                    ' BloccoFatture, whose value the busy message shows as a terminal number.
                    ControlloNMaxFatture()
                    ' The lock is taken when BloccoFatture is 0 or equals this terminal's own
                    ' number. For example, BloccoFatture 3 with TextBoxNegozioFatture "3"
                    ' proceeds, while 5 against "3" reports terminal 5. Non-numeric text in
                    ' TextBoxNegozioFatture makes Int throw, which lands in the Catch below.
                    If BloccoFatture = 0 Or BloccoFatture = Int(TextBoxNegozioFatture.Text) Then
                        BloccaFatture()
                    Else
                        MsgBox("Funzione occupata dal terminale N°" & BloccoFatture & ".", MsgBoxStyle.Information)
                        ' Leaving here opens no form and does not reach AggiornamentoFatture. It
                        ' also skips the ReFunControlli reset at the end of this branch.
                        Exit Sub
                    End If
                    ' Runs only after BloccaFatture, so invoice data is refreshed while this
                    ' terminal holds the lock.
                    AggiornamentoFatture()
                    ' A non-zero result from controlli() means a database problem, and no form is
                    ' opened.
                    If controlli() = 0 Then
                        ' Only the exact text "0" selects the plain form. Any other text, empty
                        ' included, opens the z-prefixed variant.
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
                    ' Cleared after every controlli() result, success or failure, on this path.
                    ReFunControlli = 0
                Else
                    ' Reached when any of the three conditions fails. An InternetCheck other than
                    ' 1 blocks the handler even if the other two conditions hold.
                    MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                End If
            Catch ex As Exception
                ' Err.Number and Err.Description are filled from the caught exception. The user
                ' sees the number, while the log below also keeps the description.
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim AppPathF As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
                ' Appends one line per error, creating the file if it does not exist. Date and
                ' time parts are not zero-padded, so hour 9 and minute 7 are written as "Ora:9:7".
                File.AppendAllText(AppPathF, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            End Try
        Else
            ' Local path: no connection check, no lock and no AggiornamentoFatture. This path is
            ' also outside the Try, so exceptions here are not logged.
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
    ''' Opens the invoice-delete form, through the same sequence and lock as the modify handler
    ''' above.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Audio("Click")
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
                ' Same message and log format as the modify handler, with the form name taken from
                ' Me.Name.
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim AppPathF As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
                File.AppendAllText(AppPathF, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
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
    ''' Opens the invoice-view form. Viewing still takes the invoice lock on the shared path, just
    ''' as modify and delete do.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Audio("Click")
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
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim AppPathF As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
                File.AppendAllText(AppPathF, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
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
    ''' Opens the receipt-insert form, after ControlloIntegrità is passed "Fatture" and the
    ''' accounting-mode text. This is the only handler here with that check.
    ''' </summary>
    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiContabilità.Text) = False Then
                ' A False integrity result exits without a message from this handler. It also
                ' skips the ReFunControlli reset below.
                Exit Sub
            Else
                If TextBoxiContabilità.Text = "0" Then
                    InsRicevutaFiscale.MdiParent = Me
                    InsRicevutaFiscale.Show()
                Else
                    zInsRicevutaFiscale.MdiParent = Me
                    zInsRicevutaFiscale.Show()
                End If
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Opens the receipt-modify form. The receipt modify, delete and view handlers use only the
    ''' database check and accounting-mode choice, with no lock or integrity check.
    ''' </summary>
    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click
        Audio("Click")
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
    ''' Opens the receipt-delete form, choosing between the plain and z-prefixed versions.
    ''' </summary>
    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        Audio("Click")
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
    ''' Opens the receipt-view form, choosing between the plain and z-prefixed versions.
    ''' </summary>
    Private Sub ToolStripMenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        Audio("Click")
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
    ''' Opens the insert form for the R-suffixed invoices. The R-suffixed handlers follow the simple
    ''' pattern, never consulting TextBoxFOL or BloccoFatture.
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        Audio("Click")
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
    ''' Opens the modify form for the R-suffixed invoices, plain or z-prefixed.
    ''' </summary>
    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        Audio("Click")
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
    ''' Opens the delete form for the R-suffixed invoices, plain or z-prefixed.
    ''' </summary>
    Private Sub ToolStripMenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
        Audio("Click")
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
    ''' Opens the view form for the R-suffixed invoices, plain or z-prefixed.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Audio("Click")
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

    ''' <summary>
    ''' Both branches call AttivazioneModulare, so it runs on every change whatever the new state. A
    ''' user toggle raises both CheckedChanged and CheckStateChanged, reaching it through this
    ''' handler and the one below.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            AttivazioneModulare()
        Else
            AttivazioneModulare()
        End If
    End Sub

    ''' <summary>
    ''' Opens CodiceModuli after the database check. It has a single form, with no accounting-mode
    ''' variant.
    ''' </summary>
    Private Sub AttivazioneModuliToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttivazioneModuliToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            CodiceModuli.MdiParent = Me
            CodiceModuli.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Same body as the CheckedChanged handler, so AttivazioneModulare also runs when CheckState
    ''' changes, including to Indeterminate.
    ''' </summary>
    Private Sub CheckBox1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
        If CheckBox1.Checked Then
            AttivazioneModulare()
        Else
            AttivazioneModulare()
        End If
    End Sub

    ''' <summary>
    ''' The SelROL, CercaROL and SincronizzaROL handlers close the form before showing it. A window
    ''' already open is therefore closed first, and Show then works on the default instance VB
    ''' provides afterwards.
    ''' </summary>
    Private Sub SelReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelReteToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            SelROL.Close()

            ' MdiParent is assigned after Close and before Show, so the form shown is hosted
            ' inside this window.
            SelROL.MdiParent = Me
            SelROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Same close-then-show pattern for CercaROL.
    ''' </summary>
    Private Sub CercaNellaReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CercaNellaReteToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            CercaROL.Close()

            CercaROL.MdiParent = Me
            CercaROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Same close-then-show pattern for SincronizzaROL.
    ''' </summary>
    Private Sub SincronizzaReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SincronizzaReteToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            SincronizzaROL.Close()

            SincronizzaROL.MdiParent = Me
            SincronizzaROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' DoWork runs download2 on a worker thread. Code reached from download2 cannot touch form
    ''' controls directly without marshalling back to the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        download2()
    End Sub

    ''' <summary>
    ''' Reads InternetCheck as last stored without calling ConnessioneInternet first. Only the value
    ''' 0 blocks the update; any other value goes on to AggiornamentoSoftware.
    ''' </summary>
    Private Sub AggiornamentoSoftwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AggiornamentoSoftwareToolStripMenuItem.Click
        Audio("Click")
        If InternetCheck = 0 Then
            MsgBox("Impossibile Aggiornare il Software!" & vbNewLine & "Nessun Collegamento ad Internet.", MsgBoxStyle.Critical)
            Exit Sub
        Else
            AggiornamentoSoftware()
        End If
    End Sub

End Class
