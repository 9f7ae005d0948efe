' Maintains a chart of accounts (ContiPD) and two grouping tables (RagContiPD and SottoRagContiPD)
' through OleDb, showing each in grids and combo boxes and letting the user insert or update rows.
' On Shown the grids and combos are filled. Clicking an account row highlights it and copies its
' ID and description. Button1 then loads the row into the edit fields, and the insert and update
' buttons write them back, clear the fields and refill the grid. Every database method opens the
' shared objConnection if it is closed and closes it before returning, so each one starts from a
' closed connection. The readers first run a Count(*) query and then call Read exactly that many
' times. Description combos and ID combos are filled in the same row order, so the same index in
' each refers to the same record.
Partial Class PartitaDoppia
    Inherits System.Windows.Forms.Form

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The row is highlighted before its values are copied, and both steps act on the grid's
    ''' CurrentRow rather than on e.RowIndex.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        EvidenziaLineaConto()
        SelezionaLineaConto()

    End Sub

    ''' <summary>
    ''' Every row is reset to white before the current row is painted yellow, so at most one row
    ''' stays highlighted however many clicks came before. The RowCount check skips the work when
    ''' the grid is empty.
    ''' </summary>
    Private Sub EvidenziaLineaConto()
        Dim Index As Integer

        If Me.DataGridView1.RowCount > 0 Then
            For Index = 0 To DataGridView1.RowCount - 1
                Me.DataGridView1.Rows(Index).DefaultCellStyle.BackColor = Color.White
            Next
            Me.DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Grid column 1 holds the account description and column 0 its ID. The ID goes to TextBox2,
    ''' which Button1 passes on to TextBox4, the key that ModificaConto uses in its WHERE clause.
    ''' </summary>
    Private Sub SelezionaLineaConto()

        Me.TextBox1.Text = Me.DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
        Me.TextBox2.Text = Me.DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' Copies the selected account into the edit fields read by InserisciConto and ModificaConto.
    ''' TextBox4 receives the ID for the update key, and TextBox9 receives the description shown in
    ''' Button3's confirmation message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.TextBox4.Text = Me.TextBox2.Text
        Me.TextBox9.Text = Me.TextBox1.Text
        Me.TextBox5.Text = Me.DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
        Me.TextBox6.Text = Me.DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
        Me.TextBox7.Text = Me.DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
        Me.TextBox8.Text = Me.DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value
        ' SelectedItem matches by item equality, so the stored TIPOLOGIA text must equal one of
        ' the five strings added by riempicomboTipologia.
        Me.ComboBox1.SelectedItem = Me.DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Value
        ' FindStringExact returns -1 when no item matches, which leaves ComboBox8 with no
        ' selection. Only ComboBox8 is set here: ComboBox6's handler pushes its index into
        ' ComboBox8, but nothing pushes an index the other way.
        Me.ComboBox8.SelectedIndex = Me.ComboBox8.FindStringExact(CStr(Me.DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value))
        Me.ComboBox9.SelectedIndex = Me.ComboBox9.FindStringExact(CStr(Me.DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value))

    End Sub

    ''' <summary>
    ''' An empty TextBox4 means no row has been loaded with Button1 since the last CancConto, so
    ''' there is no ID to update. After a confirmed update the fields are cleared and the grid is
    ''' reloaded to show the saved values.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.TextBox4.Text = "" Then
            MsgBox("Nessun Conto selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Modificare il conto " & Me.TextBox9.Text & "?", vbYesNo) = vbYes Then
            ModificaConto()
            CancConto()
            RiempiElencoConti()
        End If

    End Sub

    ''' <summary>
    ''' Marking every keystroke as handled stops typing in the combo, so only the listed choices can
    ''' be picked.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled() = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Fills every grid and combo once the form is visible. RiempiElencoConti looks up group
    ''' descriptions directly in the database, so it does not depend on the combos being filled
    ''' first.
    ''' </summary>
    Private Sub PartitaDoppia_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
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
    ''' Loads the payment method names from Pagamento into ComboBox2, sorted by Nome, and selects
    ''' the first one if there is any.
    ''' </summary>
    Private Sub riempiModalitàPagamento()
        Dim Quanti As Integer
        Dim Indice As Integer
        Dim QS As String
        Dim Conta As System.Data.OleDb.OleDbCommand
        Dim ContaRec As System.Data.OleDb.OleDbDataReader
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oRead As System.Data.OleDb.OleDbDataReader
        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        QS = "SELECT count(*) FROM Pagamento"
        Conta = New System.Data.OleDb.OleDbCommand(QS, objConnection)
        ContaRec = Conta.ExecuteReader
        ContaRec.Read()
        ' The count sets how many rows the second reader will be asked for.
        Quanti = CInt(ContaRec(0))
        ContaRec.Close()

        QS = "SELECT Nome FROM Pagamento ORDER BY Nome"
        oCmd = New System.Data.OleDb.OleDbCommand(QS, objConnection)
        oRead = oCmd.ExecuteReader

        ' With 3 rows Indice runs from 0 to 2, giving three Read calls. With 0 rows the range 0 To
        ' -1 is empty and nothing is read.
        For Indice = 0 To Quanti - 1
            oRead.Read()
            ComboBox2.Items.Add(oRead(0).ToString)
        Next Indice

        oRead.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The first method is selected only when at least one name was loaded, because index 0
        ' does not exist in an empty list.
        If ComboBox2.Items.Count > 0 Then ComboBox2.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Fills two description/ID combo pairs for groups: ComboBox6 with ComboBox8, and ComboBox13
    ''' with ComboBox12. Each pair starts with "Nessuno" paired with "0", so index 0 means "no
    ''' group" and maps to ID 0. This is also the default ID that InserisciConto uses when the ID
    ''' text is empty.
    ''' </summary>
    Private Sub RiempiComboRag()
        ComboBox6.Items.Clear()
        ComboBox8.Items.Clear()
        ComboBox13.Items.Clear()
        ComboBox12.Items.Clear()
        ComboBox6.Items.Add("Nessuno")
        ComboBox8.Items.Add("0")
        ComboBox13.Items.Add("Nessuno")
        ComboBox12.Items.Add("0")

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery As String
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oRead As System.Data.OleDb.OleDbDataReader

        Dim Ultimo As String
        strQuery = "SELECT Count(*) FROM RagContiPD"
        oCmd = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        oRead = oCmd.ExecuteReader
        oRead.Read()
        Ultimo = oRead.Item(0)

        oRead.Close()

        ' When the table is empty the second query is skipped, and the combos hold only their
        ' placeholder entries.
        If Ultimo > 0 Then
            strQuery = "SELECT * FROM RagContiPD"
            Dim oCmd1 As System.Data.OleDb.OleDbCommand
            Dim oRead1 As System.Data.OleDb.OleDbDataReader
            oCmd1 = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
            oRead1 = oCmd1.ExecuteReader

            For A As Integer = 0 To Ultimo - 1
                oRead1.Read()
                ' Column 1 (the description) goes to the display combos and column 0 (the ID) to
                ' the ID combos. They are added in the same step so their indexes stay aligned.
                ComboBox6.Items.Add(oRead1.Item(1))
                ComboBox8.Items.Add(oRead1.Item(0))
                ComboBox13.Items.Add(oRead1.Item(1))
                ComboBox12.Items.Add(oRead1.Item(0))

            Next
            oRead1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Resets ComboBox13 to the placeholder and clears TextBox13 and TextBox14, the values that
        ' Button6 copies into the group edit fields.
        ComboBox13.SelectedIndex = 0
        Me.TextBox13.Text = ""
        Me.TextBox14.Text = ""

    End Sub
    ''' <summary>
    ''' Mirrors RiempiComboRag for sub-groups. Descriptions go to ComboBox7 and ComboBox15, IDs go
    ''' to ComboBox9 and ComboBox14, and each list starts with the "Nessuno"/"0" pair.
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

        Dim strQuery As String
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oRead As System.Data.OleDb.OleDbDataReader

        Dim Ultimo As String
        strQuery = "SELECT Count(*) FROM SottoRagContiPD"
        oCmd = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        oRead = oCmd.ExecuteReader
        oRead.Read()
        Ultimo = oRead.Item(0)

        oRead.Close()

        If Ultimo > 0 Then
            strQuery = "SELECT * FROM SottoRagContiPD"
            Dim oCmd1 As System.Data.OleDb.OleDbCommand
            Dim oRead1 As System.Data.OleDb.OleDbDataReader
            oCmd1 = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
            oRead1 = oCmd1.ExecuteReader

            For A As Integer = 0 To Ultimo - 1
                oRead1.Read()
                ComboBox7.Items.Add(oRead1.Item(1))
                ComboBox9.Items.Add(oRead1.Item(0))
                ComboBox15.Items.Add(oRead1.Item(1))
                ComboBox14.Items.Add(oRead1.Item(0))

            Next
            oRead1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' ComboBox15 goes back to the placeholder, and TextBox19 and TextBox18, which Button9
        ' copies from, are cleared.
        ComboBox15.SelectedIndex = 0
        Me.TextBox19.Text = ""
        Me.TextBox18.Text = ""

    End Sub

    ''' <summary>
    ''' Appends the five account types to ComboBox1 and ComboBox10 and selects "Cliente" in both.
    ''' The lists are not cleared first, so every call adds five more entries; Shown is the only
    ''' caller here.
    ''' </summary>
    Private Sub riempicomboTipologia()
        Me.ComboBox1.Items.Add("Cliente")
        Me.ComboBox1.Items.Add("Fornitore")
        Me.ComboBox1.Items.Add("Cassa")
        Me.ComboBox1.Items.Add("Banca")
        Me.ComboBox1.Items.Add("Altro")
        Me.ComboBox1.SelectedIndex = 0

        Me.ComboBox10.Items.Add("Cliente")
        Me.ComboBox10.Items.Add("Fornitore")
        Me.ComboBox10.Items.Add("Cassa")
        Me.ComboBox10.Items.Add("Banca")
        Me.ComboBox10.Items.Add("Altro")
        Me.ComboBox10.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Insert needs no selected row. The INSERT supplies no ID column, so the existing ID in
    ''' TextBox4 is not used. On confirmation the row is written, the edit fields are cleared and
    ''' the grids are reloaded.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If MsgBox("Inserire il conto " & Me.TextBox5.Text & " come Nuovo Conto?", vbYesNo) = vbYes Then
            InserisciConto()
            CancConto()
            RiempiElencoConti()
        End If

    End Sub

    ''' <summary>
    ''' Clearing TextBox4 makes Button3 refuse an update until Button1 loads a row again. The combo
    ''' boxes keep their current selections.
    ''' </summary>
    Private Sub CancConto()
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox4.Text = ""
    End Sub

    ''' <summary>
    ''' Writes a new ContiPD row from the edit fields, taking the group and sub-group IDs from the
    ''' text of ComboBox8 and ComboBox9.
    ''' </summary>
    Private Sub InserisciConto()
        Dim myCommand As System.Data.OleDb.OleDbCommand
        Dim d As System.Data.OleDb.OleDbDataAdapter
        Dim strQuery As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ID1 As Integer = 0
        Dim ID2 As Integer = 0

        ' The ID text is converted to Integer implicitly. An empty combo keeps the default 0, and
        ' the "Nessuno" entry gives "0", so both cases store ID 0.
        If Me.ComboBox8.Text <> "" Then
            ID1 = Me.ComboBox8.Text
        End If
        If Me.ComboBox9.Text <> "" Then
            ID2 = Me.ComboBox9.Text
        End If

        ' OleDb binds "?" placeholders by position, not by parameter name, so the AddWithValue
        ' calls below must follow this column order exactly.
        strQuery = "INSERT INTO ContiPD " _
         & "(Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRAG,IDSRag) " _
         & "VALUES " _
         & "(?,?,?,?,?,?,?)"


        myCommand = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        myCommand.Parameters.AddWithValue("@Descrizione", Me.TextBox5.Text)
        myCommand.Parameters.AddWithValue("@Piva", Me.TextBox6.Text)
        myCommand.Parameters.AddWithValue("@CODFISC", Me.TextBox7.Text)
        myCommand.Parameters.AddWithValue("@IBAN", Me.TextBox8.Text)
        myCommand.Parameters.AddWithValue("@TIPOLOGIA", Me.ComboBox1.Text)
        myCommand.Parameters.AddWithValue("@IDRAG", ID1)
        myCommand.Parameters.AddWithValue("@IDSRag", ID2)

        d = myCommand.ExecuteScalar()

        ' Closing here keeps the rule that each method leaves objConnection closed for the next
        ' caller.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Conto Inserito.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Updates every editable column of the account whose ID is in TextBox4, using the same field
    ''' sources and ID rules as InserisciConto.
    ''' </summary>
    Private Sub ModificaConto()
        Dim myCommand As System.Data.OleDb.OleDbCommand
        Dim d As System.Data.OleDb.OleDbDataAdapter
        Dim strQuery As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ID1 As Integer = 0
        Dim ID2 As Integer = 0

        If Me.ComboBox8.Text <> "" Then
            ID1 = Me.ComboBox8.Text
        End If
        If Me.ComboBox9.Text <> "" Then
            ID2 = Me.ComboBox9.Text
        End If

        strQuery = "UPDATE ContiPD SET Descrizione=?,"
        strQuery = strQuery & "Piva=?,"
        strQuery = strQuery & "CODFISC=?,"
        strQuery = strQuery & "IBAN=?,"
        strQuery = strQuery & "TIPOLOGIA=?,"
        strQuery = strQuery & "IDRag=?,"
        strQuery = strQuery & "IDSRag=? WHERE ID=?"


        myCommand = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        myCommand.Parameters.AddWithValue("@Descrizione", Me.TextBox5.Text)
        myCommand.Parameters.AddWithValue("@Piva", Me.TextBox6.Text)
        myCommand.Parameters.AddWithValue("@CODFISC", Me.TextBox7.Text)
        myCommand.Parameters.AddWithValue("@IBAN", Me.TextBox8.Text)
        myCommand.Parameters.AddWithValue("@TIPOLOGIA", Me.ComboBox1.Text)
        myCommand.Parameters.AddWithValue("@IDRag", ID1)
        myCommand.Parameters.AddWithValue("@IDSRag", ID2)
        ' The ID parameter is added last because its "?" is the last placeholder, in the WHERE
        ' clause.
        myCommand.Parameters.AddWithValue("@ID", Me.TextBox4.Text)

        d = myCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Conto Modificato.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Rebuilds both account grids. DataGridView1 gets the eight raw columns, which Button1 reads
    ''' back. DataGridView4 gets the first six columns plus the descriptions for the group ID in
    ''' column 6 and the sub-group ID in column 7. Finally it clears the selection text boxes, so no
    ''' account is left selected after a refresh.
    ''' </summary>
    Private Sub RiempiElencoConti()
        Me.DataGridView1.Rows.Clear()
        Me.DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery As String
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oRead As System.Data.OleDb.OleDbDataReader

        Dim Ultimo As String
        strQuery = "SELECT Count(*) FROM ContiPD"
        oCmd = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        oRead = oCmd.ExecuteReader
        oRead.Read()
        Ultimo = oRead.Item(0)

        oRead.Close()

        If Ultimo > 0 Then
            strQuery = "SELECT * FROM ContiPD"
            Dim oCmd1 As System.Data.OleDb.OleDbCommand
            Dim oRead1 As System.Data.OleDb.OleDbDataReader
            oCmd1 = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
            oRead1 = oCmd1.ExecuteReader

            For A As Integer = 0 To Ultimo - 1
                oRead1.Read()

                ' Both grids were cleared at the start, so each added row lands at index A and the
                ' Item(column, A) writes address it.
                DataGridView1.Rows.Add(1)
                DataGridView1.Item(0, A).Value = oRead1.Item(0).ToString
                DataGridView1.Item(1, A).Value = oRead1.Item(1).ToString
                DataGridView1.Item(2, A).Value = oRead1.Item(2).ToString
                DataGridView1.Item(3, A).Value = oRead1.Item(3).ToString
                DataGridView1.Item(4, A).Value = oRead1.Item(4).ToString
                DataGridView1.Item(5, A).Value = oRead1.Item(5).ToString
                DataGridView1.Item(6, A).Value = oRead1.Item(6).ToString
                DataGridView1.Item(7, A).Value = oRead1.Item(7).ToString

                DataGridView4.Rows.Add(1)
                DataGridView4.Item(0, A).Value = oRead1.Item(0).ToString
                DataGridView4.Item(1, A).Value = oRead1.Item(1).ToString
                DataGridView4.Item(2, A).Value = oRead1.Item(2).ToString
                DataGridView4.Item(3, A).Value = oRead1.Item(3).ToString
                DataGridView4.Item(4, A).Value = oRead1.Item(4).ToString
                DataGridView4.Item(5, A).Value = oRead1.Item(5).ToString

                Dim strQuery1 As String
                Dim oCmd4 As System.Data.OleDb.OleDbCommand
                Dim oRead2 As System.Data.OleDb.OleDbDataReader

                Dim Ultimo1 As Integer
                ' For each account, a count query checks that its group ID exists before the
                ' description is read, so the Read below always has a row to return.
                strQuery1 = "SELECT count(*) FROM RagContiPD WHERE ID=?"
                oCmd4 = New System.Data.OleDb.OleDbCommand(strQuery1, objConnection)
                oCmd4.Parameters.AddWithValue("@ID", oRead1.Item(6))
                oRead2 = oCmd4.ExecuteReader
                oRead2.Read()
                Ultimo1 = oRead2.Item(0)
                oRead2.Close()
                If Ultimo1 > 0 Then
                    Dim oRead3 As System.Data.OleDb.OleDbDataReader
                    strQuery1 = "SELECT Descrizione FROM RagContiPD WHERE ID=?"
                    Dim oCmd3 As System.Data.OleDb.OleDbCommand
                    oCmd3 = New System.Data.OleDb.OleDbCommand(strQuery1, objConnection)
                    oCmd3.Parameters.AddWithValue("@ID", oRead1.Item(6))
                    oRead3 = oCmd3.ExecuteReader
                    oRead3.Read()
                    DataGridView4.Item(6, A).Value = oRead3.Item(0).ToString
                    oRead3.Close()

                Else
                    ' No match, including the default ID 0 when no group row has that ID, is shown
                    ' as "Nessuno", the same label the combos use for "no group".
                    DataGridView4.Item(6, A).Value = "Nessuno"

                End If

                Dim strQuery2 As String
                Dim oCmd5 As System.Data.OleDb.OleDbCommand
                Dim oRead4 As System.Data.OleDb.OleDbDataReader

                Dim Ultimo2 As Integer
                ' The same existence check and lookup are repeated for the sub-group ID in column
                ' 7.
                strQuery2 = "SELECT count(*) FROM SottoRagContiPD WHERE ID=?"
                oCmd5 = New System.Data.OleDb.OleDbCommand(strQuery2, objConnection)
                oCmd5.Parameters.AddWithValue("@ID", oRead1.Item(7))
                oRead4 = oCmd5.ExecuteReader
                oRead4.Read()
                Ultimo2 = oRead4.Item(0)
                oRead4.Close()
                If Ultimo2 > 0 Then
                    Dim oRead7 As System.Data.OleDb.OleDbDataReader
                    strQuery2 = "SELECT Descrizione FROM SottoRagContiPD WHERE ID=?"
                    Dim oCmd6 As System.Data.OleDb.OleDbCommand
                    oCmd6 = New System.Data.OleDb.OleDbCommand(strQuery2, objConnection)
                    oCmd6.Parameters.AddWithValue("@ID", oRead1.Item(7))
                    oRead7 = oCmd6.ExecuteReader
                    oRead7.Read()
                    DataGridView4.Item(7, A).Value = oRead7.Item(0).ToString
                    oRead7.Close()
                Else
                    DataGridView4.Item(7, A).Value = "Nessuno"

                End If

            Next
            oRead1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox21.Text = ""
        TextBox20.Text = ""


    End Sub


    ''' <summary>
    ''' Reloads the account grids whenever this tab page's region changes.
    ''' </summary>
    Private Sub TabPage3_RegionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RiempiElencoConti()
    End Sub

    ''' <summary>
    ''' Copies the group description into TextBox11 and the group ID into TextBox12. TextBox11's
    ''' change handler passes the description on to TextBox10, which InserisciRag and ModificaRag
    ''' save, and TextBox12 is the key Button4 requires.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextBox11.Text = Me.TextBox14.Text
        TextBox12.Text = Me.TextBox13.Text
    End Sub

    ''' <summary>
    ''' Does the same for sub-groups: TextBox16 receives the description (mirrored to TextBox15) and
    ''' TextBox17 the ID checked by Button7.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextBox16.Text = Me.TextBox19.Text
        TextBox17.Text = Me.TextBox18.Text
    End Sub
    Private Sub ComboBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled() = True
    End Sub
    ''' <summary>
    ''' Moves the ID combo to the same index as the description combo. This relies on RiempiComboRag
    ''' having added both lists in the same order.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComboBox8.SelectedIndex = ComboBox6.SelectedIndex
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled() = True
    End Sub
    ''' <summary>
    ''' Keeps ComboBox9 (sub-group IDs) on the same index as ComboBox7 (sub-group descriptions).
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComboBox9.SelectedIndex = ComboBox7.SelectedIndex
    End Sub

    ''' <summary>
    ''' Mirroring means CancRag, by clearing TextBox11, also clears TextBox10.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextBox10.Text = TextBox11.Text
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextBox15.Text = TextBox16.Text
    End Sub

    ''' <summary>
    ''' After inserting, both the grid and the combos are refilled, so the new group can be picked
    ''' in ComboBox6 straight away.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Inserire il Raggruppamento " & Me.TextBox10.Text & " come Nuovo Raggruppamento?", vbYesNo) = vbYes Then
            InserisciRag()
            CancRag()
            RiempiElencoRag()
            RiempiComboRag()
        End If
    End Sub
    ''' <summary>
    ''' Fills DataGridView2 with each group's ID (column 0) and description (column 1), using the
    ''' same count-then-read pattern, and then clears TextBox14 and TextBox13.
    ''' </summary>
    Private Sub RiempiElencoRag()
        Me.DataGridView2.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery As String
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oRead As System.Data.OleDb.OleDbDataReader

        Dim Ultimo As String
        strQuery = "SELECT Count(*) FROM RagContiPD"
        oCmd = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        oRead = oCmd.ExecuteReader
        oRead.Read()
        Ultimo = oRead.Item(0)

        oRead.Close()

        If Ultimo > 0 Then
            strQuery = "SELECT * FROM RagContiPD"
            Dim oCmd1 As System.Data.OleDb.OleDbCommand
            Dim oRead1 As System.Data.OleDb.OleDbDataReader
            oCmd1 = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
            oRead1 = oCmd1.ExecuteReader

            For A As Integer = 0 To Ultimo - 1
                oRead1.Read()

                DataGridView2.Rows.Add(1)
                DataGridView2.Item(0, A).Value = oRead1.Item(0).ToString
                DataGridView2.Item(1, A).Value = oRead1.Item(1).ToString

            Next
            oRead1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Me.TextBox14.Text = ""
        Me.TextBox13.Text = ""



    End Sub

    Private Sub CancRag()
        Me.TextBox11.Text = ""
        Me.TextBox12.Text = ""
    End Sub

    ''' <summary>
    ''' Inserts a group using only the description from TextBox10; the INSERT supplies no ID column.
    ''' </summary>
    Private Sub InserisciRag()
        Dim myCommand As System.Data.OleDb.OleDbCommand
        Dim d As System.Data.OleDb.OleDbDataAdapter
        Dim strQuery As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        strQuery = "INSERT INTO RagContiPD " _
         & "(Descrizione) " _
         & "VALUES " _
         & "(?)"

        myCommand = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        myCommand.Parameters.AddWithValue("@Descrizione", Me.TextBox10.Text)

        d = myCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Raggruppamento Inserito.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' An empty TextBox12 means no group ID has been copied in with Button6. Only the grid is
    ''' refreshed on this path; the combo lists are refilled by RiempiComboRag, which is not called
    ''' here.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.TextBox12.Text = "" Then
            MsgBox("Nessun Raggruppamento selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Modificare il Raggruppamento " & Me.TextBox11.Text & "?", vbYesNo) = vbYes Then
            ModificaRag()
            CancRag()
            RiempiElencoRag()
        End If
    End Sub

    ''' <summary>
    ''' Sets the description from TextBox10 on the group whose ID is in TextBox12. The two
    ''' parameters follow the positional order of the placeholders.
    ''' </summary>
    Private Sub ModificaRag()
        Dim myCommand As System.Data.OleDb.OleDbCommand
        Dim d As System.Data.OleDb.OleDbDataAdapter
        Dim strQuery As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        strQuery = "UPDATE RagContiPD SET Descrizione=?" _
        & " WHERE ID=?"


        myCommand = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        myCommand.Parameters.AddWithValue("@Descrizione", Me.TextBox10.Text)
        myCommand.Parameters.AddWithValue("@ID", Me.TextBox12.Text)

        d = myCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Raggruppamento Modificato.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' The sub-group counterpart of Button5: insert, clear the edit fields, then refill both the
    ''' grid and the combos.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Inserire il Sotto Raggruppamento " & Me.TextBox15.Text & " come Nuovo Sotto Raggruppamento?", vbYesNo) = vbYes Then
            InserisciSottoRag()
            CancSottoRag()
            RiempiElencoSottoRag()
            RiempiComboSottoRag()
        End If
    End Sub
    ''' <summary>
    ''' Fills DataGridView3 with sub-group IDs and descriptions, then clears TextBox19 and
    ''' TextBox18.
    ''' </summary>
    Private Sub RiempiElencoSottoRag()
        Me.DataGridView3.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery As String
        Dim oCmd As System.Data.OleDb.OleDbCommand
        Dim oRead As System.Data.OleDb.OleDbDataReader

        Dim Ultimo As String
        strQuery = "SELECT Count(*) FROM SottoRagContiPD"
        oCmd = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        oRead = oCmd.ExecuteReader
        oRead.Read()
        Ultimo = oRead.Item(0)
        oRead.Close()

        If Ultimo > 0 Then
            strQuery = "SELECT * FROM SottoRagContiPD"
            Dim oCmd1 As System.Data.OleDb.OleDbCommand
            Dim oRead1 As System.Data.OleDb.OleDbDataReader
            oCmd1 = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
            oRead1 = oCmd1.ExecuteReader

            For A As Integer = 0 To Ultimo - 1
                oRead1.Read()

                DataGridView3.Rows.Add(1)
                DataGridView3.Item(0, A).Value = oRead1.Item(0).ToString
                DataGridView3.Item(1, A).Value = oRead1.Item(1).ToString

            Next
            oRead1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Me.TextBox19.Text = ""
        Me.TextBox18.Text = ""



    End Sub

    ''' <summary>
    ''' Clearing TextBox16 also clears TextBox15 through TextBox16's change handler.
    ''' </summary>
    Private Sub CancSottoRag()
        Me.TextBox16.Text = ""
        Me.TextBox17.Text = ""
    End Sub

    ''' <summary>
    ''' Inserts a sub-group using only the description from TextBox15.
    ''' </summary>
    Private Sub InserisciSottoRag()
        Dim myCommand As System.Data.OleDb.OleDbCommand
        Dim d As System.Data.OleDb.OleDbDataAdapter
        Dim strQuery As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        strQuery = "INSERT INTO SottoRagContiPD " _
         & "(Descrizione) " _
         & "VALUES " _
         & "(?)"

        myCommand = New System.Data.OleDb.OleDbCommand(strQuery, objConnection)
        myCommand.Parameters.AddWithValue("@Descrizione", Me.TextBox15.Text)

        d = myCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Sotto Raggruppamento Inserito.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' An empty TextBox17 means no sub-group ID is loaded. After a confirmed update only
    ''' DataGridView3 is refilled, not the sub-group combos.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.TextBox17.Text = "" Then
            MsgBox("Nessun Sotto Raggruppamento selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Modificare il Sotto Raggruppamento " & Me.TextBox16.Text & "?", vbYesNo) = vbYes Then
            ModificaSottoRag()
            CancSottoRag()
            RiempiElencoSottoRag()
        End If
    End Sub

End Class
