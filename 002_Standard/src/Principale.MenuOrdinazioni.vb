' Routes the main MDI window's menu commands to child forms, plays optional interface sounds and
' keeps numbered copies of the database file. Most menu handlers follow the same sequence:
' optionally play the click sound, call controlli() and open a form only when it returns 0,
' otherwise show a database warning, then set ReFunControlli back to 0. The text of TextBoxiMerce,
' TextBoxiPreventivi and TextBoxiContabilità chooses between two variants of many forms, with "0"
' picking the unprefixed one and any other text the z-prefixed one.
' PermessoStraordinarioDiUtilizzo grants extra module use inside fixed date windows, and SaveExtra
' copies the database to the first free backup name.
Imports System.Windows.Forms
Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' WithEvents is what lets the Handles clauses on this item's Click, MouseEnter and MouseLeave
    ''' handlers below attach to it.
    ''' </summary>
    Friend WithEvents TrovaNuoviClientiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


#Region "Dich"

#End Region


#Region "Audio"
    ''' <summary>
    ''' Plays the named sound from the Sound folder beside the executable, but only when
    ''' TextBoxAudio holds exactly "SI" and that file exists. A missing file, audio switched off or
    ''' a tipo with no matching Case does nothing and raises no error. Background mode returns at
    ''' once, so menu handlers that call this are not held up while the sound plays.
    ''' </summary>
    Public Sub Audio(ByVal tipo As String)
        Select Case tipo

            Case "Click"

                ' The And operator evaluates both sides, so the file lookup runs even when audio
                ' is switched off.
                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Click.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Click.wav", AudioPlayMode.Background)
                End If

            Case "Applausi"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Applausi.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Applausi.wav", AudioPlayMode.Background)
                End If


            Case "Close"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Close.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Close.wav", AudioPlayMode.Background)
                End If


            Case "Canc"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Canc.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Canc.wav", AudioPlayMode.Background)
                End If


            Case "Delete"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Delete.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Delete.wav", AudioPlayMode.Background)
                End If

            Case "Error"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Error.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Error.wav", AudioPlayMode.Background)
                End If

            Case "Inserito"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Inserito.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Inserito.wav", AudioPlayMode.Background)
                End If


            Case "Modificato"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Modificato.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Modificato.wav", AudioPlayMode.Background)
                End If

            Case "Open"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Open.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Open.wav", AudioPlayMode.Background)
                End If


            Case "Select"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Select.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Select.wav", AudioPlayMode.Background)
                End If


            Case "Welcome"

                If TextBoxAudio.Text = "SI" And File.Exists(Application.StartupPath + "\Sound\Welcome.wav") Then
                    My.Computer.Audio.Play(Application.StartupPath + "\Sound\Welcome.wav", AudioPlayMode.Background)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' These top-level menu handlers do nothing but play the click sound; none of them opens a
    ''' form.
    ''' </summary>
    Private Sub ClientiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClientiToolStripMenuItem.Click
        Audio("Click")
    End Sub
    Private Sub MagazzinoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MagazzinoToolStripMenuItem.Click
        Audio("Click")
    End Sub
    Private Sub OrdinazioniToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdinazioniToolStripMenuItem.Click
        Audio("Click")
    End Sub
    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Audio("Click")
    End Sub
    Private Sub FatturazioneToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FatturazioneToolStripMenuItem1.Click
        Audio("Click")
    End Sub
    Private Sub ToolStripMenuItem46_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem46.Click
        Audio("Click")
    End Sub
    Private Sub DatiInterniToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatiInterniToolStripMenuItem.Click
        Audio("Click")
    End Sub
    Private Sub ToolStripMenuItem54_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem54.Click
        Audio("Click")
    End Sub

#End Region

