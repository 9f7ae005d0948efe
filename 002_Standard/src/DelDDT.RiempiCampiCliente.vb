' Loads the customer details saved with a DDT record into the form, and keeps the related controls
' in step as the user edits. riempicampicliente finds the DDT ID from the number, year and
' numbering combo boxes, then reads the matching ClienteDDT row into the text boxes and radio
' buttons. The two name boxes' change handlers call controlloradiobutton, which shows or hides the
' header choice. Other handlers enable buttons or call riempidaticlienti and riempicombofatture.
' The shared objConnection is opened on demand and closed after each load.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    Private Sub riempicampicliente()
        ' Any failure jumps to lbl_err, such as non-numeric combo text in CInt or a lookup that
        ' finds no row.
        On Error GoTo lbl_err
        Dim querysel As New System.Data.OleDb.OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim selezioneclientediddt As String
        Dim queryidprev As OleDbCommand
        Dim objDataReaderidprev As OleDbDataReader
        Dim iddel As Integer

        Dim queryid As String
        Dim objCommandid As System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        querysel.Connection = objConnection
        queryid = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommandid = New System.Data.OleDb.OleDbCommand(queryid, objConnection)
        objCommandid.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommandid.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommandid.Parameters.AddWithValue("?", ComboBox10.Text)
        objDataReaderidprev = objCommandid.ExecuteReader
        ' The result of Read is not checked, so when no DDT matches, Item(0) raises an error that
        ' ends in the handler below.
        objDataReaderidprev.Read()
        iddel = objDataReaderidprev.Item(0)
        objDataReaderidprev.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The customer row is matched on its Fattura column equal to the DDT ID. iddel is an
        ' Integer, so it is concatenated as a plain number.
        selezioneclientediddt = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & iddel & ""
        queryidprev = New System.Data.OleDb.OleDbCommand(selezioneclientediddt, objConnection)
        objDataReader = queryidprev.ExecuteReader
        objDataReader.Read()
        TextBox20.Text = objDataReader.Item(0).ToString
        TextBox19.Text = objDataReader.Item(1).ToString
        TextBox21.Text = objDataReader.Item(2).ToString
        ' Reader indexes follow the SELECT order, not the order of the boxes. Item(6) is Città and
        ' goes to TextBox3, and Item(3) is Via and goes to TextBox4.
        TextBox3.Text = objDataReader.Item(6).ToString
        TextBox4.Text = objDataReader.Item(3).ToString
        TextBox5.Text = objDataReader.Item(4).ToString
        TextBox7.Text = objDataReader.Item(5).ToString
        TextBox18.Text = objDataReader.Item(9).ToString
        TextBox8.Text = objDataReader.Item(7).ToString
        TextBox9.Text = objDataReader.Item(8).ToString
        TextBox22.Text = objDataReader.Item(10).ToString

        ' An Intestazione of "R" selects RadioButton1. Any other value, including a null that
        ' ToString turns into "", selects RadioButton2.
        If objDataReader.Item(11).ToString = "R" Then RadioButton1.Checked = True Else RadioButton2.Checked = True

        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' The normal path also falls through this label, but Err.Number is then 0, so nothing runs.
lbl_err:
        If Err.Number <> 0 Then
            ' An error can happen while either reader is still open, so each one is closed only if
            ' it exists and is open.
            If objDataReaderidprev IsNot Nothing AndAlso Not objDataReaderidprev.IsClosed Then objDataReaderidprev.Close()
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsolog As String = Application.StartupPath & "\Error.log"
            ' AppendAllText creates Error.log in the startup folder if it is missing, and adds one
            ' line per error.
            File.AppendAllText(percorsolog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else
        End If
    End Sub
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        ' The check runs again after riempidaticlienti refreshes the data. Button6 is enabled only
        ' when the grid has rows and ComboBox4 has text.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If

    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' There are three cases. If all three name boxes are filled, the choice is shown. If TextBox20
    ''' is filled but another box is empty, the choice is hidden and forced to RadioButton1.
    ''' Otherwise, for example when TextBox20 is empty, it is hidden and forced to RadioButton2.
    ''' </summary>
    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            ' A hidden choice still gets a value, so a saved record always carries one of the two
            ' options.
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' A change of numbering reloads the document-number list through riempicombofatture.
        riempicombofatture()
    End Sub
End Class
