Imports System.Data.Common
Imports System.Data.OleDb

''' <summary>
''' Opzioni > Database > Sincronizza: another copy of the shop's database (the one of another station,
''' a copy carried on a pen drive) brought into step with this one: its clients that this database
''' lacks (by company name, surname and name) are added here, with all their data.
''' </summary>
Public Class SincronizzaDB

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Button2.Enabled = TextBox1.Text.Trim <> ""
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo Errore
        If Not IO.File.Exists(TextBox1.Text) Then
            MsgBox("Il database scelto non esiste.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim altro As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox1.Text & ";Persist Security Info=False")
        Dim clienti As DataTable = LeggiRighe(altro, "SELECT * FROM Anagrafica")
        Dim presenti As New HashSet(Of String)(LeggiRighe(ConnessioneAccess(), "SELECT RagioneSociale,Cognome,Nome FROM Anagrafica").Rows.Cast(Of DataRow).Select(Function(r) Chiave(r)))
        Dim colonne As String() = clienti.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(Function(c) c <> "ID").ToArray()
        Dim aggiunti As Integer = 0
        For Each cliente As DataRow In clienti.Rows
            If presenti.Add(Chiave(cliente)) Then
                EseguiComando(ConnessioneAccess(), "INSERT INTO Anagrafica (" & String.Join(",", colonne) & ") VALUES (" & Segnaposti(colonne.Length) & ")", colonne.Select(Function(c) cliente(c)).ToArray())
                aggiunti += 1
            End If
        Next
        RegistraOperazione(ConnessioneAccess(), "Sincronizzato il database con " & TextBox1.Text & ": " & aggiunti & " clienti aggiunti")
        MsgBox("Sincronizzazione terminata." & vbCr & aggiunti & " clienti aggiunti.", MsgBoxStyle.Information)
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    ''' <summary>
    ''' What tells one client from another in both databases: company name, surname and name.
    ''' </summary>
    Private Shared Function Chiave(ByVal cliente As DataRow) As String
        Return String.Join("|", {"RagioneSociale", "Cognome", "Nome"}.Select(Function(c) cliente(c).ToString.Trim.ToUpper))
    End Function

End Class
