Imports System.Data.Common

''' <summary>
''' Anagrafiche > Tessere Fidelity > Anagrafica Tessere: every fidelity card (TessereFidelity, given
''' to a client by the client's card) with its holder, its date and the points it holds, summed by
''' type as Gestione Tessere sums them; the box searches the holder or the code.
''' zAnagraficaFidelity is the same register on the MySQL server.
''' </summary>
Public Class AnagraficaFidelity

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    Private Sub AnagraficaFidelity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0
        ' The holders by ID: IDCliente is text in TessereFidelity, the ID of Anagrafica a number.
        Dim clienti As New Dictionary(Of String, String)
        For Each r As DataRow In LeggiRighe(Connessione(), "SELECT ID,Cognome,Nome FROM Anagrafica").Rows
            clienti(r(0).ToString) = r(1).ToString & " " & r(2).ToString
        Next
        Dim elenco As New DataTable
        For Each colonna As String In {"Codice", "Cliente", "Emessa il", "GOLD", "SILVER", "IVORY", "STAR"}
            elenco.Columns.Add(colonna)
        Next
        For Each r As DataRow In LeggiRighe(Connessione(), "SELECT Codice,IDCliente,DataIN,PuntiA1,PuntiA2,PuntiA3,PuntiA4,PuntiA5,PuntiA6,PuntiA7,PuntiA8,PuntiA9,PuntiA10 FROM TessereFidelity ORDER BY Codice").Rows
            Dim punti(9) As Integer
            For i As Integer = 0 To 9
                If Not IsDBNull(r(3 + i)) Then punti(i) = r(3 + i)
            Next
            Dim cliente As String = ""
            clienti.TryGetValue(r(1).ToString, cliente)
            ' Products, services and bonus give the GOLD, SILVER and IVORY points; STAR is the tenth.
            elenco.Rows.Add(r(0).ToString, cliente, If(IsDBNull(r(2)), "", CDate(r(2)).ToShortDateString), punti(0) + punti(3) + punti(6), punti(1) + punti(4) + punti(7), punti(2) + punti(5) + punti(8), punti(9))
        Next
        DataGridView1.DataSource = elenco
        Label3.Text = elenco.Rows.Count
        Exit Sub
L0:
        SegnalaErrore(Me.Name)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim elenco As DataTable = DataGridView1.DataSource
        If elenco Is Nothing Then Exit Sub
        Dim testo As String = TextBox1.Text.Replace("'", "''")
        elenco.DefaultView.RowFilter = "Cliente LIKE '%" & testo & "%' OR Codice LIKE '%" & testo & "%'"
        Label3.Text = elenco.DefaultView.Count
    End Sub

End Class
