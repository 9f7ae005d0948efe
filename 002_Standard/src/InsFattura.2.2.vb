' Adds three handlers to the invoice-entry form: one confirms and then inserts a split-payment
' invoice line, one tags the text in TextBox11 with the expense-type code chosen in ComboBox8, and
' one lists what each such code means. The tagging handler and the help text cover the same twelve
' two-letter codes, so a code added to one belongs in the other too.
Imports System.Net.Mail
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    Private Sub Button13_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' An empty grid means there are no invoice lines, so the split-payment line is refused
        ' before the user is even asked.
        If DataGridView1.RowCount <= 0 Then
            MsgBox("Impossibile applicare il comando 'split payment' ad una fattura vuota!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The reply is compared with vbYes, so any other answer leaves the invoice unchanged and
        ' InserireSplitPayment is not called.
        Dim risp As Integer = MsgBox("Applicare la riga di fattura 'split payment' ex art. 17-ter, DPR n. 633/72 ?", MsgBoxStyle.YesNo)
        If risp = vbYes Then
            InserireSplitPayment()
        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With no code chosen the description is left as it is, so an existing tag is kept.
        If ComboBox8.Text <> "" Then
            ' Any earlier tag is removed first so the text carries at most one. Only the twelve
            ' listed codes are matched, and only with exactly one space on each side. For example
            ' "Visita (SR) " becomes "Visita", and choosing SP then gives "Visita (SP) ".
            TextBox11.Text = TextBox11.Text.Replace(" (AA) ", "").Replace(" (SV) ", "").Replace(" (SR) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (TK) ", "").Replace(" (SP) ", "").Replace(" (CT) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FC) ", "").Replace(" (AD) ", "").Replace(" (PI) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FV) ", "").Replace(" (AS) ", "").Replace(" (IC) ", "")

            ' A text of exactly two spaces gets no tag appended.
            If TextBox11.Text <> "  " Then
                TextBox11.Text = TextBox11.Text & " (" & ComboBox8.Text & ") "
            End If

        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As String = ""
        ' The codes explained here are the same twelve that Button14_Click strips and appends.
        i = "Il Campo può assumere i seguenti valori:" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "FC = Farmaco, anche omeopatico" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "FV = Farmaco per uso veterinario" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "SP = Prestazioni Sanitarie" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "AD = Acquisto o affitto di dispositivo medico CE" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & ControlChars.NewLine & ControlChars.NewLine
        i = i & "CT = Cure Termali" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "PI = Protesica e integrativa" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & ControlChars.NewLine & ControlChars.NewLine
        i = i & "AA = Altre spese" & ControlChars.NewLine & ControlChars.NewLine

        MsgBox(i, vbInformation, "Tipologie di Spesa per Detrazioni Sistema TS")


    End Sub

End Class
