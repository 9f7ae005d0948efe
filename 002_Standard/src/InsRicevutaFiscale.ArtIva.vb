' Fills TextBox13 with the CONTENUTO value of the ARTIVA row matching the ComboBox6 text whenever
' the selection changes, opening the shared connection if closed and closing it afterwards.
Imports System.Data.OleDb

Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private ARTIVA As Object

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim txt As String
        txt = Me.ComboBox6.Text
        Dim SQL = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        objCommand = New OleDbCommand(SQL, objConnection)
        ' OleDb binds parameters by position, so the name given here does not matter.
        objCommand.Parameters.AddWithValue("?", txt)
        objReader = objCommand.ExecuteReader()
        ' With no matching row, TextBox13 keeps its previous text.
        If objReader.Read() Then
            TextBox13.Text = objReader.Item(0).ToString()
        End If
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
