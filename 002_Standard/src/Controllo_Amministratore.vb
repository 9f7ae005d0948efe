Imports System.Data.OleDb
Public Class Controllo_Amministratore

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the database
    ''' path in Principale.TextBox5, so a later edit of that box does not change this instance's
    ''' connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub Controllo_Amministratore_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The number of active users decides the outcome: none leads to user entry, exactly one
    ''' enables the administrator menus, and two or more just close the form.
    ''' </summary>
    Private Sub Controllo_Amministratore_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Dim Sql As String
        Dim maxi As Int32
        Dim objCommand As New OleDbCommand
        ' The connection is a field, so it is opened only if it is still closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection
        Sql = "SELECT count(*) FROM Utente WHERE Attivo='SI'"

        Dim objComando As New OleDbCommand(Sql, objConnection)
        Dim objLettore As OleDbDataReader = objComando.ExecuteReader
        objLettore.Read()
        ' The count is converted implicitly to Int32.
        maxi = objLettore(0)
        objLettore.Close()
        ' With no active user, InsUtente opens as an MDI child of Principale.
        If maxi = 0 Then
            InsUtente.MdiParent = Principale
            InsUtente.Show()
            Me.Close()
        Else
            ' With exactly one active user, that user is treated as "Amministratore", and every
            ' listed menu except ToolStripMenuItem47 is enabled.
            If maxi = 1 Then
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

        ' Me.Close does not leave the sub, so this step still runs on every branch.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

End Class
