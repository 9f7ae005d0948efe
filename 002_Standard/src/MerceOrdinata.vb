Imports System.Data.Common
Imports System.IO

''' <summary>
''' Merce Ordinata: the goods ordered to the suppliers (MerceOrdinata, which InsOrdinazione and
''' RevOrdinazione write for a confirmed order), each with its order and supplier, and the delivery
''' of the one picked. zMerceOrdinata does the same on the remote database.
''' </summary>
Public Class MerceOrdinata

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    Private Sub MerceOrdinata_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempimerce()
    End Sub

    ''' <summary>
    ''' One row per good of an order still in Ordinazioni, those to be delivered first; each row's
    ''' Tag keeps the good's ID.
    ''' </summary>
    Private Sub riempimerce()
        On Error GoTo errore
        DataGridView1.Rows.Clear()
        Dim sql As String = "SELECT m.ID,o.Numero,o.Anno,c.RagSociale,c.Cognome,c.Nome,m.Descrizione,m.Qta,m.DataOrdinazione,m.DataPrevista,m.Consegnata FROM (MerceOrdinata m INNER JOIN Ordinazioni o ON m.IDOrdinazione=o.ID) LEFT JOIN ClienteOrdinazione c ON c.Fattura=o.ID ORDER BY m.Consegnata,m.DataPrevista,m.ID"
        For Each rs As DataRow In LeggiRighe(Connessione(), sql).Rows
            Dim fornitore As String = rs(3).ToString
            If fornitore = "" Then fornitore = rs(4).ToString & " " & rs(5).ToString
            Dim riga As Integer = DataGridView1.Rows.Add(rs(1) & "/" & rs(2), fornitore, rs(6).ToString, rs(7).ToString, Format(rs(8), "dd/MM/yyyy"), Format(rs(9), "dd/MM/yyyy"), rs(10).ToString)
            DataGridView1.Rows(riga).Tag = rs(0)
        Next
        Exit Sub
errore:
        registraerrore()
    End Sub

    ''' <summary>
    ''' The good picked in the list is delivered today.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo errore
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        EseguiComando(Connessione(), "UPDATE MerceOrdinata SET Consegnata='SI',DataConsegna=@p0 WHERE ID=@p1", Date.Today, DataGridView1.CurrentRow.Tag)
        riempimerce()
        Exit Sub
errore:
        registraerrore()
    End Sub

    Private Sub registraerrore()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

End Class
