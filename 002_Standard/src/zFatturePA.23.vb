' The handlers of zFatturePA's controls that work as FatturePA's do (FatturePA.20.vb); the
' optional sections call the Shared members written there for both composers.
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    Private Sub Sezione_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, CheckBox8.CheckedChanged, CheckBox9.CheckedChanged, CheckBox10.CheckedChanged, CheckBox11.CheckedChanged, CheckBox12.CheckedChanged, CheckBox13.CheckedChanged, CheckBox14.CheckedChanged, CheckBox15.CheckedChanged, CheckBox16.CheckedChanged, CheckBox17.CheckedChanged, CheckBox18.CheckedChanged, CheckBox19.CheckedChanged, CheckBox20.CheckedChanged, RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        FatturePA.Sezione(Me, sender)
    End Sub

    Private Sub Importo_Leave(sender As Object, e As EventArgs) Handles TextBox163.Leave, TextBox164.Leave, TextBox165.Leave, TextBox169.Leave, TextBox177.Leave, TextBox180.Leave
        sender.Text = NumeroConDecimali(sender.Text)
    End Sub

    Private Sub TextBox165_TextChanged(sender As Object, e As EventArgs) Handles TextBox165.TextChanged
        ' The line's total is the taxable amount of its summary, as its rate is the summary's rate.
        TextBox181.Text = TextBox165.Text
    End Sub

End Class
