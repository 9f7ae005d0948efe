' Manages the account table ContiPD and its two grouping tables, RagContiPD and SottoRagContiPD,
' on a Windows form, using OleDb commands on the shared objConnection. Each fill method opens the
' connection if it is closed, counts rows with a Count(*) query, reads exactly that many rows into
' grids or combo boxes, then closes the connection. Clicks and buttons copy a selected row into
' edit text boxes. Insert and modify buttons ask for confirmation, run a parameterized command,
' clear the edit boxes and reload the lists. Grouping combos come in parallel pairs, one showing
' descriptions and one holding ids at the same index, with index 0 meaning none and id 0.
Imports System.Data.OleDb


Partial Public Class PartitaDoppia
    Inherits System.Windows.Forms.Form

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub

    ''' <summary>
    ''' Both calls read CurrentRow, which the grid has already moved to the clicked row by the time
    ''' CellClick fires.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        EvidenziaLineaConto()
        SelezionaLineaConto()

    End Sub
    ''' <summary>
    ''' Every row is reset to white before the current one is painted yellow, so only one row stays
    ''' highlighted. The RowCount check skips an empty grid.
    ''' </summary>
    Private Sub EvidenziaLineaConto()
        If DataGridView1.RowCount > 0 Then

            For i As Integer = 0 To DataGridView1.RowCount - 1 Step 1
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.White
            Next
            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow

        End If
    End Sub
    ''' <summary>
    ''' Column 1 goes to TextBox1 and column 0 to TextBox2. Button1 later copies TextBox2 into
    ''' TextBox4, which ModificaConto uses as the record id, so column 0 must stay the id column
    ''' that RiempiElencoConti fills.
    ''' </summary>
    Private Sub SelezionaLineaConto()
        TextBox1.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
        TextBox2.Text = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The guard keeps the reads below from touching a missing row.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub

        ' TextBox4 becomes the id for ModificaConto and TextBox9 the name shown in the Button3
        ' confirmation. Both come from the boxes SelezionaLineaConto filled, not straight from the
        ' grid.
        TextBox4.Text = TextBox2.Text
        TextBox9.Text = TextBox1.Text

        TextBox5.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
        TextBox6.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
        TextBox7.Text = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
        TextBox8.Text = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value
        ' The stored type text is matched against ComboBox1's fixed items from
        ' riempicomboTipologia.
        ComboBox1.SelectedItem = DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Value
        ' Columns 6 and 7 hold raw grouping ids, and FindStringExact finds them in the id combos.
        ' For example, id 3 at index 1 of ComboBox8 selects index 1, while an id not in the list
        ' gives -1 and leaves nothing selected.
        ComboBox8.SelectedIndex = ComboBox8.FindStringExact(CStr(DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value))
        ComboBox9.SelectedIndex = ComboBox9.FindStringExact(CStr(DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value))
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' TextBox4 is filled here only by Button1 and is emptied by CancConto, so a modify without
        ' first loading a row stops here.
        If TextBox4.Text = "" Then
            MsgBox("Nessun Conto selezionato.", vbExclamation)
            Exit Sub
        End If
        Dim a As Integer
        a = MsgBox("Modificare il conto " & TextBox9.Text & "?", vbYesNo)
        If a = vbYes Then
            ' ModificaConto must run before CancConto because it reads the id from TextBox4, which
            ' CancConto empties. The reload then shows the updated row.
            ModificaConto()
            CancConto()
            RiempiElencoConti()
        End If
    End Sub


    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Marking every keystroke as handled blocks typing, so the value can only come from the
        ' list items.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' All'apertura la situazione contabile è ricostruita dai documenti, poi sono caricati i conti,
    ''' i movimenti e i riepiloghi IVA.
    ''' </summary>
    Private Sub PartitaDoppia_Load(sender As Object, e As EventArgs) Handles Me.Load
        AggiornaSituazionecontabile()
        RiempiTutto()
    End Sub

    ''' <summary>
    ''' Lists and combos are filled on Shown, after the Load work. Shown fires once per form
    ''' instance, so riempicomboTipologia, which appends without clearing, adds its items only once.
    ''' </summary>
    Private Sub PartitaDoppia_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RiempiElencoConti()
        RiempiElencoRag()
        RiempiElencoSottoRag()
        riempicomboTipologia()
        RiempiComboRag()
        RiempiComboSottoRag()
        riempiModalitàPagamento()
        riempiiva()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with payment method names in alphabetical order, then selects the first one
    ''' if any exist.
    ''' </summary>
    Private Sub riempiModalitàPagamento()
        ComboBox2.Items.Clear()

        ' Opening only when closed lets the method run whatever state earlier code left the shared
        ' connection in. It is closed again at the end.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim SQL As String
        Dim objCmd As OleDbCommand
        Dim objDr As OleDbDataReader

        SQL = "SELECT count(*) FROM Pagamento"
        objCmd = New OleDbCommand(SQL, objConnection)
        objDr = objCmd.ExecuteReader()
        objDr.Read()
        Dim K As Integer
        ' K sets the number of Read calls, so with zero rows the loop body never runs.
        K = objDr.Item(0)
        objDr.Close()

        SQL = "SELECT Nome FROM Pagamento ORDER BY Nome"
        objCmd = New OleDbCommand(SQL, objConnection)
        objDr = objCmd.ExecuteReader()

        For i As Integer = 0 To K - 1 Step 1
            objDr.Read()

            ComboBox2.Items.Add(objDr.Item(0).ToString)
        Next i

        objDr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If ComboBox2.Items.Count > 0 Then ComboBox2.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Fills two parallel combo pairs. ComboBox6 and ComboBox13 get descriptions from field 1, and
    ''' ComboBox8 and ComboBox12 get ids from field 0. Each list starts with Nessuno or 0, so index
    ''' n in one list matches index n in the other.
    ''' </summary>
    Private Sub RiempiComboRag()

        ComboBox6.Items.Clear()
        ComboBox8.Items.Clear()

        ComboBox13.Items.Clear()
        ComboBox12.Items.Clear()


        ' Example: with one row (id 3, Vendite), ComboBox6 becomes Nessuno, Vendite and ComboBox8
        ' becomes 0, 3. Choosing Vendite then selects 3, and InserisciConto writes IDRAG 3.
        ComboBox6.Items.Add("Nessuno")
        ComboBox8.Items.Add("0")

        ComboBox13.Items.Add("Nessuno")
        ComboBox12.Items.Add("0")

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Count Rec
        Dim strSQL = "SELECT Count(*) FROM RagContiPD"
        Dim objCmd As New OleDbCommand(strSQL, objConnection)
        Dim objDr As OleDbDataReader = objCmd.ExecuteReader()
        objDr.Read()
        ' numRec holds the count as a String. The comparison with 0 and the loop bound convert it
        ' back to a number implicitly.
        Dim numRec As String
        numRec = objDr.Item(0)
        objDr.Close()


        If numRec > 0 Then
            strSQL = "SELECT * FROM RagContiPD"
            objCmd = New OleDbCommand(strSQL, objConnection)
            objDr = objCmd.ExecuteReader()


            For i As Integer = 0 To numRec - 1 Step 1
                objDr.Read()
                ComboBox6.Items.Add(objDr.Item(1))
                ComboBox8.Items.Add(objDr.Item(0))

                ComboBox13.Items.Add(objDr.Item(1))
                ComboBox12.Items.Add(objDr.Item(0))
            Next i


            objDr.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Index 0 always exists because Nessuno was added first, so this selection stays in range
        ' even when the table is empty.
        ComboBox13.SelectedIndex = 0
        TextBox13.Text = ""
        TextBox14.Text = ""
    End Sub

    ''' <summary>
    ''' Same pattern as RiempiComboRag, applied to SottoRagContiPD. ComboBox7 and ComboBox15 show
    ''' descriptions, and ComboBox9 and ComboBox14 hold ids, each led by Nessuno or 0.
    ''' </summary>
    Private Sub RiempiComboSottoRag()

        ComboBox7.Items.Clear()
        ComboBox9.Items.Clear()
        ComboBox7.Items.Add("Nessuno")
        ComboBox9.Items.Add("0")


        ComboBox15.Items.Clear()
        ComboBox14.Items.Clear()
        ComboBox15.Items.Add("Nessuno")
        ComboBox14.Items.Add("0")


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Count Rec
        Dim strSQL = "SELECT Count(*) FROM SottoRagContiPD"
        Dim objCmd As New OleDbCommand(strSQL, objConnection)
        Dim objDr As OleDbDataReader = objCmd.ExecuteReader()
        objDr.Read()
        Dim numRec As String
        numRec = objDr.Item(0)
        objDr.Close()


        If numRec > 0 Then
            strSQL = "SELECT * FROM SottoRagContiPD"
            objCmd = New OleDbCommand(strSQL, objConnection)
            objDr = objCmd.ExecuteReader()


            For i As Integer = 0 To numRec - 1 Step 1
                objDr.Read()
                ComboBox7.Items.Add(objDr.Item(1))
                ComboBox9.Items.Add(objDr.Item(0))


                ComboBox15.Items.Add(objDr.Item(1))
                ComboBox14.Items.Add(objDr.Item(0))
            Next i


            objDr.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The same index-0 guarantee applies here. TextBox19 and TextBox18 are cleared because
        ' Button9 copies from them.
        ComboBox15.SelectedIndex = 0
        TextBox19.Text = ""
        TextBox18.Text = ""
    End Sub
    ''' <summary>
    ''' Both combos get the same five fixed names. TIPOLOGIA is saved as ComboBox1's text, so the
    ''' spelling of these items is the stored value.
    ''' </summary>
    Private Sub riempicomboTipologia()

        ComboBox1.Items.Add("Cliente")
        ComboBox1.Items.Add("Fornitore")
        ComboBox1.Items.Add("Cassa")
        ComboBox1.Items.Add("Banca")
        ComboBox1.Items.Add("Altro")
        ComboBox1.SelectedIndex = 0

        ComboBox10.Items.Add("Cliente")
        ComboBox10.Items.Add("Fornitore")
        ComboBox10.Items.Add("Cassa")
        ComboBox10.Items.Add("Banca")
        ComboBox10.Items.Add("Altro")
        ComboBox10.SelectedIndex = 0
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim a As Integer
        ' There is no selection check here, unlike Button3, because an insert needs no id.
        a = MsgBox("Inserire il conto " & TextBox5.Text & " come Nuovo Conto?", vbYesNo)
        If a = vbYes Then
            ' The order is insert, then clear, then reload. Clearing before InserisciConto would
            ' save empty fields.
            InserisciConto()
            CancConto()
            RiempiElencoConti()
        End If
    End Sub
    ''' <summary>
    ''' Empties the account edit boxes, including the id in TextBox4, so Button3 refuses to modify
    ''' until Button1 loads a row again. Combo selections are left as they are.
    ''' </summary>
    Private Sub CancConto()

        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox4.Text = ""

    End Sub
    ''' <summary>
    ''' Adds a ContiPD row built from the edit controls and the selected grouping ids.
    ''' </summary>
    Private Sub InserisciConto()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim SQL As String
        Dim objCmd As OleDbCommand
        Dim objDa As OleDbDataAdapter

        Dim Rag As Integer
        Dim SRag As Integer
        Rag = 0
        SRag = 0

        ' Empty combo text leaves 0, the same id as the Nessuno entry. Any other text is converted
        ' to Integer here, so a non-numeric value throws before the command is built.
        If ComboBox8.Text <> "" Then
            Rag = ComboBox8.Text
        End If

        If ComboBox9.Text <> "" Then
            SRag = ComboBox9.Text
        End If

        ' OleDb binds ? placeholders by position: values fill in the order the parameters are
        ' added below, and the names are ignored. The AddWithValue order must therefore follow the
        ' column list. Rag and SRag go straight into the SQL text as numbers and use no
        ' placeholder.
        SQL = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRAG,IDSRag) VALUES "
        SQL = SQL & "(?,?,?,?,?," & Rag & "," & SRag & ")"

        objCmd = New OleDbCommand(SQL, objConnection)
        objCmd.Parameters.AddWithValue("@Descrizione", TextBox5.Text)
        objCmd.Parameters.AddWithValue("@Piva", TextBox6.Text)
        objCmd.Parameters.AddWithValue("@CODFISC", TextBox7.Text)
        objCmd.Parameters.AddWithValue("@IBAN", TextBox8.Text)
        objCmd.Parameters.AddWithValue("@TIPOLOGIA", ComboBox1.Text)

        objDa = objCmd.ExecuteScalar()

        ' The connection is closed after the command so that the next method's open-if-closed
        ' check starts from a known state. Reaching the message means the command threw no
        ' exception.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Conto Inserito.", vbInformation)

    End Sub

    ''' <summary>
    ''' Updates the ContiPD row whose ID is in TextBox4 with the values in the edit controls,
    ''' converting grouping ids as InserisciConto does.
    ''' </summary>
    Private Sub ModificaConto()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQL As String
        Dim objCmd As OleDbCommand
        Dim objDa As OleDbDataAdapter

        Dim Rag As Integer
        Dim SRag As Integer
        Rag = 0
        SRag = 0

        If ComboBox8.Text <> "" Then
            Rag = ComboBox8.Text
        End If

        If ComboBox9.Text <> "" Then
            SRag = ComboBox9.Text
        End If

        ' There are six ? placeholders: five fields, then ID last, matching the parameter order
        ' below. IDRag and IDSRag are spliced in as integers between them and take no parameter
        ' slot.
        SQL = "UPDATE ContiPD SET Descrizione=?,"
        SQL = SQL & "Piva=?,"
        SQL = SQL & "CODFISC=?,"
        SQL = SQL & "IBAN=?,"
        SQL = SQL & "TIPOLOGIA=?,"
        SQL = SQL & "IDRag=" & Rag & ","
        SQL = SQL & "IDSRag=" & SRag & " WHERE ID=?"

        objCmd = New OleDbCommand(SQL, objConnection)
        objCmd.Parameters.AddWithValue("@Descrizione", TextBox5.Text)
        objCmd.Parameters.AddWithValue("@Piva", TextBox6.Text)
        objCmd.Parameters.AddWithValue("@CODFISC", TextBox7.Text)
        objCmd.Parameters.AddWithValue("@IBAN", TextBox8.Text)
        objCmd.Parameters.AddWithValue("@TIPOLOGIA", ComboBox1.Text)
        ' CInt throws on non-numeric text. Button3's check covers only the blank case.
        objCmd.Parameters.AddWithValue("@ID", CInt(TextBox4.Text))

        objDa = objCmd.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Conto Modificato.", vbInformation)
    End Sub

    ''' <summary>
    ''' Fills two grids. DataGridView1 gets the raw fields, with columns 6 and 7 holding the
    ''' grouping ids that Button1 uses. DataGridView4 gets the same first six fields plus the
    ''' grouping descriptions looked up by id.
    ''' </summary>
    Private Sub RiempiElencoConti()
        DataGridView1.Rows.Clear()
        DataGridView4.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Count Rec
        Dim strSQL = "SELECT Count(*) FROM ContiPD"
        Dim objCmd As New OleDbCommand(strSQL, objConnection)
        Dim objDr As OleDbDataReader = objCmd.ExecuteReader()
        objDr.Read()
        Dim numRec As String
        numRec = objDr.Item(0)
        objDr.Close()


        If numRec > 0 Then
            strSQL = "SELECT * FROM ContiPD"
            objCmd = New OleDbCommand(strSQL, objConnection)
            objDr = objCmd.ExecuteReader()


            ' One index serves both grids because each read adds exactly one row to each, so row i
            ' in both grids comes from the same record.
            For i As Integer = 0 To numRec - 1 Step 1
                objDr.Read()
                DataGridView1.Rows.Add(1)

                DataGridView1(0, i).Value = objDr.Item(0).ToString
                DataGridView1(1, i).Value = objDr.Item(1).ToString
                DataGridView1(2, i).Value = objDr.Item(2).ToString
                DataGridView1(3, i).Value = objDr.Item(3).ToString
                DataGridView1(4, i).Value = objDr.Item(4).ToString
                DataGridView1(5, i).Value = objDr.Item(5).ToString
                ' These are kept as raw values rather than strings, and Button1 converts them with
                ' CStr to search the id combos.
                DataGridView1(6, i).Value = objDr.Item(6)
                DataGridView1(7, i).Value = objDr.Item(7)

                DataGridView4.Rows.Add(1)

                DataGridView4(0, i).Value = objDr.Item(0).ToString
                DataGridView4(1, i).Value = objDr.Item(1).ToString
                DataGridView4(2, i).Value = objDr.Item(2).ToString
                DataGridView4(3, i).Value = objDr.Item(3).ToString
                DataGridView4(4, i).Value = objDr.Item(4).ToString
                DataGridView4(5, i).Value = objDr.Item(5).ToString

                'ID RAG 1

                Dim sql = "SELECT count(*) FROM RagContiPD WHERE ID=" & objDr.Item(6).ToString
                ' For each account, a Count(*) on RagContiPD with the stored id decides whether to
                ' read its Descrizione or show Nessuno. This lookup runs while objDr is still open
                ' on the same connection.
                Dim objC As New OleDbCommand(sql, objConnection)
                Dim objD As OleDbDataReader = objC.ExecuteReader()
                objD.Read()
                Dim Trov As Integer
                Trov = objD.Item(0)
                objD.Close()
                ' An id with no matching row, such as the 0 saved when Nessuno was chosen, shows
                ' Nessuno instead of reading from an empty result.
                If Trov > 0 Then
                    sql = "SELECT Descrizione FROM RagContiPD WHERE ID=" & objDr.Item(6).ToString
                    Dim cDS As New OleDbCommand(sql, objConnection)
                    Dim DRS As OleDbDataReader = cDS.ExecuteReader()

                    DRS.Read()

                    DataGridView4(6, i).Value = DRS.Item(0).ToString

                    DRS.Close()
                Else
                    DataGridView4(6, i).Value = "Nessuno"
                End If


                ' The same count-then-read lookup runs for the subgroup id in field 7 and fills
                ' column 7.
                sql = "SELECT count(*) FROM SottoRagContiPD WHERE ID=" & objDr.Item(7).ToString
                Dim ObjC2 As New OleDbCommand(sql, objConnection)
                Dim objD2 As OleDbDataReader = ObjC2.ExecuteReader()
                objD2.Read()
                Dim Trov2 As Integer
                Trov2 = objD2.Item(0)
                objD2.Close()
                If Trov2 > 0 Then
                    sql = "SELECT Descrizione FROM SottoRagContiPD WHERE ID=" & objDr.Item(7).ToString
                    Dim ObjC3 As New OleDbCommand(sql, objConnection)
                    Dim objD3 As OleDbDataReader = ObjC3.ExecuteReader()

                    objD3.Read()

                    DataGridView4(7, i).Value = objD3.Item(0).ToString

                    objD3.Close()
                Else
                    DataGridView4(7, i).Value = "Nessuno"
                End If


            Next i


            objDr.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The grid rows these boxes were copied from have just been rebuilt, so the selection
        ' boxes are cleared.
        TextBox1.Text = ""
        TextBox2.Text = ""

        TextBox21.Text = ""
        TextBox20.Text = ""
    End Sub


    Private Sub TabPage3_RegionChanged(sender As Object, e As EventArgs) Handles TabPage3.RegionChanged
        ' Any region change on TabPage3 triggers a full reload of both account grids.
        RiempiElencoConti()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Prepares the grouping selection for editing. TextBox12 gets the id, which ModificaRag
        ' uses in its WHERE clause. TextBox11 gets the description, which its TextChanged handler
        ' copies into TextBox10.
        TextBox11.Text = TextBox14.Text
        TextBox12.Text = TextBox13.Text
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Same preparation for subgroups: TextBox17 gets the id, and TextBox16 gets the
        ' description that is copied into TextBox15.
        TextBox16.Text = TextBox19.Text
        TextBox17.Text = TextBox18.Text
    End Sub

    Private Sub ComboBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox6.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' Keeps the id combo on the same index as the description combo. This relies on
        ' RiempiComboRag building both lists in the same order.
        ComboBox8.SelectedIndex = ComboBox6.SelectedIndex
    End Sub

    Private Sub ComboBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Same index pairing for subgroups, relying on RiempiComboSottoRag.
        ComboBox9.SelectedIndex = ComboBox7.SelectedIndex
    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        ' TextBox10 is the value that InserisciRag and ModificaRag save, so editing TextBox11
        ' changes what gets stored.
        TextBox10.Text = TextBox11.Text
    End Sub

    Private Sub TextBox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.TextChanged
        TextBox15.Text = TextBox16.Text
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim a As Integer
        a = MsgBox("Inserire il Raggruppamento " & TextBox10.Text & " come Nuovo Raggruppamento?", vbYesNo)
        If a = vbYes Then
            ' After the insert, both the grid and the combos are reloaded so the new grouping can
            ' be chosen for accounts right away.
            InserisciRag()
            CancRag()
            RiempiElencoRag()
            RiempiComboRag()
        End If

    End Sub

    ''' <summary>
    ''' Lists grouping ids and descriptions in DataGridView2, then clears TextBox14 and TextBox13
    ''' because the rows were rebuilt.
    ''' </summary>
    Private Sub RiempiElencoRag()
        'RagGRID
        DataGridView2.Rows.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Count Rec
        Dim strSQL = "SELECT Count(*) FROM RagContiPD"
        Dim objCmd As New OleDbCommand(strSQL, objConnection)
        Dim objDr As OleDbDataReader = objCmd.ExecuteReader()
        objDr.Read()
        Dim numRec As String
        numRec = objDr.Item(0)
        objDr.Close()


        If numRec > 0 Then
            strSQL = "SELECT * FROM RagContiPD"
            objCmd = New OleDbCommand(strSQL, objConnection)
            objDr = objCmd.ExecuteReader()


            For i As Integer = 0 To numRec - 1 Step 1
                objDr.Read()

                DataGridView2.Rows.Add(1)

                DataGridView2(0, i).Value = objDr.Item(0).ToString
                DataGridView2(1, i).Value = objDr.Item(1).ToString

            Next i


            objDr.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        TextBox14.Text = ""
        TextBox13.Text = ""

    End Sub

    ''' <summary>
    ''' Clears the editing boxes. TextBox10 follows TextBox11 through its TextChanged handler, so it
    ''' empties too.
    ''' </summary>
    Private Sub CancRag()
        TextBox11.Text = ""
        TextBox12.Text = ""
    End Sub
    ''' <summary>
    ''' Inserts one RagContiPD row that carries only the description from TextBox10. No id is given
    ''' in the statement.
    ''' </summary>
    Private Sub InserisciRag()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim SQL As String
        Dim objCmd As OleDbCommand
        Dim objDa As OleDbDataAdapter

        SQL = "INSERT INTO RagContiPD (Descrizione) VALUES "
        SQL = SQL & "(?)"

        objCmd = New OleDbCommand(SQL, objConnection)
        objCmd.Parameters.AddWithValue("@Descrizione", TextBox10.Text)

        objDa = objCmd.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Raggruppamento Inserito.", vbInformation)

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' TextBox12 holds the id prepared by Button6, and a blank value means nothing was
        ' prepared.
        If TextBox12.Text = "" Then
            MsgBox("Nessun Raggruppamento selezionato.", vbExclamation)
            Exit Sub
        End If
        Dim a As Integer
        a = MsgBox("Modificare il Raggruppamento " & TextBox11.Text & "?", vbYesNo)
        If a = vbYes Then
            ModificaRag()
            CancRag()
            ' Only the grid is reloaded here, so the combos keep the earlier description until
            ' RiempiComboRag runs again.
            RiempiElencoRag()

        End If
    End Sub

    Private Sub ModificaRag()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQL As String
        Dim objCmd As OleDbCommand
        Dim objDa As OleDbDataAdapter

        ' The description comes first and the id second, matching the order of the parameters
        ' added below.
        SQL = "UPDATE RagContiPD SET Descrizione=? WHERE ID=?"


        objCmd = New OleDbCommand(SQL, objConnection)
        objCmd.Parameters.AddWithValue("@Descrizione", TextBox10.Text)
        objCmd.Parameters.AddWithValue("@ID", CInt(TextBox12.Text))

        objDa = objCmd.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Raggruppamento Modificato.", vbInformation)
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim a As Integer
        ' Works like Button5, but for subgroups, and reloads the subgroup grid and combos.
        a = MsgBox("Inserire il Sotto Raggruppamento " & TextBox15.Text & " come Nuovo Sotto Raggruppamento?", vbYesNo)
        If a = vbYes Then
            InserisciSottoRag()
            CancSottoRag()
            RiempiElencoSottoRag()
            RiempiComboSottoRag()
        End If

    End Sub

    ''' <summary>
    ''' Works like RiempiElencoRag, but reads SottoRagContiPD into DataGridView3 and clears
    ''' TextBox19 and TextBox18.
    ''' </summary>
    Private Sub RiempiElencoSottoRag()
        DataGridView3.Rows.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Count Rec
        Dim strSQL = "SELECT Count(*) FROM SottoRagContiPD"
        Dim objCmd As New OleDbCommand(strSQL, objConnection)
        Dim objDr As OleDbDataReader = objCmd.ExecuteReader()
        objDr.Read()
        Dim numRec As String
        numRec = objDr.Item(0)
        objDr.Close()


        If numRec > 0 Then
            strSQL = "SELECT * FROM SottoRagContiPD"
            objCmd = New OleDbCommand(strSQL, objConnection)
            objDr = objCmd.ExecuteReader()


            For i As Integer = 0 To numRec - 1 Step 1
                objDr.Read()

                DataGridView3.Rows.Add(1)

                DataGridView3(0, i).Value = objDr.Item(0).ToString
                DataGridView3(1, i).Value = objDr.Item(1).ToString

            Next i


            objDr.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        TextBox19.Text = ""
        TextBox18.Text = ""

    End Sub

    ''' <summary>
    ''' Works like CancRag, and TextBox15 empties through TextBox16's TextChanged handler.
    ''' </summary>
    Private Sub CancSottoRag()
        TextBox16.Text = ""
        TextBox17.Text = ""
    End Sub
    ''' <summary>
    ''' Inserts one SottoRagContiPD row using the description in TextBox15.
    ''' </summary>
    Private Sub InserisciSottoRag()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim SQL As String
        Dim objCmd As OleDbCommand
        Dim objDa As OleDbDataAdapter

        SQL = "INSERT INTO SottoRagContiPD (Descrizione) VALUES "
        SQL = SQL & "(?)"

        objCmd = New OleDbCommand(SQL, objConnection)
        objCmd.Parameters.AddWithValue("@Descrizione", TextBox15.Text)

        objDa = objCmd.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Sotto Raggruppamento Inserito.", vbInformation)

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' TextBox17 holds the subgroup id prepared by Button9.
        If TextBox17.Text = "" Then
            MsgBox("Nessun Sotto Raggruppamento selezionato.", vbExclamation)
            Exit Sub
        End If
        Dim a As Integer
        a = MsgBox("Modificare il Sotto Raggruppamento " & TextBox16.Text & "?", vbYesNo)
        If a = vbYes Then
            ModificaSottoRag()
            CancSottoRag()
            RiempiElencoSottoRag()
        End If
    End Sub


    ''' <summary>
    ''' Saves the description in TextBox16 to the SottoRagContiPD row whose id is in TextBox17. CInt
    ''' throws if that id text is not numeric.
    ''' </summary>
    Private Sub ModificaSottoRag()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQL As String
        Dim objCmd As OleDbCommand
        Dim objDa As OleDbDataAdapter
        SQL = "UPDATE SottoRagContiPD SET Descrizione=? WHERE ID=?"
        objCmd = New OleDbCommand(SQL, objConnection)
        objCmd.Parameters.AddWithValue("@Descrizione", TextBox16.Text)
        objCmd.Parameters.AddWithValue("@ID", CInt(TextBox17.Text))
        objDa = objCmd.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Sotto Raggruppamento Modificato.", vbInformation)
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox3 from the text of the four IVA fields on the Principale form, read each
    ''' time this runs. No item is selected afterwards.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)
    End Sub
End Class
