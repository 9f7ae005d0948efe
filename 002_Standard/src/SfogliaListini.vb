Imports System.Data.OleDb

''' <summary>
''' Sfoglia Listini: the suppliers' price lists that Aggiornamento Listini puts in Listini
''' (Upgrade.mdb), a row for each item, its columns in the table's order, as the forms that take
''' the chosen row read them by position (1 CODBAR, 9 CODEST, 10 PrezzoA).
''' </summary>
Public Class SfogliaListini

    Private Sub SfogliaListini_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        DataGridView1.DataSource = LeggiRighe(New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb;Persist Security Info=False"), "SELECT * FROM Listini ORDER BY Fornitore,Linea,Modello")
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
