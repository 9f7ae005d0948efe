Imports System.Data.Common

''' <summary>
''' Inserisci Magazzino: a new warehouse written to Magazzino with its address, contacts and note
''' (the note in Nota1-Nota4, as ModMagazzino splits it). zInsMagazzino does the same on the MySQL
''' server. Opened from the menus and from the goods load while no warehouse exists.
''' </summary>
Public Class InsMagazzino

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Nome is the required field, so Save is enabled only while it has text.
        Button1.Enabled = TextBox1.Text.Trim <> ""
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        For Each casella As TextBox In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12}
            casella.Text = ""
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        Dim cn As DbConnection = Connessione()
        Dim valori As Object() = New Object() {TextBox1.Text.Trim, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox6.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text}.Concat(DividiNote(TextBox12.Text)).ToArray()
        EseguiComando(cn, "INSERT INTO Magazzino (Nome,Citta,Via,N,Cap,Provincia,Stato,Tel,Fax,Cel,Mail,Nota1,Nota2,Nota3,Nota4) VALUES (" & Segnaposti(15) & ")", valori)
        RegistraOperazione(cn, "Inserito il magazzino: " & TextBox1.Text)
        MsgBox("Il nuovo magazzino è stato salvato.", MsgBoxStyle.OkOnly)
        Button2.PerformClick()
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
