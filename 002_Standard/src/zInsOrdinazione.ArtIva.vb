' Looks up the CONTENUTO value for the code chosen in ComboBox6 from the ARTIVA table and shows it
' in TextBox13, using the form's shared MySQL connection. Clicking an empty grid shows a hint on
' how to add rows.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Convert
Imports MySql.Data.MySqlClient
Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' Opens the shared connection only if it is closed; the Finally block closes it again.
        If Me.objConnection.State = ConnectionState.Closed Then Me.objConnection.Open()
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader = Nothing
        Dim t11 As String
        t11 = ComboBox6.Text
        cmd = New MySqlCommand("SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva", objConnection)
        cmd.Parameters.AddWithValue("@artiva", t11)
        Try
            dr = cmd.ExecuteReader
            dr.Read()
            TextBox13.Text = dr(0).ToString
        Finally
            ' The reader is closed before the connection that it reads from.
            If dr IsNot Nothing Then dr.Close()
            If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
        End Try
    End Sub

    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.Click
        ' The hint appears only while the grid has no rows.
        If DataGridView1.RowCount = 0 Then MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", vbInformation)
    End Sub

End Class
