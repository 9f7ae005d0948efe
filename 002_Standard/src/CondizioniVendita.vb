''' <summary>
''' The sale of the glasses shown on the client card: the client and the frame's barcode, which
''' VENDITA hands to Vendita (it takes them while this form is open).
''' </summary>
Public Class CondizioniVendita

    ' The client card that opened the form (zSchedaCliente on the MySQL server).
    Private ReadOnly SchedaCliente As SchedaCliente = Global.Standard.SchedaCliente.Aperta

    Private Sub CondizioniVendita_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principale.Audio("Open")
        TextBox4.Text = SchedaCliente.TextBox35.Text
        TextBox1.Text = SchedaCliente.TextBox1.Text & " " & SchedaCliente.TextBox2.Text
        TextBox2.Text = SchedaCliente.TextBox46.Text
        TextBox3.Text = SchedaCliente.TextBox12.Text & " " & SchedaCliente.TextBox13.Text
        TextBox19.Text = SchedaCliente.TextBox19.Text
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Principale.Audio("Click")
        Vendita.Close()
        Vendita.MdiParent = Principale
        Vendita.Show()
    End Sub

End Class
