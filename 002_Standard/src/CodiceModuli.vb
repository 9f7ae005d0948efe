''' <summary>
''' Info > Attivazione Moduli: the code of the modules bought, which the maker gives for this machine's
''' code. It is kept in Table19 (JAZZ, INNO), where AttivazioneModulare reads it, and handed to
''' Principale (TextModuli) for the module checks, which judge it at once.
''' </summary>
Public Class CodiceModuli

    Private Sub CodiceModuli_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        TextBox2.Text = LeggiValore(ConnessioneAccess(), "SELECT CodiceHD FROM DatiHardware").ToString
        TextBox1.Text = If(LeggiValore(ConnessioneAccess(), "SELECT Note1 FROM Table19 WHERE CODICE='JAZZ' AND CampoA5='INNO'"), "").ToString
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' The module checks read a code of at least 18 characters.
        Button1.Enabled = TextBox1.Text.Trim.Length > 17
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        Dim codice As String = TextBox1.Text.Trim
        If LeggiValore(ConnessioneAccess(), "SELECT count(*) FROM Table19 WHERE CODICE='JAZZ' AND CampoA5='INNO'") = 0 Then
            EseguiComando(ConnessioneAccess(), "INSERT INTO Table19 (CODICE,CampoA5,Note1) VALUES ('JAZZ','INNO',@p0)", codice)
        Else
            EseguiComando(ConnessioneAccess(), "UPDATE Table19 SET Note1=@p0 WHERE CODICE='JAZZ' AND CampoA5='INNO'", codice)
        End If
        RegistraOperazione(ConnessioneAccess(), "Inserito il codice di attivazione dei moduli")
        ' Principale's hidden check boxes run the checks of the main and of the secondary modules.
        Principale.TextModuli.Text = codice
        Principale.TextModuliN.Text = "1"
        Principale.CheckBox1.Checked = Not Principale.CheckBox1.Checked
        Principale.CheckBox3.Checked = Not Principale.CheckBox3.Checked
        MsgBox("Il codice dei moduli è stato salvato.", MsgBoxStyle.Information)
        Me.Close()
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
