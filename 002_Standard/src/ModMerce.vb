Imports System.Data.Common

''' <summary>
''' Modifica Merce: an item found by its barcode (as Marketing hands it on) or, on Enter, by its
''' internal code, its data changed and saved over it (Merci.ScriviMerce). zModMerce works on the
''' MySQL server. EliminaMerce shows the item the same way and deletes it.
''' </summary>
Public Class ModMerce

    Protected IDMerce As Object
    Dim FornitoriID As New List(Of Integer)

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    Private Sub ModMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        For Each riga As DataRow In LeggiRighe(Connessione(), "SELECT ID,NomeMerce FROM Fornitori").Rows
            FornitoriID.Add(riga(0))
            ComboBox2.Items.Add(riga(1).ToString)
        Next
        ComboBox4.Items.AddRange({Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text})
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Cerca("CODBAR", TextBox1.Text)
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then Cerca("CODINT", TextBox2.Text)
    End Sub

    ''' <summary>
    ''' The item whose code (the column campo) is codice, shown; a code Merce does not hold leaves the
    ''' item shown as it is, so its own codes can be changed.
    ''' </summary>
    Private Sub Cerca(ByVal campo As String, ByVal codice As String)
        On Error GoTo Errore
        Dim trovato As Object = LeggiValore(Connessione(), "SELECT ID FROM Merce WHERE " & campo & "=@p0 AND " & campo & "<>''", codice)
        If trovato IsNot Nothing Then
            IDMerce = trovato
            MostraMerce(Connessione(), Me, IDMerce)
            Button1.Enabled = True
        End If
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        Conferma(Connessione())
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Protected Overridable Sub Conferma(ByVal cn As DbConnection)
        ScriviMerce(cn, Me, If(ComboBox2.SelectedIndex < 0, -1, FornitoriID(ComboBox2.SelectedIndex)), IDMerce)
        RegistraOperazione(cn, "Modificata Merce: " & TextBox1.Text & " " & TextBox3.Text)
        MsgBox("La merce è stata modificata.")
    End Sub

End Class
