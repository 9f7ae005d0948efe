' Wires three form events: typing into ComboBox10 is blocked, changing its selection calls
' riempicombofatture, and editing TextBox21 shows or hides PictureBox3, Label28 and both radio
' buttons depending on which of TextBox19–21 are filled.
Imports MySql.Data.MySqlClient
Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox10_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        ' Marking each key press handled keeps typed characters out of the combo.
        e.Handled = True
    End Sub

    Private Sub TextBox21_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox21.TextChanged
        ' TextBox20 filled but TextBox19 empty hides the controls and checks RadioButton1;
        ' TextBox20 empty checks RadioButton2.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' Runs last so controlloradiobutton sees the forced radio selection.
        controlloradiobutton()
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        riempicombofatture()
    End Sub
End Class
