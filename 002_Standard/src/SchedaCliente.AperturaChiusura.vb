' Sets up and tears down the SchedaCliente form. On load it picks the ID from the code that
' Principale.TextSchedaCli holds, fills two grids with zero values, then runs the loaders and
' checks, clearing NuovaLACAperta and setting FineApertura only at the end. On closing it asks
' about each unsaved item and cancels the close on the first No. Otherwise it may reopen the
' register, closes the print and import forms and flips CheckBox3 on a visible Scadenzario.
Option Explicit On

Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    Private Sub SchedaCliente_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Each flag equal to 1 prompts in turn; answering No sets e.Cancel and exits, so the later
        ' prompts, the sound and the cleanup below never run.
        If NuovaVisitaAperta = 1 Then
            If MsgBox("Attenzione! La visita non è stata salvata! Chiudere ugualmente?", MsgBoxStyle.YesNo) = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If


        If NuovaMontaturaAperta = 1 Then
            If MsgBox("Attenzione! La Montatura non è stata salvata! Chiudere ugualmente?", MsgBoxStyle.YesNo) = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If NuovaLENTESXAperta = 1 Then
            If MsgBox("Attenzione! La Lente SX non è stata salvata! Chiudere ugualmente?", MsgBoxStyle.YesNo) = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If NuovaLENTEDXAperta = 1 Then
            If MsgBox("Attenzione! La Lente DX non è stata salvata! Chiudere ugualmente?", MsgBoxStyle.YesNo) = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If NuovaLACAperta = 1 Then
            If MsgBox("Attenzione! Le LAC non sono state salvate! Chiudere ugualmente?", MsgBoxStyle.YesNo) = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If NuovaLiquidoAperta = 1 Then
            If MsgBox("Attenzione! Le modifiche al Liquido LAC non sono state salvate! Chiudere ugualmente?", MsgBoxStyle.YesNo) = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        Principale.Audio("Close")
        ' With chiusura at 0 the register comes back as an MDI child of Principale; Remota picks
        ' zAnagraficaClienti over AnagraficaClienti, the same choice Load makes.
        If chiusura = 0 Then
            Dim Registro As Form = If(Remota, CType(zAnagraficaClienti, Form), AnagraficaClienti)
            Registro.MdiParent = Principale
            Registro.Show()
        End If
        ' From here errors are skipped, so a failing Close on one form does not stop the closes
        ' after it.
        On Error Resume Next
        Import2WIN.Close()
        Stampavisite.Close()
        StampaConformita.Close()
        StampaSchedaCliente.Close()
        Stampabusta.Close()

        ' The checkbox is inverted rather than set, so its checked state changes whichever way it
        ' was.
        If Scadenzario.Visible = True Then
            If Scadenzario.CheckBox3.Checked = True Then
                Scadenzario.CheckBox3.Checked = False
            Else
                Scadenzario.CheckBox3.Checked = True
            End If
        End If


    End Sub

    Private Sub SchedaCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Principale.Audio("Open")
        Aperta = Me

        ' Code 1 reads the selected ID from the register and then closes it; 2, 4 and 5 read
        ' TextBox10 of the matching Scadenzario form; 3 takes MassimoIDcliente(); 6 reads
        ' DataGridView4 of the phone book form. Any other code leaves ID as it was.
        Select Case Principale.TextSchedaCli.Text
            Case "1"
                Dim Registro As Form = If(Remota, CType(zAnagraficaClienti, Form), AnagraficaClienti)
                ID = IDScelto(Registro)
                Registro.Close()
            Case "2"
                ID = Scadenzario.TextBox10.Text
            Case "3"
                ID = MassimoIDcliente()
            Case "4"
                ID = ScadenzarioM.TextBox10.Text
            Case "5"
                ID = ScadenzarioG.TextBox10.Text
            Case "6"
                ID = IDScelto(If(Remota, CType(zRubricaTelefonica, Form), RubricaTelefonica), "DataGridView4")

        End Select
        Dim r, c As Integer
        ' Three rows are added to each grid, and their first five columns are each set to "0,00",
        ' so 15 cells per grid start at zero.
        DataGridView1.Rows.Add(3)
        DataGridView2.Rows.Add(3)

        For r = 0 To 2
            For c = 0 To 4
                DataGridView1.Item(c, r).Value = "0,00"
            Next
        Next

        For r = 0 To 2
            For c = 0 To 4
                DataGridView2.Item(c, r).Value = "0,00"
            Next
        Next

        PictureBox6.Cursor = Cursors.Cross
        PictureBox7.Cursor = Cursors.Cross


        DataGridView1.ClearSelection()
        DataGridView2.ClearSelection()

        ModuloFidelity()

        Scheda21Punti()


        riempicampianagrafica()


        NumeroProveLAC()


        riempilentine()


        riepiliquido()


        riempivisita()

        riempiocchiali()


        cotrolloprivacy()

        controlloAcconto()

        controlloRate()

        controlloRateScadute()


        controlloLavorazioni()

        controlloOrdinazioni()


        ControlloVisibileFatturazione()

        ' The card is open: what the loaders put in the contact lens fields is not a change.
        NuovaLACAperta = 0
        ' FineApertura is set only after every loader and check above has returned.
        FineApertura = 1
    End Sub

End Class
