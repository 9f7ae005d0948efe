' Partial form code for entering a receipt: it offers a hint when the empty grid is clicked, lets
' the user raise the receipt number in TextBox1, shows a help list of expense-type codes, and tags
' the description in TextBox11 with the code chosen in ComboBox8. Button14 strips any existing "
' (XX) " tag before adding the new one, so the text carries at most one recognised code at a time.
Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the number parsed by Button11_Click; it keeps the last parsed value between clicks.
    ''' </summary>
    Private NewNum As Integer


    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Only an increase is applied: with TextBox1 at 12, entering 15 sets 15, while entering 10
    ''' leaves 12 and shows no message. TextBox1.Text is passed as the dialog title, not as a
    ''' default answer.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim risposta As String = InputBox("Numero Ricevuta Fiscale", TextBox1.Text)
        ' Cancel or blank input fails TryParse and falls to the error message.
        If Integer.TryParse(risposta, NewNum) Then
            If NewNum > Int(TextBox1.Text) Then
                TextBox1.Text = NewNum
            End If
        Else
            MsgBox("Immissione errata!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim Testo As String = "" : Testo = "Il Campo può assumere i seguenti valori:" & vbCrLf & vbCrLf
        Testo &= "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbCrLf & vbCrLf
        Testo &= "FC = Farmaco, anche omeopatico" & vbCrLf & vbCrLf
        Testo &= "FV = Farmaco per uso veterinario" & vbCrLf & vbCrLf
        Testo &= "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbCrLf & vbCrLf
        Testo &= "SP = Prestazioni Sanitarie" & vbCrLf & vbCrLf
        Testo &= "AD = Acquisto o affitto di dispositivo medico CE" & vbCrLf & vbCrLf
        Testo &= "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbCrLf & vbCrLf
        Testo &= "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbCrLf & vbCrLf
        Testo &= "CT = Cure Termali" & vbCrLf & vbCrLf
        Testo &= "PI = Protesica e integrativa" & vbCrLf & vbCrLf
        Testo &= "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbCrLf & vbCrLf
        Testo &= "AA = Altre spese" & vbCrLf & vbCrLf
        MsgBox(Testo, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        If Not ComboBox8.Text = "" Then
            ' Each tag is removed only with both surrounding spaces, exactly as Button14 appends
            ' it. For example, "Visita (SR) " with FC chosen becomes "Visita (FC) ".
            TextBox11.Text = TextBox11.Text.Replace(" (AA) ", "").Replace(" (SV) ", "").Replace(" (SR) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (TK) ", "").Replace(" (SP) ", "").Replace(" (CT) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FC) ", "").Replace(" (AD) ", "").Replace(" (PI) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FV) ", "").Replace(" (AS) ", "").Replace(" (IC) ", "")

            ' A two-space selection only clears the existing tag. An empty ComboBox8 leaves the
            ' text unchanged, because of the check above.
            If Not ComboBox8.Text = "  " Then TextBox11.Text &= " (" & ComboBox8.Text & ") "
        End If
    End Sub

End Class
