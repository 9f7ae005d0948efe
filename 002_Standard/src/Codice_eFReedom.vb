''' <summary>
''' Info > Codice e-FReedom: the e-FReedom code of this machine, kept in AnagraficaDip. Where it stands,
''' the start (ControlloEFReedom) turns on the monthly check of the validity code.
''' </summary>
Public Class Codice_eFReedom

    ''' <summary>
    ''' Shows this machine's hardware code, and the Numero of the lowest-ID AnagraficaDip row, or
    ''' empty when the value read is Nothing.
    ''' </summary>
    Private Sub Codice_eFReedom_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        TextBox2.Text = LeggiValore(ConnessioneAccess(), "SELECT CodiceHD FROM DatiHardware").ToString
        TextBox1.Text = If(LeggiValore(ConnessioneAccess(), "SELECT Numero FROM AnagraficaDip ORDER BY ID"), "").ToString
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Saving is allowed only for a code that is not blank after trimming.
        Button1.Enabled = TextBox1.Text.Trim <> ""
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        ' With no AnagraficaDip row, one is inserted; otherwise the UPDATE has no WHERE, so every
        ' row receives the trimmed code.
        If LeggiValore(ConnessioneAccess(), "SELECT count(*) FROM AnagraficaDip") = 0 Then
            EseguiComando(ConnessioneAccess(), "INSERT INTO AnagraficaDip (Numero) VALUES (@p0)", TextBox1.Text.Trim)
        Else
            EseguiComando(ConnessioneAccess(), "UPDATE AnagraficaDip SET Numero=@p0", TextBox1.Text.Trim)
        End If
        RegistraOperazione(ConnessioneAccess(), "Inserito il codice e-FReedom")
        MsgBox("Il codice e-FReedom è stato salvato.", MsgBoxStyle.Information)
        Me.Close()
' On success Err.Number is 0 here, so only failures are reported.
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
