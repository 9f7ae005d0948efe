' Fills the fidelity-card form's combo boxes: card codes and holder names from a Jet database,
' plus fixed lists for reference, type and operation. riempiTESSERE opens the shared connection,
' counts the cards and reads each card's Codice and IDCliente. For every card whose IDCliente
' matches an Anagrafica row, it adds the code and the holder's "Cognome Nome" side by side, then
' closes the connection.
Imports System.Data.OleDb

Partial Public Class TessereFidelity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The database path is taken from Principale.TextBox5 once, when this form is created, so
    ''' later edits to that text box do not change this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim NUMEROCARTA As String

#Region "Inizializza"
    Private Sub riempiTESSERE()
        Me.ComboBox4.Items.Clear()
        Me.ComboBox5.Items.Clear()
        Dim contatore As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'costrutto per selezionare IDClienti codici delle tessere
        Dim SQL, SQLc As String
        SQLc = "SELECT count(*) FROM TessereFidelity"
        Dim objCommand As New OleDbCommand(SQLc, objConnection)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader
        objReader.Read()
        ' This count sets how many times the loop below calls reader.Read, one call per card row.
        Dim ContaRec As Integer = objReader(0)
        objReader.Close()

        If ContaRec > 0 Then
            SQL = "SELECT Codice,IDCliente FROM TessereFidelity"

            Dim cmd As New OleDbCommand(SQL, objConnection)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()

            For i As Integer = 0 To ContaRec - 1
                reader.Read()
                SQL = "SELECT count(*) FROM Anagrafica WHERE ID=?"
                Dim cmd1 As New OleDbCommand(SQL, objConnection)
                cmd1.Parameters.AddWithValue("?", reader(1))
                Dim reader1 As OleDbDataReader = cmd1.ExecuteReader()
                reader1.Read()
                contatore = reader1(0)
                reader1.Close()
                ' Cards with no matching Anagrafica row are skipped, so ComboBox4 and ComboBox5
                ' always grow together and keep the same index; for example, 3 cards with one
                ' unmatched give 2 items in each.
                If contatore > 0 Then
                    Me.ComboBox4.Items.Add(reader(0).ToString)
                    SQL = "SELECT Cognome,Nome FROM Anagrafica WHERE ID=?"
                    Dim cmd2 As New OleDbCommand(SQL, objConnection)
                    cmd2.Parameters.AddWithValue("?", reader(1))
                    Dim reader2 As OleDbDataReader = cmd2.ExecuteReader()
                    reader2.Read()
                    Me.ComboBox5.Items.Add(reader2(0).ToString + " " + reader2(1).ToString)
                    reader2.Close()
                End If
            Next
            reader.Close()
        Else
            ' With no cards both boxes are disabled, and nothing in this method enables them
            ' again.
            ComboBox4.Enabled = False
            ComboBox5.Enabled = False
        End If
        ' Shows how many card holders were listed, which can be lower than ContaRec.
        Me.Label22.Text = Me.ComboBox5.Items.Count

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub riempiRIFERIMENTO()
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add("PRODOTTI")
        Me.ComboBox1.Items.Add("SERVIZI")
        Me.ComboBox1.Items.Add("BONUS")
        Me.ComboBox1.Items.Add("SPECIAL")
        ' Each fixed list starts with its first item selected.
        Me.ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub riempiTIPOLOGIA()
        Me.ComboBox2.Items.Clear()
        Me.ComboBox2.Items.Add("GOLD")
        Me.ComboBox2.Items.Add("SILVER")
        Me.ComboBox2.Items.Add("IVORY")
        Me.ComboBox2.Items.Add("STAR")
        Me.ComboBox2.SelectedIndex = 0
    End Sub

    Private Sub riempiOPERAZIONI()
        Me.ComboBox3.Items.Clear()
        Me.ComboBox3.Items.Add("AUMENTA")
        Me.ComboBox3.Items.Add("SCALA")
        Me.ComboBox3.Items.Add("SCARICA")
        Me.ComboBox3.SelectedIndex = 0
    End Sub

#End Region

End Class
