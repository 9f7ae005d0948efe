' Each time the form is shown, it counts the users marked active in the Jet database whose file
' path is in Principale.TextBox5, then closes itself. With no active users it opens InsUtente
' inside Principale. With exactly one it labels the session Amministratore and enables the main
' menus.
Imports System.Data.OleDb

Public Class Controllo_Amministratore
    ''' <summary>
    ''' The path is read from TextBox5 only when this form instance is created, so the path must be
    ''' set before then.
    ''' </summary>
    Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub Controllo_Amministratore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub Controllo_Amministratore_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim dbComm As New OleDbCommand

        ' Opening only a closed connection avoids an error when the connection is already open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Attribuisco all'OledbCommand la Connection già aperta
        dbComm.Connection = objConnection

        'Conto gli utenti attivi
        Dim strSelezioneProgressivo As String = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim ssp As New OleDbCommand(strSelezioneProgressivo, objConnection)
        Dim lettore = ssp.ExecuteReader
        lettore.Read()
        ' count(*) always yields a single row, so the first column of that row is the total.
        Dim num As Integer = lettore(0)
        lettore.Close()

        ' Zero active users means no account exists yet, so the user-entry form is shown as an MDI
        ' child instead.
        If num = 0 Then
            InsUtente.MdiParent = Principale
            InsUtente.Show()
            Me.Close()
        Else
            ' With two or more active users, nothing on Principale is changed before closing.
            If num = 1 Then
                Principale.TextBox1.Text = "Amministratore"
                Principale.ToolStripMenuItem48.Enabled = True
                Principale.ToolStripMenuItem49.Enabled = True
                Principale.ToolStripMenuItem50.Enabled = True
                Principale.ToolStripMenuItem51.Enabled = True
                Principale.ToolStripMenuItem52.Enabled = True
                Principale.ToolStripMenuItem53.Enabled = True
                Principale.ToolStripMenuItem57.Enabled = True
                Principale.ElencoUtentiToolStripMenuItem.Enabled = True
                Principale.ToolStripMenuItem47.Enabled = False
                Principale.ClientiToolStripMenuItem.Enabled = True
                Principale.MerceToolStripMenuItem.Enabled = True
                Principale.MagazzinoToolStripMenuItem.Enabled = True
                Principale.OrdinazioniToolStripMenuItem.Enabled = True
                Principale.ToolStripMenuItem5.Enabled = True
                Principale.FatturazioneToolStripMenuItem1.Enabled = True
                Principale.ScadenzarioToolStripMenuItem1.Enabled = True
                Principale.DatiInterniToolStripMenuItem.Enabled = True
                Principale.ToolStripMenuItem54.Enabled = True
                Me.Close()
            End If
            Me.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
End Class
