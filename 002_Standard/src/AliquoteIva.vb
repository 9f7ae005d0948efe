Imports System.Data.Common

''' <summary>
''' The four VAT rates of OpzioniIva row 0, which Principale offers to every document. They are
''' read from the remote database when the accounting runs on it (TextBoxiContabilità not "0"),
''' else from Database.mdb, and saved to Database.mdb, which the start reads, and to the remote
''' database too in that mode.
''' </summary>
Public Class AliquoteIva

    ' Where the rates are shown from and the change is logged: the remote database in its mode.
    Private Function Connessione() As DbConnection
        Return If(Principale.TextBoxiContabilità.Text = "0", ConnessioneAccess(), ConnessioneMySql())
    End Function

    Private Sub AliquoteIva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0
        Dim riga As DataRow = LeggiRighe(Connessione(), "SELECT IVA1,IVA2,IVA3,IVA4 FROM OpzioniIva WHERE ID=0").Rows(0)
        TextBox1.Text = riga(0).ToString
        TextBox2.Text = riga(1).ToString
        TextBox3.Text = riga(2).ToString
        TextBox4.Text = riga(3).ToString
L0:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo L0
        Dim aliquote() As Object = {TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text}
        Dim SQL As String = "UPDATE OpzioniIva SET IVA1=@p0, IVA2=@p1, IVA3=@p2, IVA4=@p3 WHERE ID=0"
        EseguiComando(ConnessioneAccess(), SQL, aliquote)
        If Principale.TextBoxiContabilità.Text <> "0" Then EseguiComando(ConnessioneMySql(), SQL, aliquote)
        RegistraOperazione(Connessione(), "Modificate le aliquote Iva: " & String.Join(" ", aliquote))

        ' Principale reads the rates again as its start does, so new documents offer them at once.
        Principale.AggiornaIva()
        MsgBox("Le aliquote Iva sono state salvate.", MsgBoxStyle.Information)
        Close()
L0:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
