Imports System.Data.Common

''' <summary>
''' Elenco Utenti: the program's users (Utente) with their role, contacts and state, the password
''' left out. zElencoUtenti does the same on the MySQL server.
''' </summary>
Public Class ElencoUtenti

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    Private Sub ElencoUtenti_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        DataGridView1.DataSource = LeggiRighe(Connessione(), "SELECT Nome,Cognome,Ruolo,Indirizzo,Telefono,Cellulare,Attivo FROM Utente ORDER BY ID")
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
