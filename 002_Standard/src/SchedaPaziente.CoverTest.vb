' Handles six kinds of exam records, covering deletion, per-patient lists and blank entry forms,
' all over the shared OleDb connection objConnection. Each list uses a pair of combo boxes: a
' visible one holding numbered labels and a companion "ID" combo holding the key of the same row
' at the same index. The SelectedIndexChanged handlers keep each pair aligned. Delete handlers
' read the key from the ID combo, where the text "0" means no record is selected. After a delete
' they reset the form and reload the list. Every database method opens objConnection if it is
' closed and closes it before returning.
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected Pachimetria record. It asks for confirmation, checks that a record is
    ''' selected, deletes the row, writes a log entry, then clears the entry fields and rebuilds the
    ''' list.
    ''' </summary>
    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click
        ' Confirmation comes before the selection check, so answering Yes can still end in the
        ' "none selected" warning.
        If MsgBox("Eliminare definitivamente la Pachimetria?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' "0" is the no-record marker that the load and reset routines put in the ID combo;
        ' without this check the DELETE would run with ID 0.
        If ComboBoxPachimetriaID.Text = "0" Then
            MsgBox("Nessuna Pachimetria selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The delete runs before the reset, because the reset overwrites the ID combo's text with
        ' "0" and the key would be lost.
        EliminaPachimetria()
        ' The log line is the text of TextBox1 and TextBox2 joined by a space, followed by the
        ' action; for example "A B - Pachimetria Eliminata." when they hold "A" and "B".
        SaveOperazioni(TextBox1.Text + " " + TextBox2.Text + " - Pachimetria Eliminata.")
        MsgBox("Pachimetria Eliminata.", MsgBoxStyle.Information)
        ' Resetting and then reloading keeps the removed row out of the combo lists.
        NuovaPachimetria()
        CaricaPachimetria()
    End Sub

    ''' <summary>
    ''' Same confirm, check, delete, log, reset and reload sequence, applied to the Gonioscopia
    ''' records.
    ''' </summary>
    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        If MsgBox("Eliminare definitivamente la Gonioscopia?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If ComboBoxGonioscopiaID.Text = "0" Then
            MsgBox("Nessuna Gonioscopia selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaGonioscopia()
        SaveOperazioni(TextBox1.Text + " " + TextBox2.Text + " - Gonioscopia Eliminata.")
        MsgBox("Gonioscopia Eliminata.", MsgBoxStyle.Information)
        NuovaGonioscopia()
        CaricaGonioscopia()
    End Sub

    ''' <summary>
    ''' Same sequence for Test Hess Lancaster, keyed by ComboBoxTestHessLancasterID.
    ''' </summary>
    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        If MsgBox("Eliminare definitivamente la Test Hess Lancaster?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If ComboBoxTestHessLancasterID.Text = "0" Then
            MsgBox("Nessun Test Hess Lancaster selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaTestHessLancaster()
        SaveOperazioni(TextBox1.Text + " " + TextBox2.Text + " - Test Hess Lancaster Eliminato.")
        MsgBox("Test Hess Lancaster Eliminato.", MsgBoxStyle.Information)
        NuovaTestHessLancaster()
        CaricaTestHessLancaster()
    End Sub

    ''' <summary>
    ''' Same sequence for OCT, keyed by ComboBoxOCTID.
    ''' </summary>
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        If MsgBox("Eliminare definitivamente la OCT?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If ComboBoxOCTID.Text = "0" Then
            MsgBox("Nessun OCT selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaOCT()
        SaveOperazioni(TextBox1.Text + " " + TextBox2.Text + " - OCT Eliminato.")
        MsgBox("OCT Eliminato.", MsgBoxStyle.Information)
        NuovaOCT()
        CaricaOCT()
    End Sub

    ''' <summary>
    ''' Same sequence for Campo Visivo, keyed by ComboBoxCampoVisivoID.
    ''' </summary>
    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click
        If MsgBox("Eliminare definitivamente la Campo Visivo?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If ComboBoxCampoVisivoID.Text = "0" Then
            MsgBox("Nessun Campo Visivo selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaCampoVisivo()
        SaveOperazioni(TextBox1.Text + " " + TextBox2.Text + " - Campo Visivo Eliminato.")
        MsgBox("Campo Visivo Eliminato.", MsgBoxStyle.Information)
        NuovaCampoVisivo()
        CaricaCampoVisivo()
    End Sub

    ''' <summary>
    ''' Same sequence for Topografia, keyed by ComboBoxTopografiaID.
    ''' </summary>
    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click
        If MsgBox("Eliminare definitivamente la Topografia?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If ComboBoxTopografiaID.Text = "0" Then
            MsgBox("Nessuna Topografia selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaTopografia()
        SaveOperazioni(TextBox1.Text + " " + TextBox2.Text + " - Topografia Eliminata.")
        MsgBox("Topografia Eliminata.", MsgBoxStyle.Information)
        NuovaTopografia()
        CaricaTopografia()
    End Sub

    ''' <summary>
    ''' Removes the OC_Pachimetria row whose ID equals the text of ComboBoxPachimetriaID. The caller
    ''' has already rejected "0".
    ''' </summary>
    Private Sub EliminaPachimetria()
        ' Opens the connection only when it is closed, so this works whether or not a caller left
        ' it open.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object = "DELETE * FROM OC_Pachimetria WHERE ID=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        ' OleDb matches "?" placeholders by position, not by name, so "@ID" is only a label and
        ' this single parameter fills the single placeholder.
        cmd.Parameters.AddWithValue("@ID", ComboBoxPachimetriaID.Text)
        ' Executing the command performs the delete. A DELETE yields no result set.
        Dim rs As OleDb.OleDbDataAdapter = cmd.ExecuteScalar
        ' The connection is closed here even if it was already open on entry, so callers cannot
        ' count on it staying open.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same single-row delete pattern against OC_Gonioscopia.
    ''' </summary>
    Private Sub EliminaGonioscopia()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object = "DELETE * FROM OC_Gonioscopia WHERE ID=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@ID", ComboBoxGonioscopiaID.Text)
        Dim rs As OleDb.OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same pattern against OC_Test_Hess_Lancaster.
    ''' </summary>
    Private Sub EliminaTestHessLancaster()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object = "DELETE * FROM OC_Test_Hess_Lancaster WHERE ID=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@ID", ComboBoxTestHessLancasterID.Text)
        Dim rs As OleDb.OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same pattern against OC_OCT.
    ''' </summary>
    Private Sub EliminaOCT()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object = "DELETE * FROM OC_OCT WHERE ID=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@ID", ComboBoxOCTID.Text)
        Dim rs As OleDb.OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same pattern against OC_Campo_Visivo.
    ''' </summary>
    Private Sub EliminaCampoVisivo()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object = "DELETE * FROM OC_Campo_Visivo WHERE ID=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@ID", ComboBoxCampoVisivoID.Text)
        Dim rs As OleDb.OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same pattern against OC_Topografia.
    ''' </summary>
    Private Sub EliminaTopografia()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object = "DELETE * FROM OC_Topografia WHERE ID=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@ID", ComboBoxTopografiaID.Text)
        Dim rs As OleDb.OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Moves the hidden ID combo to the row the user picked. This works only because the Carica
    ''' routine adds both lists in the same order.
    ''' </summary>
    Private Sub ComboBoxCoverTest_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCoverTest.SelectedIndexChanged
        ComboBoxCoverTestID.SelectedIndex = ComboBoxCoverTest.SelectedIndex
    End Sub

    ''' <summary>
    ''' Keeps ComboBoxCoverTestID2 on the same index as ComboBoxCoverTest2.
    ''' </summary>
    Private Sub ComboBoxCoverTest2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCoverTest2.SelectedIndexChanged
        ComboBoxCoverTestID2.SelectedIndex = ComboBoxCoverTest2.SelectedIndex
    End Sub

    ''' <summary>
    ''' Index sync for the Motilità Oculo Estrinseca pair.
    ''' </summary>
    Private Sub ComboBoxMotilitàOculoEstrinseca_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMotilitàOculoEstrinseca.SelectedIndexChanged
        ComboBoxMotilitàOculoEstrinsecaID.SelectedIndex = ComboBoxMotilitàOculoEstrinseca.SelectedIndex
    End Sub

    ''' <summary>
    ''' Index sync for the Punto Prossimo Convergenza pair.
    ''' </summary>
    Private Sub ComboBoxPuntoProssimoConvergenza_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxPuntoProssimoConvergenza.SelectedIndexChanged
        ComboBoxPuntoProssimoConvergenzaID.SelectedIndex = ComboBoxPuntoProssimoConvergenza.SelectedIndex
    End Sub

    ''' <summary>
    ''' Index sync for the Lang II pair.
    ''' </summary>
    Private Sub ComboBoxLangII_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxLangII.SelectedIndexChanged
        ComboBoxLangIIID.SelectedIndex = ComboBoxLangII.SelectedIndex
    End Sub

    ''' <summary>
    ''' Index sync for the Test Ishihara pair.
    ''' </summary>
    Private Sub ComboBoxTestIshihara_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTestIshihara.SelectedIndexChanged
        ComboBoxTestIshiharaID.SelectedIndex = ComboBoxTestIshihara.SelectedIndex
    End Sub

    ''' <summary>
    ''' Index sync for the Note Ortottica pair.
    ''' </summary>
    Private Sub ComboBoxNoteOrtottica_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxNoteOrtottica.SelectedIndexChanged
        ComboBoxNoteOrtotticaID.SelectedIndex = ComboBoxNoteOrtottica.SelectedIndex
    End Sub

    ''' <summary>
    ''' Fills the Cover Test combo pair with the OC_Cover_Test rows whose IDCliente equals the
    ''' form's ID. It first counts the rows, then reads that many rows newest first. When there are
    ''' none it disables the combo and writes the "0" marker.
    ''' </summary>
    Private Sub CaricaCoverTest()
        ' Both lists are cleared together so that label and key indexes start aligned again.
        ComboBoxCoverTest.Items.Clear()
        ComboBoxCoverTestID.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        ' The count sets how many rows the loop below reads, so both queries must use the same
        ' filter.
        sql = "SELECT count(*) FROM OC_Cover_Test WHERE IDCliente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@IDCliente", ID)

        Dim tot As Integer
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
        ' COUNT(*) always returns exactly one row, so a single Read is enough before taking column
        ' 0.
        rd.Read()
        tot = rd(0)
        rd.Close()
        ' With zero rows the combo is disabled, so the user cannot pick anything and the ID stays
        ' "0".
        If tot > 0 Then
            ComboBoxCoverTest.Enabled = True
            ' Sorting by Data and then ID, both descending, puts the newest record first. When two
            ' records share a date, the one with the higher ID comes first.
            sql = "SELECT * FROM OC_Cover_Test WHERE IDCliente=? ORDER BY Data DESC, ID DESC"
            Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
            cmd1.Parameters.AddWithValue("@IDCliente", ID)
            Dim rd1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
            ' With tot = 3 the loop runs for i = 0, 1, 2 and adds the labels "(1) …", "(2) …" and
            ' "(3) …", where (1) is the newest record.
            For i = 0 To tot - 1
                rd1.Read()
                ' The label shows column index 2 of SELECT *, so it depends on the table's column
                ' order.
                ComboBoxCoverTest.Items.Add("(" & (i + 1).ToString & ") " & rd1(2))
                ' Column index 0 is stored as the key that the ID combo's text later supplies.
                ComboBoxCoverTestID.Items.Add(rd1(0))
            Next
            rd1.Close()
            ' Index 0 selects the newest entry and raises SelectedIndexChanged, which moves
            ' ComboBoxCoverTestID to the same row.
            ComboBoxCoverTest.SelectedIndex = 0
        Else
            ComboBoxCoverTest.Enabled = False
            ' The placeholder is set as Text because the item list is empty and there is nothing
            ' to select.
            ComboBoxCoverTest.Text = "Nessun Cover Test"
            ' Writes the no-selection marker that the delete handlers test for.
            ComboBoxCoverTestID.Text = "0"
        End If
        ' Both readers are closed before this point, so the connection can be closed without an
        ' open reader on it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same count-then-load routine for OC_Cover_Test2, filling the ComboBoxCoverTest2 and
    ''' ComboBoxCoverTestID2 pair.
    ''' </summary>
    Private Sub CaricaCoverTest2()
        ComboBoxCoverTest2.Items.Clear()
        ComboBoxCoverTestID2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        sql = "SELECT count(*) FROM OC_Cover_Test2 WHERE IDCliente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@IDCliente", ID)

        Dim tot As Integer
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
        rd.Read()
        tot = rd(0)
        rd.Close()
        If tot > 0 Then
            ComboBoxCoverTest2.Enabled = True
            sql = "SELECT * FROM OC_Cover_Test2 WHERE IDCliente=? ORDER BY Data DESC, ID DESC"
            Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
            cmd1.Parameters.AddWithValue("@IDCliente", ID)
            Dim rd1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
            For i = 0 To tot - 1
                rd1.Read()
                ComboBoxCoverTest2.Items.Add("(" & (i + 1).ToString & ") " & rd1(2))
                ComboBoxCoverTestID2.Items.Add(rd1(0))
            Next
            rd1.Close()
            ' Selecting index 0 shows the newest entry and, through the sync handler, moves
            ' ComboBoxCoverTestID2 to the matching key.
            ComboBoxCoverTest2.SelectedIndex = 0
        Else
            ComboBoxCoverTest2.Enabled = False
            ComboBoxCoverTest2.Text = "Nessun Cover Test"
            ComboBoxCoverTestID2.Text = "0"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same count-then-load routine for OC_Motilità_Oculo_Estrinseca. The accented table name is
    ''' passed as is inside the SQL text.
    ''' </summary>
    Private Sub CaricaMotilitàOculoEstrinseca()
        ComboBoxMotilitàOculoEstrinseca.Items.Clear()
        ComboBoxMotilitàOculoEstrinsecaID.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        sql = "SELECT count(*) FROM OC_Motilità_Oculo_Estrinseca WHERE IDCliente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@IDCliente", ID)

        Dim tot As Integer
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
        rd.Read()
        tot = rd(0)
        rd.Close()
        If tot > 0 Then
            ComboBoxMotilitàOculoEstrinseca.Enabled = True
            sql = "SELECT * FROM OC_Motilità_Oculo_Estrinseca WHERE IDCliente=? ORDER BY Data DESC, ID DESC"
            Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
            cmd1.Parameters.AddWithValue("@IDCliente", ID)
            Dim rd1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
            For i = 0 To tot - 1
                rd1.Read()
                ComboBoxMotilitàOculoEstrinseca.Items.Add("(" & (i + 1).ToString & ") " & rd1(2))
                ComboBoxMotilitàOculoEstrinsecaID.Items.Add(rd1(0))
            Next
            rd1.Close()
            ComboBoxMotilitàOculoEstrinseca.SelectedIndex = 0
        Else
            ComboBoxMotilitàOculoEstrinseca.Enabled = False
            ' Placeholder shown when this patient has no rows in the table.
            ComboBoxMotilitàOculoEstrinseca.Text = "Nessun Motilità Oculo Estrinseca"
            ComboBoxMotilitàOculoEstrinsecaID.Text = "0"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same count-then-load routine for OC_Punto_Prossimo_Convergenza.
    ''' </summary>
    Private Sub CaricaPuntoProssimoConvergenza()
        ComboBoxPuntoProssimoConvergenza.Items.Clear()
        ComboBoxPuntoProssimoConvergenzaID.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        sql = "SELECT count(*) FROM OC_Punto_Prossimo_Convergenza WHERE IDCliente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@IDCliente", ID)

        Dim tot As Integer
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
        rd.Read()
        tot = rd(0)
        rd.Close()
        If tot > 0 Then
            ComboBoxPuntoProssimoConvergenza.Enabled = True
            sql = "SELECT * FROM OC_Punto_Prossimo_Convergenza WHERE IDCliente=? ORDER BY Data DESC, ID DESC"
            Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
            cmd1.Parameters.AddWithValue("@IDCliente", ID)
            Dim rd1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
            For i = 0 To tot - 1
                rd1.Read()
                ComboBoxPuntoProssimoConvergenza.Items.Add("(" & (i + 1).ToString & ") " & rd1(2))
                ComboBoxPuntoProssimoConvergenzaID.Items.Add(rd1(0))
            Next
            rd1.Close()
            ComboBoxPuntoProssimoConvergenza.SelectedIndex = 0
        Else
            ComboBoxPuntoProssimoConvergenza.Enabled = False
            ComboBoxPuntoProssimoConvergenza.Text = "Nessun Punto Prossimo di Convergenza"
            ComboBoxPuntoProssimoConvergenzaID.Text = "0"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same count-then-load routine for OC_Lang_II.
    ''' </summary>
    Private Sub CaricaLangII()
        ComboBoxLangII.Items.Clear()
        ComboBoxLangIIID.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        sql = "SELECT count(*) FROM OC_Lang_II WHERE IDCliente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@IDCliente", ID)

        Dim tot As Integer
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
        rd.Read()
        tot = rd(0)
        rd.Close()
        If tot > 0 Then
            ComboBoxLangII.Enabled = True
            sql = "SELECT * FROM OC_Lang_II WHERE IDCliente=? ORDER BY Data DESC, ID DESC"
            Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
            cmd1.Parameters.AddWithValue("@IDCliente", ID)
            Dim rd1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
            For i = 0 To tot - 1
                rd1.Read()
                ComboBoxLangII.Items.Add("(" & (i + 1).ToString & ") " & rd1(2))
                ComboBoxLangIIID.Items.Add(rd1(0))
            Next
            rd1.Close()
            ComboBoxLangII.SelectedIndex = 0
        Else
            ComboBoxLangII.Enabled = False
            ComboBoxLangII.Text = "Nessun Lang II"
            ComboBoxLangIIID.Text = "0"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same count-then-load routine for OC_Test_Ishihara.
    ''' </summary>
    Private Sub CaricaTestIshihara()
        ComboBoxTestIshihara.Items.Clear()
        ComboBoxTestIshiharaID.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        sql = "SELECT count(*) FROM OC_Test_Ishihara WHERE IDCliente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@IDCliente", ID)

        Dim tot As Integer
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
        rd.Read()
        tot = rd(0)
        rd.Close()
        If tot > 0 Then
            ComboBoxTestIshihara.Enabled = True
            sql = "SELECT * FROM OC_Test_Ishihara WHERE IDCliente=? ORDER BY Data DESC, ID DESC"
            Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
            cmd1.Parameters.AddWithValue("@IDCliente", ID)
            Dim rd1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
            For i = 0 To tot - 1
                rd1.Read()
                ComboBoxTestIshihara.Items.Add("(" & (i + 1).ToString & ") " & rd1(2))
                ComboBoxTestIshiharaID.Items.Add(rd1(0))
            Next
            rd1.Close()
            ComboBoxTestIshihara.SelectedIndex = 0
        Else
            ComboBoxTestIshihara.Enabled = False
            ComboBoxTestIshihara.Text = "Nessun Test Ishihara"
            ComboBoxTestIshiharaID.Text = "0"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same count-then-load routine for OC_Note_Ortottica. Its empty-state text is "Nessuna Nota".
    ''' </summary>
    Private Sub CaricaNoteOrtottica()
        ComboBoxNoteOrtottica.Items.Clear()
        ComboBoxNoteOrtotticaID.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        sql = "SELECT count(*) FROM OC_Note_Ortottica WHERE IDCliente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@IDCliente", ID)

        Dim tot As Integer
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
        rd.Read()
        tot = rd(0)
        rd.Close()
        If tot > 0 Then
            ComboBoxNoteOrtottica.Enabled = True
            sql = "SELECT * FROM OC_Note_Ortottica WHERE IDCliente=? ORDER BY Data DESC, ID DESC"
            Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
            cmd1.Parameters.AddWithValue("@IDCliente", ID)
            Dim rd1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
            For i = 0 To tot - 1
                rd1.Read()
                ComboBoxNoteOrtottica.Items.Add("(" & (i + 1).ToString & ") " & rd1(2))
                ComboBoxNoteOrtotticaID.Items.Add(rd1(0))
            Next
            rd1.Close()
            ComboBoxNoteOrtottica.SelectedIndex = 0
        Else
            ComboBoxNoteOrtottica.Enabled = False
            ComboBoxNoteOrtottica.Text = "Nessuna Nota"
            ComboBoxNoteOrtotticaID.Text = "0"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then clears the Cover Test fields. Nothing is written to the database
    ''' here.
    ''' </summary>
    Private Sub Button49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button49.Click
        ' The warning is shown because the reset discards any unsaved field contents.
        If MsgBox("Preparare la schermata per un nuovo Cover Test?" + vbCrLf + "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        NuovaCoverTest()
    End Sub

    ''' <summary>
    ''' Confirmed reset of the Motilità Oculo Estrinseca fields.
    ''' </summary>
    Private Sub Button55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button55.Click
        If MsgBox("Preparare la schermata per una nuova Motilità Oculo Estrinseca?" + vbCrLf + "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        NuovaMotilitàOculoEstrinseca()
    End Sub

    ''' <summary>
    ''' Confirmed reset of the Punto Prossimo di Convergenza fields.
    ''' </summary>
    Private Sub Button51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button51.Click
        If MsgBox("Preparare la schermata per una nuova Punto Prossimo di Convergenza?" + vbCrLf + "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        NuovaPuntoProssimoConvergenza()
    End Sub

    ''' <summary>
    ''' Confirmed reset of the Lang II fields.
    ''' </summary>
    Private Sub Button59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button59.Click
        If MsgBox("Preparare la schermata per un nuovo Lang II?" + vbCrLf + "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        NuovaLangII()
    End Sub

    ''' <summary>
    ''' Confirmed reset of the Test Ishihara fields.
    ''' </summary>
    Private Sub Button63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button63.Click
        If MsgBox("Preparare la schermata per un nuovo Test Ishihara?" + vbCrLf + "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        NuovaTestIshihara()
    End Sub

    ''' <summary>
    ''' Confirmed reset of the Note Ortottica fields.
    ''' </summary>
    Private Sub Button67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button67.Click
        If MsgBox("Preparare la schermata per una nuova Nota?" + vbCrLf + "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        NuovaNoteOrtottica()
    End Sub

    ''' <summary>
    ''' Puts the Cover Test fields into blank-entry state: no label, ID marker "0", today's date and
    ''' empty text. The item lists are left unchanged.
    ''' </summary>
    Private Sub NuovaCoverTest()
        ComboBoxCoverTest.Text = ""
        ' With the ID at "0", a delete attempt is refused until a record is picked again.
        ComboBoxCoverTestID.Text = "0"
        ' Today carries the date with the time at midnight, so the picker shows only the current
        ' date.
        DateTimePickerCoverTest.Value = Today
        TextBoxCoverTest.Text = ""
    End Sub

    ''' <summary>
    ''' Blank-entry state for Motilità Oculo Estrinseca, using the same four steps.
    ''' </summary>
    Private Sub NuovaMotilitàOculoEstrinseca()
        ComboBoxMotilitàOculoEstrinseca.Text = ""
        ComboBoxMotilitàOculoEstrinsecaID.Text = "0"
        DateTimePickerMotilitàOculoEstrinseca.Value = Today
        TextBoxMotilitàOculoEstrinseca.Text = ""
    End Sub

    ''' <summary>
    ''' Blank-entry state for Punto Prossimo Convergenza.
    ''' </summary>
    Private Sub NuovaPuntoProssimoConvergenza()
        ComboBoxPuntoProssimoConvergenza.Text = ""
        ComboBoxPuntoProssimoConvergenzaID.Text = "0"
        DateTimePickerPuntoProssimoConvergenza.Value = Today
        TextBoxPuntoProssimoConvergenza.Text = ""
    End Sub

    ''' <summary>
    ''' Blank-entry state for Lang II.
    ''' </summary>
    Private Sub NuovaLangII()
        ComboBoxLangII.Text = ""
        ComboBoxLangIIID.Text = "0"
        DateTimePickerLangII.Value = Today
        TextBoxLangII.Text = ""
    End Sub

    ''' <summary>
    ''' Blank-entry state for Test Ishihara. Setting the ID text to "0" stops the next delete until
    ''' a record is chosen.
    ''' </summary>
    Private Sub NuovaTestIshihara()
        ComboBoxTestIshihara.Text = ""
        ComboBoxTestIshiharaID.Text = "0"
        DateTimePickerTestIshihara.Value = Today
        TextBoxTestIshihara.Text = ""
    End Sub

End Class
