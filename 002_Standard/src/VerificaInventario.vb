' Lets the user pick an inventory base list and a control list, kept in an Access database reached
' through OleDb, and shows the base list's items in a grid. On Shown, the two combo boxes are
' filled from the list tables. Each list row is also cached in a 2D array, so combo index r and
' array row r describe the same list. Picking a base list loads its items into DataGridView1 and
' then calls ConfrontaElenchi. Every routine opens the one shared connection only if it is closed
' and closes it at its end, so the routines run one after another on it.
Imports System.Data.OleDb
Partial Public Class VerificaInventario
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxIDElenco As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxIDControllo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Field initializers run when the form instance is created, so the database path is read from
    ''' Principale.TextBox5 at that moment; a later change to that text box does not reach this
    ''' form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' One row per list, with columns 0 to 3 holding the first four table fields as strings; column
    ''' 0 is the list ID that later queries filter on.
    ''' </summary>
    Dim ElencoInventari(,) As String = New String(,) {}
    Dim ElencoControlli(,) As String = New String(,) {}
    Private Sub VerificaInventario_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Inventories are filled first. Setting ComboBox1's index fires its SelectedIndexChanged
    ''' handler, which loads the base grid while ComboBox2 has not been filled yet.
    ''' </summary>
    Private Sub VerificaInventario_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        RimepiComboElenchiInventari()
        RimepiComboElenchiControllo()
    End Sub
    Private Sub RimepiComboElenchiControllo()
        ComboBox2.Items.Clear()
        ElencoControlli.Initialize()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objSQL As String
        Dim objCom As OleDbCommand
        Dim objLeggi As OleDbDataReader
        Dim PrimoRead As Integer
        ' The row count is read first; it sizes the cache array and fixes how many times the data
        ' reader is advanced below.
        objSQL = "SELECT count(*) FROM VerificaControlloElenchi"
        objCom = New OleDbCommand(objSQL, objConnection)
        objLeggi = objCom.ExecuteReader()
        objLeggi.Read()
        PrimoRead = objLeggi(0)
        objLeggi.Close()
        ' With zero lists, the combo stays empty and no index is set, so no selection handler
        ' runs.
        If PrimoRead > 0 Then
            objSQL = "SELECT * FROM VerificaControlloElenchi"
            Dim objCom1 As OleDbCommand = New OleDbCommand(objSQL, objConnection)
            Dim objLeggi1 As OleDbDataReader = objCom1.ExecuteReader()
            ' ReDim without Preserve replaces the old cache; the bounds are (count-1, 3), e.g. 3
            ' lists give rows 0 to 2.
            ReDim ElencoControlli(PrimoRead - 1, 3)
            For r As Integer = 0 To PrimoRead - 1
                objLeggi1.Read()
                ' Display text is field 1 followed by field 3 in brackets, e.g. "A (B)".
                ComboBox2.Items.Add(objLeggi1(1) & " (" & objLeggi1(3) & ")")
                ElencoControlli(r, 0) = objLeggi1(0)
                ElencoControlli(r, 1) = objLeggi1(1)
                ElencoControlli(r, 2) = objLeggi1(2)
                ElencoControlli(r, 3) = objLeggi1(3)
            Next
            objLeggi1.Close()
            ' The caret position of the combo's edit text is used as the item index to select.
            ComboBox2.SelectedIndex = ComboBox2.SelectionStart
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub RimepiComboElenchiInventari()
        ComboBox1.Items.Clear()
        ElencoInventari.Initialize()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objSQL As String
        Dim objCom As OleDbCommand
        Dim objLeggi As OleDbDataReader
        Dim PrimoRead As Integer
        objSQL = "SELECT count(*) FROM VerificaInventarioElenchi"
        objCom = New OleDbCommand(objSQL, objConnection)
        objLeggi = objCom.ExecuteReader()
        objLeggi.Read()
        PrimoRead = objLeggi(0)
        objLeggi.Close()
        If PrimoRead > 0 Then
            objSQL = "SELECT * FROM VerificaInventarioElenchi"
            Dim objCom1 As OleDbCommand = New OleDbCommand(objSQL, objConnection)
            Dim objLeggi1 As OleDbDataReader = objCom1.ExecuteReader()
            ReDim ElencoInventari(PrimoRead - 1, 3)
            For r As Integer = 0 To PrimoRead - 1
                objLeggi1.Read()
                ComboBox1.Items.Add(objLeggi1(1) & " (" & objLeggi1(3) & ")")
                ElencoInventari(r, 0) = objLeggi1(0)
                ElencoInventari(r, 1) = objLeggi1(1)
                ElencoInventari(r, 2) = objLeggi1(2)
                ElencoInventari(r, 3) = objLeggi1(3)
            Next
            ' The reader is closed before the index is set because the triggered handler runs its
            ' own commands on this connection. That handler also closes the connection, which is
            ' why the close below first checks the state.
            objLeggi1.Close()
            ComboBox1.SelectedIndex = ComboBox1.SelectionStart
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub
    ''' <summary>
    ''' Does nothing when no base list is shown. After deleting, the combo and cache are rebuilt so
    ''' their indexes stay aligned.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ComboBox1.Text = "" Then Exit Sub
        If MsgBox("Sicuro di voler Eliminare l'Elenco Base Selezionato?", vbYesNo) = vbYes Then
            EliminaElenco(True)
            RimepiComboElenchiInventari()
        End If
    End Sub
    ''' <summary>
    ''' Base=True targets the base-list tables, and False targets the control-list tables. Both the
    ''' item table and the list table are cleared for the chosen ID.
    ''' </summary>
    Private Sub EliminaElenco(Optional ByVal Base As Boolean = False)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objSQL As String
        Dim objCom, objCom1 As OleDbCommand
        Dim objLeggi, objLeggi1 As OleDbDataAdapter
        ' Item rows are deleted before the list row, so no item is left referring to a removed
        ' list. Both statements use the ID in TextBoxIDControllo, or in TextBoxIDElenco for the
        ' base list (Base).
        Dim IDElenco As String = If(Base, TextBoxIDElenco.Text, TextBoxIDControllo.Text)
        objSQL = If(Base, "DELETE FROM VerificaInventarioBase WHERE IDElenco=?", "DELETE FROM VerificaInventarioControllo WHERE IDElenco=?")
        objCom = New OleDbCommand(objSQL, objConnection)
        ' OleDb binds "?" placeholders by position, not by name, so each command gets exactly one
        ' value in order.
        objCom.Parameters.AddWithValue("?", IDElenco)
        objLeggi = objCom.ExecuteScalar()
        objSQL = If(Base, "DELETE FROM VerificaInventarioElenchi WHERE ID=?", "DELETE FROM VerificaControlloElenchi WHERE ID=?")
        objCom1 = New OleDbCommand(objSQL, objConnection)
        objCom1.Parameters.AddWithValue("?", IDElenco)
        objLeggi1 = objCom1.ExecuteScalar()
        ' The message is shown after the connection is closed, so no connection stays open while
        ' the dialog waits.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox(If(Base, "Elenco Base Eliminato!", "Elenco di Controllo Eliminato!"), vbInformation)
    End Sub
    ''' <summary>
    ''' Items.Clear during a refill sets the index to -1, and this guard skips that case.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        CaricaElencoBase(ComboBox1.SelectedIndex)
        ' The control list is reloaded only when the control grid already holds rows, using
        ' ComboBox2's current selection.
        If DataGridView2.RowCount > 0 Then CaricaElencoControllo(ComboBox2.SelectedIndex)
        ConfrontaElenchi()
    End Sub
    ''' <summary>
    ''' aa is a combo index and is used directly as a row of ElencoInventari, so it must lie within
    ''' the array built by the last refill.
    ''' </summary>
    Private Sub CaricaElencoBase(ByVal aa As Integer)
        DataGridView1.Rows.Clear()
        ProgressBar1.Value = 0
        ' The list ID is kept in TextBoxIDElenco; the queries below and EliminaElenco(True) both
        ' read it from there.
        TextBoxIDElenco.Text = ElencoInventari(aa, 0)
        ' The display name drops the "Inv_" text, e.g. "Inv_A" becomes "A".
        TextBox1.Text = ElencoInventari(aa, 1).Replace("Inv_", "")
        TextBox2.Text = ElencoInventari(aa, 2) & " (" & ElencoInventari(aa, 3) & ")"
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objSQL As String
        Dim objCom As OleDbCommand
        Dim objLeggi As OleDbDataReader
        Dim PrimoRead As Integer
        objSQL = "SELECT count(*) FROM VerificaInventarioBase WHERE IDElenco=?"
        objCom = New OleDbCommand(objSQL, objConnection)
        objCom.Parameters.AddWithValue("?", TextBoxIDElenco.Text)
        objLeggi = objCom.ExecuteReader()
        objLeggi.Read()
        PrimoRead = objLeggi(0)
        objLeggi.Close()
        If PrimoRead > 0 Then
            ' The bar maximum equals the row count, so one step per row ends exactly at full.
            ProgressBar1.Maximum = PrimoRead
            objSQL = "SELECT * FROM VerificaInventarioBase WHERE IDElenco=?"
            Dim objCom1 As OleDbCommand = New OleDbCommand(objSQL, objConnection)
            objCom1.Parameters.AddWithValue("?", TextBoxIDElenco.Text)
            Dim objLeggi1 As OleDbDataReader = objCom1.ExecuteReader()
            ' The loop reads as many rows as the earlier count returned, filling grid row r from
            ' the r-th record; the grid was cleared above, so the indexes match.
            For r As Integer = 0 To PrimoRead - 1
                objLeggi1.Read()
                DataGridView1.Rows.Add(1)
                ProgressBar1.Value += 1
                DataGridView1.Rows(r).Cells(0).Value = objLeggi1(0)
                ' Grid columns do not follow table field order. For example, grid column 1 takes
                ' field 25, column 5 takes field 22 and column 10 takes field 23.
                DataGridView1.Rows(r).Cells(1).Value = objLeggi1(25)
                DataGridView1.Rows(r).Cells(2).Value = objLeggi1(2)
                DataGridView1.Rows(r).Cells(3).Value = objLeggi1(3)
                DataGridView1.Rows(r).Cells(4).Value = objLeggi1(4)
                DataGridView1.Rows(r).Cells(5).Value = objLeggi1(22)
                DataGridView1.Rows(r).Cells(6).Value = objLeggi1(5)
                DataGridView1.Rows(r).Cells(7).Value = objLeggi1(6)
                DataGridView1.Rows(r).Cells(8).Value = objLeggi1(7)
                DataGridView1.Rows(r).Cells(9).Value = objLeggi1(8)
                DataGridView1.Rows(r).Cells(10).Value = objLeggi1(23)
                DataGridView1.Rows(r).Cells(11).Value = objLeggi1(9)
                DataGridView1.Rows(r).Cells(12).Value = objLeggi1(10)
                DataGridView1.Rows(r).Cells(13).Value = objLeggi1(11)
                ' Grid column 14 joins fields 35 to 38 into one string with no separator.
                DataGridView1.Rows(r).Cells(14).Value = objLeggi1(35) & objLeggi1(36) & objLeggi1(37) & objLeggi1(38)
                DataGridView1.Rows(r).Cells(15).Value = objLeggi1(12)
            Next
            objLeggi1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
