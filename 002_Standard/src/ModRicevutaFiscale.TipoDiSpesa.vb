' Lets the user tag a line description on the receipt form with an expense-type code, and gives
' hints about the grid and the codes. When the form is shown, ComboBox10 is filled with a blank
' entry and twelve two-letter codes. Button14 then rewrites TextBox11 so it carries the chosen
' code in brackets, and Button15 explains what each code means. The combo must be filled before
' Button14 has a code to apply, so the list should stay in step with the tags Button14 strips.
Imports System.Data.OleDb
Imports System.IO
Imports System.Math

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Only gives a hint when the grid is empty. Clicks on existing rows do nothing here.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click

        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If

    End Sub
    ''' <summary>
    ''' Builds one message that lists the same twelve codes the combo offers, in a different order,
    ''' with a blank line after each, and shows it as an information box.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim Messaggio As String = ""
        Messaggio = "Il Campo può assumere i seguenti valori:" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "FC = Farmaco, anche omeopatico" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "FV = Farmaco per uso veterinario" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "SP = Prestazioni Sanitarie" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "AD = Acquisto o affitto di dispositivo medico CE" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbCrLf & vbCrLf
        Messaggio = Messaggio & "CT = Cure Termali" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "PI = Protesica e integrativa" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "AA = Altre spese" & vbCrLf & vbCrLf

        MsgBox(Messaggio, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub
    ''' <summary>
    ''' Strips any of the twelve " (XX) " tags before appending the chosen one, so a description
    ''' carries at most one code. The two-space entry only strips, and empty text changes nothing.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        If ComboBox10.Text <> "" Then
            ' Each tag is matched with its leading and trailing space. If the user has deleted the
            ' trailing space after a tag, that tag no longer matches and stays in the text.
            TextBox11.Text = TextBox11.Text.Replace(" (AA) ", "").Replace(" (SV) ", "").Replace(" (SR) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (TK) ", "").Replace(" (SP) ", "").Replace(" (CT) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FC) ", "").Replace(" (AD) ", "").Replace(" (PI) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FV) ", "").Replace(" (AS) ", "").Replace(" (IC) ", "")
            If ComboBox10.Text <> "  " Then
                ' With "Aspirina (AA) " in the box and FC chosen, the AA tag is removed to give
                ' "Aspirina", and then " (FC) " is added, giving "Aspirina (FC) ". The trailing
                ' space is kept so the next change can find and strip this tag.
                TextBox11.Text = TextBox11.Text + " (" + ComboBox10.Text + ") "
            End If
        End If

    End Sub

    Private Sub ModRicevutaFiscale_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The combo is filled only here, so it stays empty until the form is first displayed.
        RiempiTipoDiSpesa()
    End Sub

    ''' <summary>
    ''' These codes must match the tags stripped in Button14_Click. The two-space entry means no
    ''' code. Clearing first avoids duplicates when the form is shown again.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()

        ComboBox10.Items.Clear()

        ' The blank entry comes first, at index 0, so picking it clears any tag without adding a
        ' new one.
        ComboBox10.Items.Add("  ")
        ComboBox10.Items.Add("AA")
        ComboBox10.Items.Add("TK")
        ComboBox10.Items.Add("FC")
        ComboBox10.Items.Add("FV")
        ComboBox10.Items.Add("SV")
        ComboBox10.Items.Add("SP")
        ComboBox10.Items.Add("AD")
        ComboBox10.Items.Add("AS")
        ComboBox10.Items.Add("SR")
        ComboBox10.Items.Add("CT")
        ComboBox10.Items.Add("PI")
        ComboBox10.Items.Add("IC")


    End Sub
End Class
