' Handlers on the zDelFatturaR form keep ComboBox10 selection-only and call riempicombofatture on
' each selection change. When TextBox21 changes, they show or hide PictureBox3, Label28 and both
' radio buttons by which text boxes hold text, then call controlloradiobutton.
Imports MySql.Data.MySqlClient
Imports System.Media
Imports IMAPI_CDBurner
Imports System.Math
Imports System.Security.Cryptography
Imports System.Web
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

#Region "Form relativo all'eliminazione delle fatture per evitare buchi nella numerazione"
    ''' <summary>
    ''' Marking each keypress handled blocks typing, so only picking an item changes ComboBox10.
    ''' </summary>
    Private Sub ComboBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        riempicombofatture()
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        ' The controls show only when all three boxes hold text; with TextBox20 "5" and TextBox19
        ' empty, the next branch runs instead.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        Else
            If TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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
                ' Reached whenever TextBox20 is empty, whatever the other boxes hold, so
                ' RadioButton2 becomes the default.
                RadioButton2.Checked = True
            End If
        End If
        ' Runs after every branch, so it sees the Checked value just set.
        controlloradiobutton()
    End Sub
#End Region

End Class
