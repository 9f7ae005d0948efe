' Colours TextBox78 red while its text is empty and CheckBox2 is checked, otherwise white, on each
' text change.
Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    Private Sub TextBox78_TextChanged(sender As Object, e As EventArgs) Handles TextBox78.TextChanged
        If TextBox78.Text = "" And CheckBox2.Checked Then
            TextBox78.BackColor = Color.Red
        Else
            TextBox78.BackColor = Color.White

        End If
    End Sub
End Class
