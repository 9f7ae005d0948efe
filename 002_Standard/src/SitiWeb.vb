''' <summary>
''' The supplier card's "Internet": the supplier's web site (Sito Web on the card) shown in the
''' form, or opened in the browser.
''' </summary>
Public Class SitiWeb

    ''' <summary>
    ''' The supplier card the site comes from.
    ''' </summary>
    Protected Overridable Function Scheda() As Form
        Return SchedaFornitore
    End Function

    Private Sub SitiWeb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = CampoDi(Scheda(), "TextBox6").Text
        Naviga()
    End Sub

    Private Sub Naviga()
        If TextBox1.Text.Trim <> "" Then WebBrowser1.Navigate(TextBox1.Text.Trim)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Naviga()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text.Trim <> "" Then Process.Start(TextBox1.Text.Trim)
    End Sub

End Class