#Region "Contabilità"
    ''' <summary>
    ''' Opens the accounting entry form as an MDI child: PrimaNota when TextBoxiContabilità is "0",
    ''' otherwise zPrimaNota. controlli() has to return exactly 0 first; any other value shows the
    ''' database warning and opens nothing.
    ''' </summary>
    Private Sub ToolStripMenuItem35_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem35.Click

        Audio("Click")

        If controlli() = 0 Then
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

        ' ReFunControlli is set back to 0 on both branches before the handler returns.
        ReFunControlli = 0
    End Sub
    ''' <summary>
    ''' There is no z variant here: when TextBoxiContabilità is not "0", the check passes but
    ''' nothing opens and no message appears. No click sound is played either.
    ''' </summary>
    Private Sub ProtocolloToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProtocolloToolStripMenuItem.Click

        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                Protocollo.MdiParent = Me
                Protocollo.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    ''' <summary>
    ''' Same shape as the protocol handler: PartitaDoppia opens only when TextBoxiContabilità is
    ''' "0", and silently does nothing otherwise.
    ''' </summary>
    Private Sub ToolStripMenuItem36_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem36.Click

        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                PartitaDoppia.MdiParent = Me
                PartitaDoppia.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

#End Region

#Region "Privilegi"

    ''' <summary>
    ''' Returns True when today falls strictly inside one of several hard-coded date windows that
    ''' grant Modulo extra use, and False outside all of them. Both ends of every window are
    ''' exclusive, because the tests use &gt; and &lt;, so the first and last named days grant
    ''' nothing. MultiAccount passes no window. For example, "Contabilità" can pass the first two
    ''' windows but never the fourth.
    ''' </summary>
    Public Function PermessoStraordinarioDiUtilizzo(ByVal Modulo As String) As Boolean
        If Date.Today.Date > CDate("20/12/2015") And Date.Today.Date < CDate("16/01/2016") And Modulo <> "MultiAccount" Then
            Return True
        End If
        If Date.Today.Date > CDate("26/05/2016") And Date.Today.Date < CDate("16/06/2016") And Modulo <> "MultiAccount" Then
            Return True
        End If
        ' This window applies only to Scadenzario; the equality already rules out MultiAccount.
        If Date.Today.Date > CDate("22/06/2016") And Date.Today.Date < CDate("01/08/2016") And Modulo <> "MultiAccount" And Modulo = "Scadenzario" Then
            Return True
        End If
        ' Here every module except MultiAccount and Contabilità is allowed.
        If Date.Today.Date > CDate("07/12/2019") And Date.Today.Date < CDate("20/01/2020") And Modulo <> "MultiAccount" And Modulo <> "Contabilità" Then
            Return True
        End If
        ' This window also needs SERIALC to hold that exact text, so MenuOculista is unlocked only
        ' where the serial matches.
        If Date.Today.Date > CDate("05/10/2020") And Date.Today.Date < CDate("30/11/2020") And Modulo = "MenuOculista" And SERIALC.Text = "787976416" Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Special"
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Process.Start hands LinkPubblicità to the shell, so whatever program is registered for
        ' that value opens it.
        Process.Start(LinkPubblicità)
    End Sub

    ''' <summary>
    ''' Hides the banner and its close box together; no code here makes them visible again.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        PictureBox1.Visible = False
        PictureBox2.Visible = False
    End Sub
#End Region

