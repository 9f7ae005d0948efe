Imports System.Data.Common

''' <summary>
''' Archivio Operazioni: the log that the program's saves, log-ins and log-outs write to Operazioni
''' (date, time, what was done, by whom), the latest first. zArchivioOperazioni does the same on the
''' MySQL server.
''' </summary>
Public Class ArchivioOperazioni

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    Private Sub ArchivioOperazioni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        MostraOperazioni(DataGridView1, LeggiRighe(Connessione(), "SELECT Data,Ora,Testo,Utente FROM Operazioni ORDER BY ID DESC"))
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    ''' <summary>
    ''' Rows of Operazioni (Data, Ora, Testo, Utente) shown in the grid: the date without its time, the text widest.
    ''' </summary>
    Friend Shared Sub MostraOperazioni(ByVal griglia As DataGridView, ByVal righe As DataTable)
        griglia.DataSource = righe
        For Each colonna As DataGridViewColumn In griglia.Columns
            colonna.AutoSizeMode = If(colonna.Name = "Testo", DataGridViewAutoSizeColumnMode.Fill, DataGridViewAutoSizeColumnMode.AllCells)
        Next
        griglia.Columns("Data").DefaultCellStyle.Format = "d"
    End Sub

End Class
