' Looks up loyalty cards in an OLE DB database by card code and shows each card's point counts and
' owner. A code is either typed into TextBox1 and confirmed with Enter, or copied from
' SchedaCliente when the form opens from the customer sheet. In both cases the rows with that code
' in TessereFidelity are counted first, and only an exact single match lets caricadatifidelity
' fill the boxes and read the owner's name from Anagrafica. Every step shares objConnection,
' opening it only when closed and closing it when open.
Imports System.Data.OleDb
Partial Public Class TessereFidelity
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only digits, Enter (13), Backspace (8) and comma (44) reach the box. Setting Handled
        ' swallows any other key, so the card code stays numeric apart from commas.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 13 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        Else
            ' Enter starts the lookup. Other accepted keys just edit the code.
            If Asc(e.KeyChar) = 13 Then
                If objConnection.State = 0 Then objConnection.Open()
                Dim strSQL As String, objCommand As OleDbCommand, objReader As OleDbDataReader, ConteggioMagazzino As Integer
                ' Counting first rejects a missing code, and also a code stored more than once,
                ' before any data is loaded.
                strSQL = "SELECT count(*) FROM TessereFidelity WHERE CODICE=?"
                objCommand = New OleDbCommand(strSQL, objConnection)
                objCommand.Parameters.AddWithValue("@CODICE", TextBox1.Text)
                objReader = objCommand.ExecuteReader
                objReader.Read()
                ConteggioMagazzino = objReader.Item(0)
                objReader.Close()
                ' A count of 1 loads the card. A count of 0 or 2 hides GroupBox1, so a card shown
                ' earlier does not stay visible under a wrong code.
                If ConteggioMagazzino = 1 Then
                    caricadatifidelity()
                    ComboBox4.Text = ""
                    ComboBox5.Text = ""
                Else
                    GroupBox1.Visible = False
                End If
                ' On the loading path caricadatifidelity has already closed the connection in its
                ' Finally block, so this close acts only when nothing was loaded.
                If objConnection.State = 1 Then objConnection.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the card boxes from the single TessereFidelity row for TextBox1's code, then titles
    ''' GroupBox1 and Label23 with the owner's surname and name. It relies on its callers' count
    ''' check, because Read's result is never tested, and it always leaves the shared connection
    ''' closed.
    ''' </summary>
    Private Sub caricadatifidelity()
        ' Keeps the typed code with each single quote doubled.
        NUMEROCARTA = TextBox1.Text.Replace("'", "''")
        If objConnection.State = 0 Then objConnection.Open()
        Dim strSQL As String, objCommand As OleDbCommand, objReader As OleDbDataReader
        strSQL = "SELECT * FROM TessereFidelity WHERE CODICE=?"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@CODICE", TextBox1.Text)
        Dim objReader2 As OleDbDataReader = Nothing
        Try
            objReader = objCommand.ExecuteReader
            objReader.Read()
            Dim cliente As Integer, DataEmissione As Date
            ' Column 2 holds the owner's Anagrafica ID, which is used by the second query.
            cliente = objReader.Item(2)
            DataEmissione = objReader.Item(3)
            ' A null point count shows as 0, the column's default.
            TextBox2.Text = Val(objReader.Item(4).ToString)
            ' Val reads only a leading number and takes a period as the decimal sign. For example,
            ' "7.5" gives 7.5, but "7,5" gives 7.
            TextBox3.Text = Val(objReader.Item(5).ToString)
            TextBox4.Text = Val(objReader.Item(6).ToString)
            TextBox5.Text = Val(objReader.Item(7).ToString)
            TextBox6.Text = Val(objReader.Item(8).ToString)
            TextBox7.Text = Val(objReader.Item(9).ToString)
            TextBox8.Text = Val(objReader.Item(10).ToString)
            ' Columns 11 to 13 go to TextBox10 to TextBox12, so TextBox9 is not filled here.
            TextBox10.Text = Val(objReader.Item(11).ToString)
            TextBox11.Text = Val(objReader.Item(12).ToString)
            TextBox12.Text = Val(objReader.Item(13).ToString)
            ' totali runs only after all ten point boxes hold their new values.
            totali()
            objReader.Close()

            ' The connection is normally still open at this point. The check reopens it only if
            ' something closed it.
            If objConnection.State = 0 Then objConnection.Open()
            ' cliente is an Integer, so the concatenated text is only digits.
            strSQL = "SELECT Cognome,Nome FROM Anagrafica WHERE ID=" & cliente & ""
            Dim objCommand2 As OleDbCommand
            objCommand2 = New OleDbCommand(strSQL, objConnection)
            objReader2 = objCommand2.ExecuteReader
            ' If no Anagrafica row has that ID, Read returns False and reading Item throws. The
            ' Finally block still closes both readers and the connection.
            objReader2.Read()

            GroupBox1.Text = "Tessera di " & objReader2.Item(0).ToString & " " & objReader2.Item(1).ToString
            Label23.Text = objReader2.Item(0).ToString & " " & objReader2.Item(1).ToString

            objReader2.Close()
            GroupBox1.Visible = True
        Finally
            ' Runs on success and when an exception leaves the Try block, closing whichever
            ' readers are still open.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objReader2 IsNot Nothing AndAlso Not objReader2.IsClosed Then objReader2.Close()
            If objConnection.State = 1 Then objConnection.Close()
        End Try
    End Sub


    Private Sub TessereFidelity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>
    ''' Runs once the form is displayed. It fills the combo lists first, so they are ready before
    ''' any card is loaded.
    ''' </summary>
    Private Sub TessereFidelity_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        riempiRIFERIMENTO()
        riempiTIPOLOGIA()
        riempiOPERAZIONI()
        riempiTESSERE()
        Label23.Text = ""
        ' Only when opened from the customer sheet is the card code taken from SchedaCliente and
        ' looked up at once. It uses the same count-then-load steps as pressing Enter.
        If Principale.BoxTessereFidelity.Text = "SchedaCliente" Then
            TextBox1.Text = SchedaCliente.TextBox49.Text
            If objConnection.State = 0 Then objConnection.Open()
            Dim strSQL As String, objCommand As OleDbCommand, objReader As OleDbDataReader, ConteggioMagazzino As Integer
            strSQL = "SELECT count(*) FROM TessereFidelity WHERE CODICE=?"
            objCommand = New OleDbCommand(strSQL, objConnection)
            objCommand.Parameters.AddWithValue("@CODICE", TextBox1.Text)
            objReader = objCommand.ExecuteReader
            objReader.Read()
            ConteggioMagazzino = objReader.Item(0)
            objReader.Close()
            If ConteggioMagazzino = 1 Then
                caricadatifidelity()
                ComboBox4.Text = ""
                ComboBox5.Text = ""
            Else
                GroupBox1.Visible = False
            End If
            ' caricadatifidelity closes the connection itself, so this close matters only when the
            ' count is not 1.
            If objConnection.State = 1 Then objConnection.Close()
        End If
    End Sub
End Class
