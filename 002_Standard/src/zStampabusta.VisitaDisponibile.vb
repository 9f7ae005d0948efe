' Ties CheckBox11 to TextBox2 whenever CheckBox2 gets checked: if TextBox2 is empty, CheckBox11 is
' checked, and if it has any text, CheckBox11 is cleared.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Web
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Net.Mail
Imports System.Security.Cryptography


Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form





    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' Unchecking CheckBox2 leaves CheckBox11 as it is. A TextBox2 holding only a space counts
        ' as text, so it clears CheckBox11.
        If CheckBox2.Checked = True Then
            If TextBox2.Text = "" Then
                CheckBox11.Checked = True
            Else
                CheckBox11.Checked = False
            End If
        End If
    End Sub
End Class
