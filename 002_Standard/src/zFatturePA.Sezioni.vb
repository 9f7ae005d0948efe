' The handlers of zFatturePA's controls that work as FatturePA's do: they call the Shared members
' that FatturePA.Sezioni.vb writes for both composers.
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Twenty check boxes and two radio buttons share this one handler. The routine gets the
    ''' control that changed only through sender.
    ''' </summary>
    Private Sub Sezione_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, CheckBox8.CheckedChanged, CheckBox9.CheckedChanged, CheckBox10.CheckedChanged, CheckBox11.CheckedChanged, CheckBox12.CheckedChanged, CheckBox13.CheckedChanged, CheckBox14.CheckedChanged, CheckBox15.CheckedChanged, CheckBox16.CheckedChanged, CheckBox17.CheckedChanged, CheckBox18.CheckedChanged, CheckBox19.CheckedChanged, CheckBox20.CheckedChanged, RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        FatturePA.Sezione(Me, sender)
    End Sub

    ''' <summary>
    ''' TextBox165 is wired to TextChanged as well as Leave, so it calls Importo on every edit,
    ''' while the other boxes call it only on leaving.
    ''' </summary>
    Private Sub Importo_Leave(sender As Object, e As EventArgs) Handles TextBox163.Leave, TextBox164.Leave, TextBox165.Leave, TextBox169.Leave, TextBox177.Leave, TextBox180.Leave, TextBox165.TextChanged
        FatturePA.Importo(Me, sender)
    End Sub

    ''' <summary>
    ''' The event args are passed on, so the shared routine can set e.Handled for the typed key.
    ''' </summary>
    Private Sub Codice_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox12.KeyPress, ComboBox26.KeyPress, ComboBox27.KeyPress, ComboBox28.KeyPress, ComboBox29.KeyPress, ComboBox30.KeyPress
        FatturePA.Codice(Me, sender, e)
    End Sub

    Private Sub Scelta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox30.SelectedIndexChanged, ComboBox31.SelectedIndexChanged, ComboBox66.SelectedIndexChanged
        ' The Is test compares references, so ComboBox66 goes to this form's numerofattura and the
        ' other two combo boxes go to Pagamento.
        If sender Is ComboBox66 Then numerofattura() Else FatturePA.Pagamento(Me, sender)
    End Sub

    Private Sub IntestazioneCP_Click(sender As Object, e As EventArgs) Handles Button24.Click, Button25.Click, Button26.Click, Button27.Click
        ' Sender is typed Object, so sender.Text is read late-bound and passes the clicked
        ' button's caption.
        FatturePA.IntestazioneCP(Me, objConnection, sender.Text)
    End Sub

    Private Sub Aiuto_Click(sender As Object, e As EventArgs) Handles Button29.Click, Button55.Click, Button56.Click, Button57.Click, Button58.Click
        FatturePA.Aiuto(toolTip1, sender)
    End Sub

End Class
