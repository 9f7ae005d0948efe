' Tags a line description in TextBox11 with a health-expense type code from ComboBox8, and shows a
' help list of those codes. Button14 first strips any of the twelve known " (XX) " tags, then
' appends the chosen one. This keeps a single tag per description. The context menu instead
' overwrites the whole description with the clicked item's text.
Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' Declining here leaves TextBox11 unchanged. The tag is appended at the end, so any text
        ' typed after tagging would sit after the tag.
        If MsgBox("Applicare la tipologia dopo aver completato la descrizione. Procedere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' ComboBox3 holds the line's VAT rate. Any value other than "4" needs a second Yes
            ' before tagging.
            If ComboBox3.Text <> "4" Then
                If MsgBox("La riga non ha iva al 4%. Etichettare ugualmente come detraibile?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' An empty ComboBox8 does nothing at all, not even removing an existing tag.
                    If ComboBox8.Text <> "" Then
                        ' Tags are matched with their surrounding spaces, and the appended tag
                        ' keeps a trailing space, so it can be removed next time. For example,
                        ' "Tachipirina (AA) " becomes "Tachipirina", then "Tachipirina (FC) " with
                        ' FC selected.
                        TextBox11.Text = TextBox11.Text.Replace(" (AA) ", "").Replace(" (SV) ", "").Replace(" (SR) ", "")
                        TextBox11.Text = TextBox11.Text.Replace(" (TK) ", "").Replace(" (SP) ", "").Replace(" (CT) ", "")
                        TextBox11.Text = TextBox11.Text.Replace(" (FC) ", "").Replace(" (AD) ", "").Replace(" (PI) ", "")
                        TextBox11.Text = TextBox11.Text.Replace(" (FV) ", "").Replace(" (AS) ", "").Replace(" (IC) ", "")
                        ' A two-space selection only strips the old tag, leaving the description
                        ' untagged.
                        If ComboBox8.Text <> "  " Then
                            TextBox11.Text = TextBox11.Text & " (" & ComboBox8.Text & ") "
                        End If
                    End If
                End If
            ElseIf ComboBox8.Text <> "" Then
                TextBox11.Text = TextBox11.Text.Replace(" (AA) ", "").Replace(" (SV) ", "").Replace(" (SR) ", "")
                TextBox11.Text = TextBox11.Text.Replace(" (TK) ", "").Replace(" (SP) ", "").Replace(" (CT) ", "")
                TextBox11.Text = TextBox11.Text.Replace(" (FC) ", "").Replace(" (AD) ", "").Replace(" (PI) ", "")
                TextBox11.Text = TextBox11.Text.Replace(" (FV) ", "").Replace(" (AS) ", "").Replace(" (IC) ", "")
                If ComboBox8.Text <> "  " Then
                    TextBox11.Text = TextBox11.Text & " (" & ComboBox8.Text & ") "
                End If
            End If
        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim help As String = ""

        ' These twelve codes match the twelve tags that Button14 strips. A new code must be added
        ' in both places, or its old tag won't be removed when retagging.
        help = "Il Campo può assumere i seguenti valori:" & vbCrLf & vbCrLf
        help = help & "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbCrLf & vbCrLf
        help = help & "FC = Farmaco, anche omeopatico" & vbCrLf & vbCrLf
        help = help & "FV = Farmaco per uso veterinario" & vbCrLf & vbCrLf
        help = help & "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbCrLf & vbCrLf
        help = help & "SP = Prestazioni Sanitarie" & vbCrLf & vbCrLf
        help = help & "AD = Acquisto o affitto di dispositivo medico CE" & vbCrLf & vbCrLf
        help = help & "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbCrLf & vbCrLf
        help = help & "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbCrLf & vbCrLf
        help = help & "CT = Cure Termali" & vbCrLf & vbCrLf
        help = help & "PI = Protesica e integrativa" & vbCrLf & vbCrLf
        help = help & "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbCrLf & vbCrLf
        help = help & "AA = Altre spese" & vbCrLf & vbCrLf

        MsgBox(help, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub

    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        ' Replaces the whole description with the item's display text rather than appending to it.
        TextBox11.Text = e.ClickedItem.ToString()
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click

    End Sub
End Class
