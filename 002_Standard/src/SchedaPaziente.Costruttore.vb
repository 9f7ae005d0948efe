' Sets up the patient form's two Jet OLE DB connections, one to the database path in
' Principale.TextBox5 as read at construction and one to Prontuario.mdb in the startup folder, and
' disposes designer components.
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form

    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")
    Dim objConnectionProntuario As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\Prontuario.mdb;Persist Security Info=False")
    Dim ID As Integer = 0
    Dim TESSERA As Integer = 1
    Dim NomePatologia As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so base form cleanup happens even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
