' Manages the inventory form's grid columns, their configurable captions, and the switch between
' two stock layouts that the messages call release 1.0 and release 2.0. The layout in use is
' recorded as a row in Table19 with CODICE '2.0'. controllo2_0 reads that row into
' controlloDUE_ZERO, and visibilità shows or hides the matching controls from that flag. Migration
' walks the ComboBox1 entries, refills the grid for each with riempilista, and copies every grid
' row into Table20 through adegua20. Only after that does creatable19_20 write the marker row.
' Every database routine here opens the shared objConnection if it is closed and closes it again
' before returning, so they can be called one after another.
Imports MySql.Data.MySqlClient
Partial Public Class zInventarioMagazzini
    Inherits System.Windows.Forms.Form

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' A future date is pulled back to today. If the assignment raises this event again, the
        ' value is no longer greater than today, so the clamp does not repeat.
        If DateTimePicker1.Value > Date.Today Then
            DateTimePicker1.Value = Date.Today
        End If

        If DateTimePicker1.Value = Date.Today Then
        End If

    End Sub

    ''' <summary>
    ''' Each checkbox drives one grid column: CheckBox2→5, 3→10, 4→2, 5→3, 6→14, 7→15, 8→9,
    ''' 9/10/11→6/7/8, and 12/13/14→11/12/13. Columns 0, 1 and 4 are not touched here. CheckBox9–14
    ''' pair with the six columns whose headers AssegnaDatiMerce renames.
    ''' </summary>
    Private Sub controllocheck()

        If CheckBox2.Checked = True Then
            DataGridView1.Columns(5).Visible = True
        Else
            DataGridView1.Columns(5).Visible = False
        End If

        If CheckBox3.Checked = True Then
            DataGridView1.Columns(10).Visible = True
        Else
            DataGridView1.Columns(10).Visible = False
        End If

        If CheckBox4.Checked = True Then
            DataGridView1.Columns(2).Visible = True
        Else
            DataGridView1.Columns(2).Visible = False
        End If

        If CheckBox5.Checked = True Then
            DataGridView1.Columns(3).Visible = True
        Else
            DataGridView1.Columns(3).Visible = False
        End If

        If CheckBox6.Checked = True Then
            DataGridView1.Columns(14).Visible = True
        Else
            DataGridView1.Columns(14).Visible = False
        End If

        If CheckBox7.Checked = True Then
            DataGridView1.Columns(15).Visible = True
        Else
            DataGridView1.Columns(15).Visible = False
        End If

        If CheckBox8.Checked = True Then
            DataGridView1.Columns(9).Visible = True
        Else
            DataGridView1.Columns(9).Visible = False
        End If

        If CheckBox9.Checked = True Then
            DataGridView1.Columns(6).Visible = True
        Else
            DataGridView1.Columns(6).Visible = False
        End If
        If CheckBox10.Checked = True Then
            DataGridView1.Columns(7).Visible = True
        Else
            DataGridView1.Columns(7).Visible = False
        End If
        If CheckBox11.Checked = True Then
            DataGridView1.Columns(8).Visible = True
        Else
            DataGridView1.Columns(8).Visible = False
        End If

        If CheckBox12.Checked = True Then
            DataGridView1.Columns(11).Visible = True
        Else
            DataGridView1.Columns(11).Visible = False
        End If
        If CheckBox13.Checked = True Then
            DataGridView1.Columns(12).Visible = True
        Else
            DataGridView1.Columns(12).Visible = False
        End If
        If CheckBox14.Checked = True Then
            DataGridView1.Columns(13).Visible = True
        Else
            DataGridView1.Columns(13).Visible = False
        End If
    End Sub

    Private Sub InventarioMagazzini_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The marker check has to run before the buttons are chosen. Button4 (migrate) is offered
        ' only while the flag is 0, and Button3 (revert) only while it is 1.
        controllo2_0()
        If controlloDUE_ZERO = 0 Then
            Button4.Visible = True
            Button3.Visible = False

            visibilità()
        Else
            Button3.Visible = True
            Button4.Visible = False

            visibilità()
        End If

        ' When Principale's title contains "Ottica", AssegnaDatiMerce is skipped, so the six
        ' configurable columns keep their designer captions. Both paths end at labelcomune.
        If Principale.Text.Contains("Ottica") = True Then
            GoTo labelbassa1
        Else
            GoTo labelbassa2
        End If

labelbassa1:
        GoTo labelcomune

labelbassa2:
        AssegnaDatiMerce()

        GoTo labelcomune


labelcomune:

    End Sub

    ''' <summary>
    ''' Gives the six configurable columns their captions from fields 2–7 of the Table04 row with ID
    ''' 1. A blank field or a missing row falls back to "Dato 01".."Dato 06".
    ''' </summary>
    Private Sub AssegnaDatiMerce()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comm As MySqlCommand
        Dim reader As MySqlDataReader
        Dim codelen As Integer

        Dim strSearch As Object
        ' count(*) always returns exactly one row, so this Read is safe even when no row has ID 1.
        ' The count then decides whether the full row can be read.
        strSearch = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""
        comm = New MySqlCommand(strSearch, objConnection)
        reader = comm.ExecuteReader()

        reader.Read()
        codelen = CInt(reader(0))
        reader.Close()

        If codelen > 0 Then
            strSearch = "SELECT * FROM Table04 WHERE ID=" & 1 & ""
            comm = New MySqlCommand(strSearch, objConnection)
            reader = comm.ExecuteReader()

            reader.Read()
            ' Leading and trailing spaces are stripped. For example, "  Size " becomes "Size",
            ' while a field of only spaces becomes "" and takes the default on the next line.
            CheckBox9.Text = reader(2).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox9.Text = "" Then CheckBox9.Text = "Dato 01"
            CheckBox10.Text = reader(3).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox10.Text = "" Then CheckBox10.Text = "Dato 02"
            CheckBox11.Text = reader(4).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox11.Text = "" Then CheckBox11.Text = "Dato 03"
            CheckBox12.Text = reader(5).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox12.Text = "" Then CheckBox12.Text = "Dato 04"
            CheckBox13.Text = reader(6).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox13.Text = "" Then CheckBox13.Text = "Dato 05"
            CheckBox14.Text = reader(7).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox14.Text = "" Then CheckBox14.Text = "Dato 06"
            reader.Close()

        Else

            CheckBox9.Text = "Dato 01"
            CheckBox10.Text = "Dato 02"
            CheckBox11.Text = "Dato 03"
            CheckBox12.Text = "Dato 04"
            CheckBox13.Text = "Dato 05"
            CheckBox14.Text = "Dato 06"

        End If

        ' The captions are copied from the checkbox texts, so each toggle and the column it
        ' controls (see controllocheck) show the same label.
        DataGridView1.Columns(6).HeaderText = CheckBox9.Text
        DataGridView1.Columns(7).HeaderText = CheckBox10.Text
        DataGridView1.Columns(8).HeaderText = CheckBox11.Text
        DataGridView1.Columns(11).HeaderText = CheckBox12.Text
        DataGridView1.Columns(12).HeaderText = CheckBox13.Text
        DataGridView1.Columns(13).HeaderText = CheckBox14.Text

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sets controlloDUE_ZERO from the number of Table19 rows with CODICE '2.0'.
    ''' </summary>
    Private Sub controllo2_0()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comm As MySqlCommand
        Dim reader As MySqlDataReader
        Dim codelen As Object
        Dim strSearch As Object

        strSearch = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"
        comm = New MySqlCommand(strSearch, objConnection)
        reader = comm.ExecuteReader()

        reader.Read()
        codelen = reader(0)
        reader.Close()

        ' Only a count of exactly 1 gives flag 1. No row, or a duplicate marker (count 2), both
        ' leave the flag at 0.
        If codelen = 1 Then

            controlloDUE_ZERO = 1

        Else

            controlloDUE_ZERO = 0

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If MsgBox("ATTENZIONE!!!" & Chr(13) & "Si è avviata l'operazione per adeguare il magazzino alla release 2.0" & Chr(13) & "Questa operazione è consigliata ma potrebbe richiedere molto tempo." & Chr(13) & Chr(13) & "Proseguire ugualmente?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' The loop stops at Count - 2, so the last ComboBox1 entry is never migrated. Changing
            ' SelectedIndex comes first because adegua20 uses it to pick the MAGAZZINO value
            ' stored with each row.
            For k As Integer = 0 To Me.ComboBox1.Items.Count - 2

                ComboBox1.SelectedIndex = k
                clearlista()

                ' CheckBox16–18 are cleared before each riempilista, so every entry is refilled
                ' with those boxes unchecked.
                CheckBox16.Checked = False
                CheckBox17.Checked = False
                CheckBox18.Checked = False

                riempilista()

                adegua20()

            Next k

            ' The marker is written only after the loop finishes. This way controllo2_0 reports 1
            ' only once every iterated entry has been copied.
            clearlista()

            creatable19_20()
            controlloDUE_ZERO = 1
            MsgBox("Adeguamento release 2.0 completato!", MsgBoxStyle.Information)
            visibilità()
        End If

    End Sub

    ''' <summary>
    ''' Inserts one Table20 row for each current grid row, tagged with the selected entry's
    ''' MAGAZZINO value. The connection is opened once for the whole batch.
    ''' </summary>
    Private Sub adegua20()

        Dim codi(4) As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim tasso1, tasso2 As Double

        For j As Integer = 0 To Me.DataGridView1.Rows.Count - 1

            ' The chunk array is reset for every row. Without this, a short code would inherit the
            ' later chunks of the previous row's longer code.
            Array.Clear(codi, 0, codi.Length)

            ' Cuts the column 0 text into chunks of at most 250 characters for Note1–Note4. For a
            ' 600-character code: k=0 gives 0–249, k=1 gives 250–499, and k=2 finds 100 left (not
            ' more than 250), takes 500–599 and exits. A code of exactly 250 characters goes whole
            ' into codi(0). Text beyond 1000 characters is not stored in any Note field.
            For k As Integer = 0 To 3
                If Me.DataGridView1.Item(0, j).Value.ToString.Length - 250 * k > 250 Then
                    codi(k) = Me.DataGridView1.Item(0, j).Value.ToString.Substring(250 * k, 250)
                Else
                    codi(k) = Me.DataGridView1.Item(0, j).Value.ToString.Substring((250 * k), Me.DataGridView1.Item(0, j).Value.ToString.Length - 250 * k)
                    Exit For
                End If
            Next

            Dim commerce As Object
            Dim StringSelect As MySqlCommand

            commerce = "INSERT INTO Table20 ("
            commerce = commerce & "CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5," _
                           & "CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11," _
                           & "CampoV1,CampoV2,CampoN1,CampoN2," _
                           & "Note1,Note2,Note3,Note4"
            commerce = commerce & ") VALUES ("

            commerce = commerce & "@CODICE,@CampoA1,@CampoA2,@CampoA3,@CampoA4,@CampoA5," _
                           & "@CampoA6,@CampoA7,@CampoA8,@CampoA9,@CampoA10,@CampoA11," _
                           & "@CampoV1,@CampoV2,@CampoN1,@CampoN2," _
                           & "@Note1,@Note2,@Note3,@Note4"
            commerce = commerce & ")"

            StringSelect = New MySqlCommand(commerce, Me.objConnection)

            ' Grid columns map to Table20 as follows: 0→CODICE, 2/3/4→CampoA1–A3, 6/7/8/9→A4–A7,
            ' 11/12/13/14→A8–A11, and 1→CampoN1. Columns 5 and 10 are handled separately below as
            ' numbers.
            StringSelect.Parameters.AddWithValue("@CODICE", Me.DataGridView1.Item(0, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA1", Me.DataGridView1.Item(2, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA2", Me.DataGridView1.Item(3, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA3", Me.DataGridView1.Item(4, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA4", Me.DataGridView1.Item(6, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA5", Me.DataGridView1.Item(7, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA6", Me.DataGridView1.Item(8, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA7", Me.DataGridView1.Item(9, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA8", Me.DataGridView1.Item(11, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA9", Me.DataGridView1.Item(12, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA10", Me.DataGridView1.Item(13, j).Value.ToString)
            StringSelect.Parameters.AddWithValue("@CampoA11", Me.DataGridView1.Item(14, j).Value.ToString)

            ' A blank column 5 is stored from the literal "0,0". Any other value is parsed with
            ' CDbl and written back through CStr, so both directions use the current culture's
            ' number format.
            If Me.DataGridView1.Item(5, j).Value.ToString.Replace("'", "''") = "" Then
                tasso1 = CDbl("0,0")
            Else
                tasso1 = CDbl(Me.DataGridView1.Item(5, j).Value.ToString.Replace("'", "''"))
            End If

            StringSelect.Parameters.AddWithValue("@CampoV1", CStr(tasso1))

            If Me.DataGridView1.Item(10, j).Value.ToString.Replace("'", "''") = "" Then
                tasso2 = CDbl("0,0")
            Else
                tasso2 = CDbl(Me.DataGridView1.Item(10, j).Value.ToString.Replace("'", "''"))
            End If

            StringSelect.Parameters.AddWithValue("@CampoV2", CStr(tasso2))

            StringSelect.Parameters.AddWithValue("@CampoN1", Me.DataGridView1.Item(1, j).Value.ToString)
            ' MAGAZZINO is indexed by the same position as the ComboBox1 selection that
            ' riempilista just loaded.
            StringSelect.Parameters.AddWithValue("@CampoN2", Me.MAGAZZINO(ComboBox1.SelectedIndex))

            ' Chunks that were never filled are Nothing. Concatenating with "" turns them into
            ' empty strings for the parameter.
            StringSelect.Parameters.AddWithValue("@Note1", codi(0) & "")
            StringSelect.Parameters.AddWithValue("@Note2", codi(1) & "")
            StringSelect.Parameters.AddWithValue("@Note3", codi(2) & "")
            StringSelect.Parameters.AddWithValue("@Note4", codi(3) & "")

            Dim objReader As MySqlDataAdapter = StringSelect.ExecuteScalar()

        Next

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Writes the Table19 marker row that controllo2_0 looks for. It inserts without checking
    ''' first, so running it twice creates a second row, which makes controllo2_0 return 0. It also
    ''' swaps the buttons so only the revert action is offered.
    ''' </summary>
    Private Sub creatable19_20()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim commerce As Object
        Dim StringSelect As MySqlCommand

        commerce = "INSERT INTO Table19 (CODICE) VALUES ('2.0')"

        StringSelect = New MySqlCommand(commerce, Me.objConnection)

        Dim objReader As MySqlDataAdapter = StringSelect.ExecuteScalar()

        Button4.Visible = False
        Button3.Visible = True

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


    ''' <summary>
    ''' Reverting empties the whole of Table20 and removes the marker. What happens next depends on
    ''' Principale.TextBoxROL.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' With TextBoxROL empty, the user must confirm, and the form stays in the 1.0 state.
        If Principale.TextBoxROL.Text = "" Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Si è avviata l'operazione per adeguare il magazzino alla release 1.0" & Chr(13) & "Questa operazione è sconsigliata. Proseguire?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim commerce As Object
                Dim StringSelect As MySqlCommand

                commerce = "Delete FROM Table20"

                StringSelect = New MySqlCommand(commerce, Me.objConnection)

                Dim objReader As MySqlDataAdapter = StringSelect.ExecuteScalar()

                commerce = "Delete FROM Table19 WHERE CODICE='2.0'"

                StringSelect = New MySqlCommand(commerce, Me.objConnection)

                objReader = StringSelect.ExecuteScalar()

                Button4.Visible = True
                Button3.Visible = False

                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

                controlloDUE_ZERO = 0
                MsgBox("Adeguamento release 1.0 completato!", MsgBoxStyle.Information)
                visibilità()
            End If
        Else

            ' With TextBoxROL filled, there is no prompt. After the delete, the same migration
            ' loop as Button4 runs at once, so the net effect is that Table20 is rebuilt from the
            ' current grid data.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim commerce As Object
            Dim StringSelect As MySqlCommand

            commerce = "Delete FROM Table20"

            StringSelect = New MySqlCommand(commerce, Me.objConnection)

            Dim objReader As MySqlDataAdapter = StringSelect.ExecuteScalar()

            commerce = "Delete FROM Table19 WHERE CODICE='2.0'"

            StringSelect = New MySqlCommand(commerce, Me.objConnection)

            objReader = StringSelect.ExecuteScalar()

            Button4.Visible = True
            Button3.Visible = False

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' The flag is reset to 0 before the rebuild and set back to 1 only after
            ' creatable19_20 has written the marker again.
            controlloDUE_ZERO = 0

            For k As Integer = 0 To Me.ComboBox1.Items.Count - 2

                ComboBox1.SelectedIndex = k
                clearlista()

                CheckBox16.Checked = False
                CheckBox17.Checked = False
                CheckBox18.Checked = False

                riempilista()

                adegua20()

            Next k
            creatable19_20()
            controlloDUE_ZERO = 1
            visibilità()
            MsgBox("Il Modulo Rete On Line è Attivo!" & Chr(13) & "Ripristino automatico della release 2.0!", MsgBoxStyle.Exclamation)

        End If

    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The dialog starts on the printer name saved in Principale.TextBox8, when one is saved.
        PrintDialog1 = New PrintDialog()

        If Principale.TextBox8.Text <> "" Then
            PrintDialog1.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintDialog1.ShowDialog()
        ' The dialog result is not examined, so the name shown when the dialog closes is stored
        ' back whichever button closed it.
        Principale.TextBox8.Text = PrintDialog1.PrinterSettings.PrinterName

    End Sub

    ''' <summary>
    ''' Flag 0 hides the 2.0-only controls (PictureBox9, CheckBox16, RadioButton4–6, Label18,
    ''' TextBox14) and shows PictureBox6/7. Flag 1 does the reverse.
    ''' </summary>
    Private Sub visibilità()

        If controlloDUE_ZERO = 0 Then
            PictureBox9.Visible = False
            CheckBox16.Visible = False
            RadioButton4.Visible = False
            RadioButton5.Visible = False
            RadioButton6.Visible = False
            Label18.Visible = False
            TextBox14.Visible = False
            PictureBox7.Visible = True
            PictureBox6.Visible = True

        Else
            PictureBox9.Visible = True
            CheckBox16.Visible = True
            RadioButton4.Visible = True
            RadioButton5.Visible = True
            RadioButton6.Visible = True
            Label18.Visible = True
            TextBox14.Visible = True
            PictureBox7.Visible = False
            PictureBox6.Visible = False

        End If
        ' The three filter boxes are always cleared, so the form never shows a filter left checked
        ' across a layout switch.
        CheckBox16.Checked = False
        CheckBox17.Checked = False
        CheckBox18.Checked = False

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        ' The export runs only when the grid has rows. Any exception from ProspettoXLS is reported
        ' as Excel being unavailable, whatever actually caused it.
        If Me.DataGridView1.RowCount > 0 Then
            MsgBox("premere 'OK' ed attendere la fine del'esporazione del file.")
            Try
                ProspettoXLS()
            Catch ex As Exception
                MsgBox("Impossibile accedere alle funzioni Excel di Office.", MsgBoxStyle.Exclamation)
            End Try
        Else
            MsgBox("L'elenco è vuoto!", MsgBoxStyle.Exclamation)
        End If

    End Sub

End Class
