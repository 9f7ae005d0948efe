' Drives an inventory form backed by MySQL: it shows or hides grid columns per checkbox, labels
' six data columns from Table04, and moves stock between a "release 1.0" and a "release 2.0"
' layout. The 2.0 migration selects each warehouse in ComboBox1 in turn, reloads DataGridView1
' through clearlista and riempilista, then has adegua20 insert every grid row into Table20;
' creatable19_20 finally writes a '2.0' marker row into Table19. The shared flag controlloDUE_ZERO
' records which layout is active: controllo2_0 sets it from the marker at startup, and the button
' handlers set it after each change. visibilità then shows the matching set of controls. Each
' database method opens the shared objConnection when it is closed and closes it again before
' returning.
Imports MySql.Data.MySqlClient
Partial Public Class zInventarioMagazzini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls declared WithEvents; CheckBox2 to CheckBox14 each toggle one DataGridView1 column
    ''' in controllocheck, and PictureBox6/7/9, Label18, Button3 and Button4 are switched by the
    ''' release flag.
    ''' </summary>
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' Dates in the future are pulled back to today, so the picker can never hold a date after
        ' the current day.
        If DateTimePicker1.Value > Date.Today Then
            DateTimePicker1.Value = Date.Today
        End If
        If DateTimePicker1.Value = Date.Today Then
        End If
    End Sub

    ''' <summary>
    ''' Each checkbox is paired with a fixed column index: CheckBox2 with 5 (quantity in adegua20),
    ''' CheckBox3 with 10 (price), CheckBox4/5 with 2/3, CheckBox8 with 9, CheckBox9-11 with 6-8,
    ''' CheckBox12-14 with 11-13, and CheckBox6/7 with 14/15.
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

    Private Sub zInventarioMagazzini_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The warehouse combo must be filled before anything else, because the migration buttons
        ' iterate over its items.
        riempicombomagazzini()
        ' The flag must be read before the buttons are chosen: 0 offers the upgrade (Button4), 1
        ' offers the rollback (Button3).
        Call controllo2_0()
        If controlloDUE_ZERO = 0 Then
            Button4.Visible = True
            Button3.Visible = False
            Call visibilità()
        Else
            Button3.Visible = True
            Button4.Visible = False
            Call visibilità()
        End If

        ' When the main window title contains "Ottica", the six data columns keep their default
        ' captions and no Table04 lookup is made.
        If Not Principale.Text.Contains("Ottica") Then
            AssegnaDatiMerce()
        End If

    End Sub

    ''' <summary>
    ''' Gives the six free data columns their captions from row ID 1 of Table04, falling back to
    ''' "Dato 01" to "Dato 06".
    ''' </summary>
    Private Sub AssegnaDatiMerce()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim myCmd As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim sqlStr As Object
        Dim TABLE01 As Integer

        ' The row count is checked first, so a missing row is handled without reading from an
        ' empty reader.
        sqlStr = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""
        myCmd = New MySqlCommand(sqlStr, objConnection)
        myReader = myCmd.ExecuteReader()
        myReader.Read()
        TABLE01 = CInt(myReader.Item(0))
        myReader.Close()

        If TABLE01 > 0 Then
            sqlStr = "SELECT * FROM Table04 WHERE ID=" & 1 & ""
            Dim myCmd02 As MySqlCommand
            Dim myReader02 As MySqlDataReader
            myCmd02 = New MySqlCommand(sqlStr, objConnection)
            myReader02 = myCmd02.ExecuteReader()
            myReader02.Read()

            ' Table04 fields 2 to 7 map in order to CheckBox9 to CheckBox14; a blank or all-space
            ' field, e.g. "  ", trims to "" and gets the default caption.
            CheckBox9.Text = myReader02.Item(2).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox9.Text = "" Then CheckBox9.Text = "Dato 01"
            CheckBox10.Text = myReader02.Item(3).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox10.Text = "" Then CheckBox10.Text = "Dato 02"
            CheckBox11.Text = myReader02.Item(4).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox11.Text = "" Then CheckBox11.Text = "Dato 03"
            CheckBox12.Text = myReader02.Item(5).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox12.Text = "" Then CheckBox12.Text = "Dato 04"
            CheckBox13.Text = myReader02.Item(6).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox13.Text = "" Then CheckBox13.Text = "Dato 05"
            CheckBox14.Text = myReader02.Item(7).ToString.TrimStart(" ").TrimEnd(" ")
            If CheckBox14.Text = "" Then CheckBox14.Text = "Dato 06"
            myReader02.Close()

        Else

            CheckBox9.Text = "Dato 01"
            CheckBox10.Text = "Dato 02"
            CheckBox11.Text = "Dato 03"
            CheckBox12.Text = "Dato 04"
            CheckBox13.Text = "Dato 05"
            CheckBox14.Text = "Dato 06"

        End If

        ' Headers copy the checkbox captions, so CheckBox9 names column 6, the same column it
        ' toggles in controllocheck, and likewise for the other five.
        DataGridView1.Columns(6).HeaderText = CheckBox9.Text
        DataGridView1.Columns(7).HeaderText = CheckBox10.Text
        DataGridView1.Columns(8).HeaderText = CheckBox11.Text
        DataGridView1.Columns(11).HeaderText = CheckBox12.Text
        DataGridView1.Columns(12).HeaderText = CheckBox13.Text
        DataGridView1.Columns(13).HeaderText = CheckBox14.Text

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


    End Sub

    ''' <summary>
    ''' Sets controlloDUE_ZERO from the number of '2.0' marker rows in Table19.
    ''' </summary>
    Private Sub controllo2_0()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim myCmd As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim sqlStr As Object
        Dim uno As Object
        sqlStr = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"
        myCmd = New MySqlCommand(sqlStr, objConnection)
        myReader = myCmd.ExecuteReader()
        myReader.Read()
        uno = myReader.Item(0)
        myReader.Close()
        ' Only a count of exactly 1 yields 1; zero rows, or two rows left by a repeated insert,
        ' both give 0.
        If uno = 1 Then
            controlloDUE_ZERO = 1
        Else
            controlloDUE_ZERO = 0
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Nothing is written unless the user answers Yes; the message warns that the operation can
        ' take a long time.
        If MsgBox("ATTENZIONE!!!" & Chr(13) & "Si è avviata l'operazione per adeguare il magazzino alla release 2.0" & Chr(13) & "Questa operazione è consigliata ma potrebbe richiedere molto tempo." & Chr(13) & Chr(13) & "Proseguire ugualmente?", MsgBoxStyle.YesNo) = vbYes Then

            'Magazzino 10 lettura dataGrid con salvataggio da tabella 06 a Tabella 20
            Dim con1 As Integer
            For con1 = 0 To ComboBox1.Items.Count - 2 'IL -2 SERVE A TOGLIERE DALLA COMBO LA VOCE NON ASSEGNATA E PER PARTIRE DA ZERO
                ComboBox1.SelectedIndex = con1
                'CHIAMO ADEGUA20 DENTRO AL RESELECT COSì VA COSTRUENDO I DATAGRIDVIEW MAGAZZINO PER MAGAZZINO
                clearlista()
                ' Checkboxes 16 to 18 are cleared before each reload so that riempilista runs with
                ' the same settings for every warehouse.
                CheckBox16.Checked = False
                CheckBox17.Checked = False
                CheckBox18.Checked = False
                riempilista()
                adegua20()
                'FATTO
            Next
            ' After the last warehouse the grid is emptied, then the marker row and the flag are
            ' set, so the form reports 2.0 only once every insert has run.
            clearlista()
            creatable19_20()
            controlloDUE_ZERO = 1
            MsgBox("Adeguamento release 2.0 completato!", MsgBoxStyle.Information)
            Call visibilità()
        End If

    End Sub
    ''' <summary>
    ''' Copies every row currently in DataGridView1 into Table20 for the warehouse selected in
    ''' ComboBox1, one INSERT per row.
    ''' </summary>
    Private Sub adegua20()

        ' Five slots are allocated, but only indexes 0 to 3 are filled and stored, as Note1 to
        ' Note4.
        Dim arraycampoN(4) As String


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim varQuantita As Double
        Dim varPrezzo As Double
        For count1 = 0 To DataGridView1.Rows.Count - 1

            ' The slots are cleared for each row so that pieces from a longer previous code do not
            ' leak into a shorter one.
            Array.Clear(arraycampoN, 0, arraycampoN.Length)
            For count2 = 0 To 3
                ' Column 0 is cut into pieces of at most 250 characters. For a length of 600:
                ' pieces at 0 (250), 250 (250), then 500 (the remaining 100), and the loop stops.
                ' For a length of exactly 500, the second piece is 250 and the loop stops.
                ' Anything past 1000 characters is not stored.
                If DataGridView1.Item(0, count1).Value.ToString.Length - (250 * count2) > 250 Then
                    arraycampoN(count2) = DataGridView1.Item(0, count1).Value.ToString.Substring((250 * count2), 250)
                Else
                    ' For an empty value this is Substring(0, 0), which gives "", so Note1 is
                    ' empty.
                    arraycampoN(count2) = DataGridView1.Item(0, count1).Value.ToString.Substring((250 * count2), (DataGridView1.Item(0, count1).Value.ToString.Length - (250 * count2)))
                    Exit For
                End If
            Next


            Dim count As Object
            Dim comando As MySqlCommand
            Dim adapter As MySqlDataAdapter
            ' The statement uses named parameters, so grid text goes to MySQL as values rather
            ' than as part of the SQL text.
            count = "INSERT INTO Table20 ("
            count = count & "CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,"
            count = count & "CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
            count = count & "CampoV1,CampoV2,CampoN1,CampoN2,"
            count = count & "Note1,Note2,Note3,Note4"
            count = count & ") VALUES ("
            count = count & "@CODICE,@CampoA1,@CampoA2,@CampoA3,@CampoA4,@CampoA5,"
            count = count & "@CampoA6,@CampoA7,@CampoA8,@CampoA9,@CampoA10,@CampoA11,"

            ' An empty quantity cell becomes the string "0,0", which is converted to Double using
            ' the current culture before being sent as text.
            If DataGridView1.Item(5, count1).Value.ToString.Replace("'", "''") = "" Then
                varQuantita = "0,0"
            Else
                varQuantita = DataGridView1.Item(5, count1).Value.ToString.Replace("'", "''")
            End If
            count = count & "@CampoV1,"

            If DataGridView1.Item(10, count1).Value.ToString.Replace("'", "''") = "" Then
                varPrezzo = "0,0"
            Else
                varPrezzo = DataGridView1.Item(10, count1).Value.ToString.Replace("'", "''")
            End If
            count = count & "@CampoV2,"

            count = count & "@CampoN1,"
            count = count & "@CampoN2,"

            count = count & "@Note1,@Note2,@Note3,@Note4"
            count = count & ")"

            comando = New MySqlCommand(count, objConnection)
            ' Grid columns map to Table20 as follows: 0 to CODICE, 2-4 to CampoA1-3, 6-8 to
            ' CampoA4-6, 9 to CampoA7, 11-13 to CampoA8-10, 14 to CampoA11, and 1 to CampoN1.
            ' Columns 5 and 10 go through the numeric conversions above.
            comando.Parameters.AddWithValue("@CODICE", DataGridView1.Item(0, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA1", DataGridView1.Item(2, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA2", DataGridView1.Item(3, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA3", DataGridView1.Item(4, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA4", DataGridView1.Item(6, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA5", DataGridView1.Item(7, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA6", DataGridView1.Item(8, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA7", DataGridView1.Item(9, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA8", DataGridView1.Item(11, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA9", DataGridView1.Item(12, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA10", DataGridView1.Item(13, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoA11", DataGridView1.Item(14, count1).Value.ToString)
            comando.Parameters.AddWithValue("@CampoV1", CStr(varQuantita))
            comando.Parameters.AddWithValue("@CampoV2", CStr(varPrezzo))
            comando.Parameters.AddWithValue("@CampoN1", DataGridView1.Item(1, count1).Value.ToString)
            ' CampoN2 holds the MAGAZZINO entry at the combo's current index, which ties each row
            ' to the warehouse being processed.
            comando.Parameters.AddWithValue("@CampoN2", MAGAZZINO(ComboBox1.SelectedIndex))
            ' Appending "" turns a cleared (Nothing) slot into an empty string, so short codes
            ' still supply all four parameters.
            comando.Parameters.AddWithValue("@Note1", arraycampoN(0) & "")
            comando.Parameters.AddWithValue("@Note2", arraycampoN(1) & "")
            comando.Parameters.AddWithValue("@Note3", arraycampoN(2) & "")
            comando.Parameters.AddWithValue("@Note4", arraycampoN(3) & "")
            ' The insert runs immediately for each row; the loop has no transaction, so a failure
            ' midway leaves the earlier rows in Table20.
            adapter = comando.ExecuteScalar()

        Next

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Marks the 2.0 layout as applied by inserting the '2.0' row that controllo2_0 later counts,
    ''' and swaps Button4 for Button3.
    ''' </summary>
    Private Sub creatable19_20()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim count As Object
        Dim comando As MySqlCommand
        Dim adapter As MySqlDataAdapter

        count = "INSERT INTO Table19 (CODICE) VALUES ('2.0')"
        comando = New MySqlCommand(count, objConnection)
        adapter = comando.ExecuteScalar()

        Button4.Visible = False
        Button3.Visible = True

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Reverts to 1.0 by emptying Table20 and removing the marker. When Principale.TextBoxROL holds
    ''' text, the same data is rebuilt straight away instead.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' The user is asked to confirm only when TextBoxROL is empty; otherwise the
        ' rollback-and-rebuild runs without a prompt.
        If Principale.TextBoxROL.Text = "" Then

            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Si è avviata l'operazione per adeguare il magazzino alla release 1.0" & Chr(13) & "Questa operazione è sconsigliata. Proseguire?", MsgBoxStyle.YesNo) = vbYes Then

                'qui ho inizializzato quindi riporto a zero per effettuare un nuovo allineamento
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()

                Dim count As Object
                Dim comando, comando2 As MySqlCommand
                Dim adapter, adapter2 As MySqlDataAdapter
                ' All of Table20 is deleted, not just the current warehouse, and then every '2.0'
                ' marker row.
                count = "Delete FROM Table20"
                comando = New MySqlCommand(count, objConnection)
                adapter = comando.ExecuteScalar()
                count = "Delete FROM Table19 WHERE CODICE='2.0'"
                comando2 = New MySqlCommand(count, objConnection)
                adapter2 = comando2.ExecuteScalar()

                Button4.Visible = True
                Button3.Visible = False

                If objConnection.State = ConnectionState.Open Then objConnection.Close()

                ' The flag is reset only after the connection is closed, so visibilità hides the
                ' 2.0 controls.
                controlloDUE_ZERO = 0
                MsgBox("Adeguamento release 1.0 completato!", MsgBoxStyle.Information)
                Call visibilità()
            End If

        Else

            'qui ho inizializzato quindi riporto a zero per effettuare un nuovo allineamento
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim count As Object
            Dim comando, comando2 As MySqlCommand
            Dim adapter, adapter2 As MySqlDataAdapter
            ' The delete runs first, so the rebuild below starts from an empty Table20 and does
            ' not duplicate rows.
            count = "Delete FROM Table20"

            comando = New MySqlCommand(count, objConnection)
            adapter = comando.ExecuteScalar()
            count = "Delete FROM Table19 WHERE CODICE='2.0'"
            comando2 = New MySqlCommand(count, objConnection)
            adapter2 = comando2.ExecuteScalar()

            Button4.Visible = True
            Button3.Visible = False

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            controlloDUE_ZERO = 0
            ' The same per-warehouse loop as Button4_Click, but without the final clearlista.
            For con1 = 0 To ComboBox1.Items.Count - 2 'IL -2 SERVE A TOGLIERE DALLA COMBO LA VOCE NON ASSEGNATA E PER PARTIRE DA ZERO
                ComboBox1.SelectedIndex = con1
                'CHIAMO ADEGUA20 DENTRO AL RESELECT COSì VA COSTRUENDO I DATAGRIDVIEW MAGAZZINO PER MAGAZZINO
                clearlista()
                CheckBox16.Checked = False
                CheckBox17.Checked = False
                CheckBox18.Checked = False
                riempilista()
                adegua20()
                'FATTO
            Next
            ' The marker is re-inserted and the flag set back to 1, so this branch ends in the 2.0
            ' state.
            creatable19_20()

            controlloDUE_ZERO = 1
            Call visibilità()

            MsgBox("Il Modulo Rete On Line è Attivo!" & Chr(13) & "Ripristino automatico della release 2.0!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' The dialog opens on the printer name stored in Principale.TextBox8 when one is set.
        PrintDialog1 = New PrintDialog()
        If Principale.TextBox8.Text <> "" Then
            PrintDialog1.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintDialog1.ShowDialog()
        ' The result of ShowDialog is not checked, so the dialog's printer name is written back
        ' however the dialog is closed.
        Principale.TextBox8.Text = PrintDialog1.PrinterSettings.PrinterName


    End Sub

    ''' <summary>
    ''' Switches controls by controlloDUE_ZERO: a value of 0 hides the 2.0 controls and shows
    ''' PictureBox6/7, and any other value does the reverse.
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

        ' The three checkboxes are cleared in both states, so every switch of layout starts with
        ' them unticked.
        CheckBox16.Checked = False
        CheckBox17.Checked = False
        CheckBox18.Checked = False

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles Button10.Click

        ' Export is offered only when the grid has rows; an empty grid gets a warning instead.
        If DataGridView1.RowCount > 0 Then

            MsgBox("premere 'OK' ed attendere la fine del'esporazione del file.", MsgBoxStyle.OkOnly)

            ' Any exception from ProspettoXLS is reported as Excel being unavailable, whatever its
            ' actual cause.
            Try
                ProspettoXLS()
            Catch ex As Exception
                MsgBox("Impossibile accedere alle funzioni Excel di Office.", MsgBoxStyle.Exclamation)
                Exit Sub
            End Try

        Else
            MsgBox("L'elenco è vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


    End Sub

End Class
