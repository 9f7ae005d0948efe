' Opens the SchedaCliente form from the row selected in DataGridView1 and handles the delete
' button. Button5 and a double click on a grid cell both lead to ApriSchedaCliente. It first
' writes a line to the Operazioni table through the shared objConnection, then sets flags on
' Principale and in AperturaCliente. Finally it shows SchedaCliente as an MDI child and closes
' this form.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Microsoft
Imports Microsoft.Office.Interop
Imports System.Drawing.Font
Imports System.Drawing.FontFamily
Imports System.Windows
Imports System.IO

Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Principale.Audio("Click")
        ApriSchedaCliente()
    End Sub
    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        Principale.Audio("Click")
        ApriSchedaCliente()
    End Sub
    Private Sub ApriSchedaCliente()

        ' The connection is opened only if it is closed, and it is closed again right after the
        ' insert, so it is open only while the log line is written.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQLstringOPE As String
        Dim cmbOPECommand, cmbOPECommand1 As OleDbCommand
        Dim cmbOPEResults As OleDbDataAdapter

        Dim AutoreSQL As String
        AutoreSQL = Principale.TextBox6.Text
        Dim TestoSQL As String
        ' The log text joins grid columns 1, 2 and 3 of the current row with spaces.
        TestoSQL = "Aperta La Scheda Cliente " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString & " " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value.ToString & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value.ToString
        SQLstringOPE = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        cmbOPECommand1 = New OleDbCommand(SQLstringOPE, objConnection)
        ' OleDb binds the ? placeholders by position, so these four AddWithValue calls must keep
        ' the order of Data, Ora, Testo, Utente.
        cmbOPECommand1.Parameters.AddWithValue("?", CStr(Now.Date))
        ' The hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        cmbOPECommand1.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
        cmbOPECommand1.Parameters.AddWithValue("?", TestoSQL)
        cmbOPECommand1.Parameters.AddWithValue("?", AutoreSQL)
        cmbOPEResults = CType(cmbOPECommand1.ExecuteScalar, OleDbDataAdapter)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If DataGridView1.CurrentRow.Index > -1 Then
            Principale.TextSchedaCli.Text = "1"
            AperturaCliente = 1
            ' Closing the default instance first means the next reference to SchedaCliente creates
            ' a new form, which is then attached to Principale and shown.
            SchedaCliente.Close()
            SchedaCliente.MdiParent = Principale
            SchedaCliente.Show()
            Me.Close()
        End If
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Principale.Audio("Click")
        ' eliminaselezionato is called only when the grid holds at least one row.
        If DataGridView1.RowCount > 0 Then
            eliminaselezionato()
        End If
    End Sub
End Class