#Region "Magazzino"

    ''' <summary>
    ''' The warehouse tools open only when TextBoxiMerce is "0"; there is no z variant, no message
    ''' in the other case, and no click sound.
    ''' </summary>
    Private Sub StrumentiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StrumentiToolStripMenuItem.Click
        If controlli() = 0 Then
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
    ''' Copies the database file whose path is in TextBox5 into BackUpExtra under PercorsoDati,
    ''' under the first name Database_N_.mdb that does not exist yet. Existing copies are never
    ''' overwritten or removed, so each call adds one more file. If the source is missing or
    ''' unreadable, File.Copy throws and nothing here catches it.
    ''' </summary>
    Public Sub SaveExtra()

        Dim PercorsoBackup As Integer = 0

        ' The empty Then branch means the folder is created only when it is absent.
        If Directory.Exists(PercorsoDati & "\BackUpExtra\") Then
        Else
            Directory.CreateDirectory(PercorsoDati & "\BackUpExtra\")
        End If

        Dim ConteggioFiles As Integer = 0

        Dim LoopConteggioFiles As Integer = 0

        ' The 0 To 2 bound does not limit the loop to three tries: each existing file decrements
        ' LoopConteggioFiles, Next raises it again, so the counter stays at 0 and the loop ends
        ' only through Exit For or an exception. Example: with Database_0_ and Database_1_
        ' present, ConteggioFiles goes 0, 1, 2 and the copy becomes Database_2_.mdb.
        For LoopConteggioFiles = 0 To 2
            If File.Exists(PercorsoDati & "\BackUpExtra\Database_" & ConteggioFiles & "_.mdb") = False Then
                File.Copy(TextBox5.Text, PercorsoDati & "\BackUpExtra\Database_" & ConteggioFiles & "_.mdb")
                Exit For
            Else
                ConteggioFiles = ConteggioFiles + 1
                LoopConteggioFiles = LoopConteggioFiles - 1
            End If
        Next

    End Sub
#End Region

#Region "ListenOcchio"

    ''' <summary>
    ''' Asks before opening the external shop site; answering No does nothing. No database check is
    ''' made here.
    ''' </summary>
    Private Sub Offerta02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Offerta02ToolStripMenuItem.Click
        If MsgBox("Potrai scegliere i tuoi Premi dal sito Amazon.it secondo le modalità indicate nel 'Regolamento'." & vbCrLf & "Aprire il sito Amazon?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            System.Diagnostics.Process.Start("https://www.amazon.it/")
        End If
    End Sub

    ''' <summary>
    ''' Regolamento is shown as an ordinary window, not an MDI child. When a copy is already open,
    ''' Close disposes it and the Visual Basic default instance then yields a new form, so Show
    ''' opens it fresh instead of only bringing the old window forward.
    ''' </summary>
    Private Sub Offerta03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Offerta03ToolStripMenuItem.Click
        If controlli() = 0 Then
            Regolamento.Close()
            Regolamento.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' The points-collection forms have no mode switch: no text box selects a z variant, so the
    ''' same form opens whenever controlli() returns 0.
    ''' </summary>
    Private Sub Offerta01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Offerta01ToolStripMenuItem.Click

        If controlli() = 0 Then

            RaccoltaPunti.MdiParent = Me
            RaccoltaPunti.Show()

        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Same pattern as RaccoltaPunti above, opening RitiraPremi as an MDI child.
    ''' </summary>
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


#End Region

#Region "MarketingNuoviClienti"
    ''' <summary>
    ''' The external marketing site opens only when ConnectionOn() returns True; otherwise the user
    ''' is told that an internet connection is needed.
    ''' </summary>
    Private Sub TrovaNuoviClientiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrovaNuoviClientiToolStripMenuItem.Click

        If ConnectionOn() Then
            System.Diagnostics.Process.Start("https://smsmarketing.example/")
        Else
            MsgBox("Questa funzione è disponibile solamente se si dispone di un collegamento ad internet!", MsgBoxStyle.Exclamation)
        End If


    End Sub
    ''' <summary>
    ''' The item turns red on hover. MouseLeave always sets black rather than the colour the item
    ''' had before, so any other designer colour is lost after the first hover.
    ''' </summary>
    Private Sub TrovaNuoviClientiToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrovaNuoviClientiToolStripMenuItem.MouseEnter
        TrovaNuoviClientiToolStripMenuItem.ForeColor = Color.Red
    End Sub
    Private Sub TrovaNuoviClientiToolStripMenuItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrovaNuoviClientiToolStripMenuItem.MouseLeave
        TrovaNuoviClientiToolStripMenuItem.ForeColor = Color.Black
    End Sub

#End Region

#Region "Merce"
    ''' <summary>
    ''' Warehouse insert: TextBoxiMerce "0" opens InsMagazzino, and any other text opens
    ''' zInsMagazzino. The modify, delete and inventory handlers below use the same switch.
    ''' </summary>
    Private Sub ToolStripMenuItem37_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem37.Click
        Audio("Click")
        If controlli() = 0 Then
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

    Private Sub ToolStripMenuItem38_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem38.Click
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
    Private Sub ToolStripMenuItem39_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem39.Click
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
    ''' <summary>
    ''' The inventory adds two steps: ControlloPermesso() always runs first, before the database
    ''' check, and ControlloIntegrità("Merce", ...) can still cancel after controlli() has passed.
    ''' </summary>
    Private Sub ToolStripMenuItem40_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem40.Click
        Audio("Click")

        ControlloPermesso()

        If controlli() = 0 Then

            ' Returning here skips the reset at the end, so this handler leaves ReFunControlli
            ' unchanged when the integrity check fails.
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

#End Region

#Region "Ordinazioni"

    ''' <summary>
    ''' OrdinazioneINS.Text is set to "Menu" before any check, so it changes even when no order form
    ''' opens.
    ''' </summary>
    Private Sub NuovaOrdinazioneToolStripMenuItem_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles NuovaOrdinazioneToolStripMenuItem.Click
        Audio("Click")
        OrdinazioneINS.Text = "Menu"
        If controlli() = 0 Then

            ' Same early exit as the inventory handler: a failed integrity check skips the
            ' ReFunControlli reset below. The quote insert handler calls this check with the same
            ' "Ordinazioni" key and TextBoxiPreventivi.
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
    ''' <summary>
    ''' Order review, delete and view all switch on TextBoxiPreventivi, the same box that drives the
    ''' quote forms, so one setting changes both sets of windows.
    ''' </summary>
    Private Sub ToolStripMenuItem58_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem58.Click
        Audio("Click")
        If controlli() = 0 Then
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
    Private Sub ToolStripMenuItem59_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem59.Click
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

    Private Sub ToolStripMenuItem60_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem60.Click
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

#End Region

#Region "Preventivi"


    ''' <summary>
    ''' Inserting a quote runs the "Ordinazioni" integrity check, not a separate quote key, so a
    ''' failure there blocks both new orders and new quotes.
    ''' </summary>
    Private Sub ToolStripMenuItem42_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem42.Click
        Audio("Click")
        If controlli() = 0 Then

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

    Private Sub ToolStripMenuItem43_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem43.Click
        Audio("Click")
        If controlli() = 0 Then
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
    Private Sub ToolStripMenuItem44_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem44.Click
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
    Private Sub ToolStripMenuItem45_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem45.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiPreventivi.Text = "0" Then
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


#End Region


    ''' <summary>
    ''' The barcode print queue opens only as zCodaStampaCodBar, with no switch on any text box.
    ''' </summary>
    Private Sub StampaBarCodeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StampaBarCodeToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            zCodaStampaCodBar.MdiParent = Me
            zCodaStampaCodBar.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub MerceToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MerceToolStripMenuItem.EnabledChanged
        ' The hidden "M&a" menu holds the same warehouse items, so it follows the Merce menu.
        MagazzinoToolStripMenuItem.Enabled = MerceToolStripMenuItem.Enabled
    End Sub

End Class
