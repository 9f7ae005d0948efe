''' <summary>
''' Info > Inserisci Codice Validità: the validity code that the maker gives for this machine's code.
''' It is kept in Statistica (Valore1, the latest row), where the start's check (controlloRinnovo)
''' reads it, and that check judges it at once.
''' </summary>
Public Class InsRinnovoProdotto

    Private Sub InsRinnovoProdotto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        TextBox2.Text = LeggiValore(ConnessioneAccess(), "SELECT CodiceHD FROM DatiHardware").ToString
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' The check reads a code of 24 characters.
        Button1.Enabled = TextBox1.Text.Trim.Length = 24
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        EseguiComando(ConnessioneAccess(), "INSERT INTO Statistica (Valore1) VALUES (@p0)", TextBox1.Text.Trim)
        RegistraOperazione(ConnessioneAccess(), "Inserito il codice di validità")
        Me.Close()
        Principale.controlloRinnovo()
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
