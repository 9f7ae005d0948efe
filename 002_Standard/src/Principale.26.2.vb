' Drives part of the main MDI window's menu: most handlers call controlli(), and only when it
' returns 0 do they open a child form, picking the plain or the "z" variant by whether a flag text
' box holds exactly "0". Sound feedback runs through Audio, which plays a WAV from the Sound
' folder only while TextBoxAudio reads "SI"; the same text box also sets the audio menu icon.
' After each database check the shared ReFunControlli is set back to 0, except where an integrity
' check exits first. Other handlers open web pages after confirmation, hide an advert banner, copy
' the database into a numbered backup file and test fixed free-use date windows.
Imports MySql.Data.MySqlClient
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub TextBoxAudio_TextChanged(sender As Object, e As EventArgs) Handles TextBoxAudio.TextChanged
        ' The comparison is exact and case-sensitive, so only "NO" gets the first image. Any other
        ' text, including an empty box, gets the second image, even though Audio stays silent
        ' unless the text is exactly "SI".
        If TextBoxAudio.Text = "NO" Then
            AToolStripMenuItem2.Image = ArcImg.PictureBox16.Image
        Else
            AToolStripMenuItem2.Image = ArcImg.PictureBox17.Image
        End If
    End Sub
    ''' <summary>
    ''' Maps an event name to a WAV file of the same name under StartupPath\Sound and plays it in
    ''' the background, so the caller returns at once. An unknown name, audio not set to "SI", or a
    ''' missing file each make the call do nothing. Because VB's And does not short-circuit,
    ''' File.Exists runs even when audio is off. A new sound stops the one already playing.
    ''' </summary>
    Sub Audio(ByVal tipo As String)
        Select Case tipo
            Case "Click"
                ' Every case repeats this pattern, and only the file name differs. A new sound
                ' needs both a new Case and a matching WAV file.
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Click.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Click.wav", AudioPlayMode.Background)
                End If
            Case "Applausi"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Applausi.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Applausi.wav", AudioPlayMode.Background)
                End If
            Case "Close"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Close.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Close.wav", AudioPlayMode.Background)
                End If
            Case "Canc"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Canc.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Canc.wav", AudioPlayMode.Background)
                End If
            Case "Delete"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Delete.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Delete.wav", AudioPlayMode.Background)
                End If
            Case "Error"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Error.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Error.wav", AudioPlayMode.Background)
                End If
            Case "Inserito"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Inserito.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Inserito.wav", AudioPlayMode.Background)
                End If
            Case "Modificato"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Modificato.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Modificato.wav", AudioPlayMode.Background)
                End If
            Case "Open"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Open.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Open.wav", AudioPlayMode.Background)
                End If
            Case "Select"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Select.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Select.wav", AudioPlayMode.Background)
                End If
            Case "Welcome"
                If TextBoxAudio.Text = "SI" And IO.File.Exists(Application.StartupPath & "\Sound\Welcome.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath & "\Sound\Welcome.wav", AudioPlayMode.Background)
                End If
        End Select

    End Sub
    ''' <summary>
    ''' These menu handlers only play the click sound. Opening any form for these entries must be
    ''' handled elsewhere.
    ''' </summary>
    Private Sub ClientiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientiToolStripMenuItem.Click
        Audio("Click")
    End Sub

    Private Sub MagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MagazzinoToolStripMenuItem.Click
        Audio("Click")
    End Sub

    Private Sub OrdinazioniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdinazioniToolStripMenuItem.Click
        Audio("Click")
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Audio("Click")
    End Sub

    Private Sub FatturazioneToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FatturazioneToolStripMenuItem1.Click
        Audio("Click")
    End Sub

    Private Sub ToolStripMenuItem46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem46.Click
        Audio("Click")
    End Sub


    Private Sub DatiInterniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatiInterniToolStripMenuItem.Click
        Audio("Click")
    End Sub

    Private Sub ToolStripMenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem54.Click
        Audio("Click")
    End Sub

    Private Sub ToolStripMenuItem35_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem35.Click
        Audio("Click")
        ' controlli() returning 0 is the only success value. Any other result shows the generic
        ' database warning and opens nothing.
        If controlli() = 0 Then
            ' "0" opens PrimaNota as an MDI child. Any other value, not just "1", opens the
            ' zPrimaNota variant.
            If TextBoxiContabilità.Text = "0" Then
                PrimaNota.MdiParent = Me
                PrimaNota.Show()
            Else
                zPrimaNota.MdiParent = Me
                zPrimaNota.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' Runs whether or not the form opened, so the shared result holder is back at 0 before the
        ' next menu action calls controlli().
        ReFunControlli = 0
    End Sub

    Private Sub ProtocolloToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProtocolloToolStripMenuItem.Click
        If controlli() = 0 Then
            ' This handler has no Else branch, unlike the PrimaNota one. When the flag is not "0",
            ' the click does nothing and shows no message.
            If TextBoxiContabilità.Text = "0" Then
                Protocollo.MdiParent = Me
                Protocollo.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem36.Click
        If controlli() = 0 Then
            ' Like Protocollo, PartitaDoppia opens only when the flag is "0". With any other
            ' value, nothing happens.
            If TextBoxiContabilità.Text = "0" Then
                PartitaDoppia.MdiParent = Me
                PartitaDoppia.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Returns True only when today falls strictly inside one of three fixed windows, so both bound
    ''' days are excluded. "MultiAccount" never qualifies. The third window applies only to
    ''' "Scadenzario". Outside the windows the function returns False. CDate parses the literals
    ''' with the current culture.
    ''' </summary>
    Function PermessoStraordinarioDiUtilizzo(Modulo As String) As Boolean

        If Date.Today.Date > CDate("20/12/2015") And Date.Today.Date < CDate("16/01/2016") And Modulo <> "MultiAccount" Then
            Return True
        End If
        If Date.Today.Date > CDate("26/05/2016") And Date.Today.Date < CDate("16/06/2016") And Modulo <> "MultiAccount" Then
            Return True
        End If
        ' Requiring Modulo = "Scadenzario" already rules out "MultiAccount". Any other module name
        ' returns False for this window.
        If Date.Today.Date > CDate("22/06/2016") And Date.Today.Date < CDate("01/08/2016") And Modulo <> "MultiAccount" And Modulo = "Scadenzario" Then
            Return True
        End If
        Return False

    End Function


    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Process.Start hands LinkPubblicità to the shell, so whatever application is registered
        ' for that value opens it.
        Process.Start(LinkPubblicità)
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' Hides the banner image together with its close image, so no orphaned close control
        ' remains visible.
        PictureBox1.Visible = False
        PictureBox2.Visible = False
    End Sub

    Private Sub StrumentiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrumentiToolStripMenuItem.Click
        If controlli() = 0 Then
            ' Only the "0" branch exists here. With any other merchandise flag, no form opens and
            ' no message appears.
            If TextBoxiMerce.Text = "0" Then
                StrumentiMerce.MdiParent = Me
                StrumentiMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    ''' <summary>
    ''' Copies the file whose path is in TextBox5 into PercorsoDati\BackUpExtra as Database_N_.mdb,
    ''' using the lowest N not yet taken. The folder is created first if absent.
    ''' </summary>
    Sub SaveExtra()
        Dim Ind As Integer
        Dim Num As Integer
        Dim J As Integer
        Num = 0
        If System.IO.Directory.Exists(PercorsoDati & "\BackUpExtra\") Then

        Else
            System.IO.Directory.CreateDirectory(PercorsoDati & "\BackUpExtra\")
        End If
        Ind = 0
        J = 0
        ' Each existing file increments Ind and leaves J unchanged (minus 1, then plus 1), so the
        ' loop ends only through Exit Do. For example, if files 0 and 1 exist, the copy goes to
        ' Database_2_.mdb.
        Do
            If System.IO.File.Exists(PercorsoDati & "\BackUpExtra\Database_" & Ind & "_.mdb") Then
                Ind = Ind + 1
                J = J - 1
            Else
                ' File.Copy without overwrite is reached only for a name just seen as free. A
                ' missing source file or an unwritable folder raises an exception to the caller.
                System.IO.File.Copy(TextBox5.Text, PercorsoDati & "\BackUpExtra\Database_" & Ind & "_.mdb")
                Exit Do
            End If
            J = J + 1
        Loop Until J = 3
    End Sub

    Private Sub Offerta02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Offerta02ToolStripMenuItem.Click
        ' Nothing opens unless the user answers Yes. The explicit line continuation keeps the
        ' prompt one expression.
        If MsgBox("Potrai scegliere i tuoi Premi dal sito Amazon.it secondo le modalità indicate nel 'Regolamento'." & vbNewLine & _
                   "Aprire il sito Amazon?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Process.Start("https://www.amazon.it/")
        End If

    End Sub

    Private Sub Offerta03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Offerta03ToolStripMenuItem.Click
        If controlli() = 0 Then
            ' Closing the default instance first means the next access to Regolamento creates a
            ' fresh form, so each click shows it from its initial state. It is shown as a
            ' standalone window, not as an MDI child.
            Regolamento.Close()
            Regolamento.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub Offerta01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Offerta01ToolStripMenuItem.Click
        If controlli() = 0 Then
            ' Unlike most handlers here, there is no flag branch, so RaccoltaPunti is always the
            ' form opened when the database check passes.
            RaccoltaPunti.MdiParent = Me
            RaccoltaPunti.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub OrdinaUnPremioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdinaUnPremioToolStripMenuItem.Click
        If controlli() = 0 Then
            RitiraPremi.MdiParent = Me
            RitiraPremi.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub PromozioneBonusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PromozioneBonusToolStripMenuItem.Click
        If controlli() = 0 Then
            PromozioneBonus.MdiParent = Me
            PromozioneBonus.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub TrovaNuoviClientiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrovaNuoviClientiToolStripMenuItem.Click
        ' ConnectionOn() gates the whole action. Without a connection, the user gets an
        ' explanation instead of a browser launch.
        If ConnectionOn() Then
            If MsgBox("Questa Funzione ti permette di inviare la tua pubblicità nella tua zona a potenziali clienti di cui non hai i contatti." & vbNewLine & vbNewLine & _
                   "Un sistema molto rapido ed estremamente efficace per aumentare in tempi brevissimi la propria clientela." & vbNewLine & vbNewLine & _
                   "Proseguire con la campagna SMS Marketing?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Process.Start("http://www.softwarehouse.example/public/SMSmarketing/smsmarketing.html")
            End If
        Else
            MsgBox("Questa funzione è disponibile solamente se si dispone di un collegamento ad internet!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub TrovaNuoviClientiToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrovaNuoviClientiToolStripMenuItem.MouseEnter
        ' Red on hover and black on leave highlight this entry. Leave resets to black rather than
        ' restoring any earlier colour.
        TrovaNuoviClientiToolStripMenuItem.ForeColor = Color.Red
    End Sub

    Private Sub TrovaNuoviClientiToolStripMenuItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrovaNuoviClientiToolStripMenuItem.MouseLeave
        TrovaNuoviClientiToolStripMenuItem.ForeColor = Color.Black
    End Sub

    Private Sub ToolStripMenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem37.Click
        Audio("Click")
        If controlli() = 0 Then
            ' TextBoxiMerce selects the warehouse form family. "0" opens the plain forms, and
            ' anything else opens the "z" forms. The same split is used by the modify, delete and
            ' inventory handlers below.
            If TextBoxiMerce.Text = "0" Then
                InsMagazzino.MdiParent = Me
                InsMagazzino.Show()
            Else
                zInsMagazzino.MdiParent = Me
                zInsMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem38.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                ModMagazzino.MdiParent = Me
                ModMagazzino.Show()
            Else
                zModMagazzino.MdiParent = Me
                zModMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub


    Private Sub ToolStripMenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem39.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                DelMagazzino.MdiParent = Me
                DelMagazzino.Show()
            Else
                zDelMagazzino.MdiParent = Me
                zDelMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem40.Click
        Audio("Click")
        ' ControlloPermesso runs before the database check, and its outcome is not tested here.
        ' The form still opens when controlli() returns 0.
        ControlloPermesso()
        If controlli() = 0 Then
            ' A failed integrity check leaves through Exit Sub, so it skips the ReFunControlli
            ' reset at the end of this handler.
            If ControlloIntegrità("Merce", TextBoxiMerce.Text) = False Then
                Exit Sub
            End If
            If TextBoxiMerce.Text = "0" Then
                InventarioMagazzini.MdiParent = Me
                InventarioMagazzini.Show()
            Else
                zInventarioMagazzini.MdiParent = Me
                zInventarioMagazzini.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub NuovaOrdinazioneToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuovaOrdinazioneToolStripMenuItem.Click
        Audio("Click")
        ' Set before the database check, so OrdinazioneINS's text becomes "Menu" even when the
        ' check fails and no order form opens.
        OrdinazioneINS.Text = "Menu"
        If controlli() = 0 Then
            ' Orders and quotes share the "Ordinazioni" integrity check and the TextBoxiPreventivi
            ' flag. Exiting here skips the ReFunControlli reset.
            If ControlloIntegrità("Ordinazioni", TextBoxiPreventivi.Text) = False Then
                Exit Sub
            End If

            If TextBoxiPreventivi.Text = "0" Then
                InsOrdinazione.MdiParent = Me
                InsOrdinazione.Show()
            Else
                zInsOrdinazione.MdiParent = Me
                zInsOrdinazione.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem58.Click
        Audio("Click")
        If controlli() = 0 Then
            ' Review, delete and view for orders follow the same rule: "0" opens the plain form,
            ' and any other value opens its "z" counterpart.
            If TextBoxiPreventivi.Text = "0" Then
                RevOrdinazione.MdiParent = Me
                RevOrdinazione.Show()
            Else
                zRevOrdinazione.MdiParent = Me
                zRevOrdinazione.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem59.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiPreventivi.Text = "0" Then
                DelOrdinazione.MdiParent = Me
                DelOrdinazione.Show()
            Else
                zDelOrdinazione.MdiParent = Me
                zDelOrdinazione.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem60.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiPreventivi.Text = "0" Then
                VisualOrdinazione.MdiParent = Me
                VisualOrdinazione.Show()
            Else
                zVisualOrdinazione.MdiParent = Me
                zVisualOrdinazione.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem42.Click
        Audio("Click")
        If controlli() = 0 Then
            ' Quote insertion runs the same "Ordinazioni" integrity check as order insertion
            ' before choosing a form. The modify, delete and view quote handlers below skip it.
            If ControlloIntegrità("Ordinazioni", TextBoxiPreventivi.Text) = False Then
                Exit Sub
            End If

            If TextBoxiPreventivi.Text = "0" Then
                InsPreventivo.MdiParent = Me
                InsPreventivo.Show()
            Else
                zInsPreventivo.MdiParent = Me
                zInsPreventivo.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem43.Click
        Audio("Click")
        If controlli() = 0 Then
            ' The quote forms use the same TextBoxiPreventivi flag as the order forms, so one
            ' setting switches both families together.
            If TextBoxiPreventivi.Text = "0" Then
                ModPreventivo.MdiParent = Me
                ModPreventivo.Show()
            Else
                zModPreventivo.MdiParent = Me
                zModPreventivo.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem44.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiPreventivi.Text = "0" Then
                DelPreventivo.MdiParent = Me
                DelPreventivo.Show()
            Else
                zDelPreventivo.MdiParent = Me
                zDelPreventivo.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem45.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiPreventivi.Text = "0" Then
                ' The forms are default instances, so MdiParent is set again on every click before
                ' Show. A click while the form is already open reuses that same form.
                VisualPreventivo.MdiParent = Me
                VisualPreventivo.Show()
            Else
                zVisualPreventivo.MdiParent = Me
                zVisualPreventivo.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub


End Class
