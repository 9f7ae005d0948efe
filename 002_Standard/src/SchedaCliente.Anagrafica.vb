' Loads and saves a client card: personal data from Anagrafica with its fidelity card, the list of
' visits, and the client's glasses with their frame and DX and SX lenses. All of this goes through
' the shared objConnection, which most methods open when it is closed and close when they finish.
' Clicking PictureBox6 or PictureBox7 sets a lens axis: the click handlers turn the point into an
' angle in degrees, write it to column 2 of DataGridView1 or DataGridView2, and store the point in
' ODX/ODY or OSX/OSY, and the Paint handlers draw a line from the centre (83,88) to that point.
' IDocchiale runs parallel to ComboBox1's items, and TextBox46 holds the ID of the glasses shown,
' empty for unsaved ones; lenses can only be saved once that ID exists. Notes are split into four
' 250-character columns on save and joined back on load.
Imports System.Data.OleDb
Imports System.Environment

Imports System.Drawing.Printing
Imports System.IO.Ports

Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the billing section and fills each of ComboBox7 to ComboBox13 with the same three VAT
    ''' rates read from Principale, selecting the first; Button38 is enabled unless
    ''' Principale.TextBox7 reads "NO".
    ''' </summary>
    Private Sub ControlloVisibileFatturazione()
        Button38.Visible = True
        Label68.Visible = True
        Label71.Visible = True
        Label72.Visible = True
        Label73.Visible = True
        Label74.Visible = True
        Label75.Visible = True
        Label76.Visible = True
        Label79.Visible = True
        Label80.Visible = True
        Label81.Visible = True
        Label82.Visible = True
        Label83.Visible = True
        Label84.Visible = True
        Label85.Visible = True
        Label86.Visible = True
        Label87.Visible = True
        Label88.Visible = True
        Label89.Visible = True
        Label98.Visible = True
        Label99.Visible = True
        Label100.Visible = True
        CheckBox14.Visible = True
        CheckBox15.Visible = True
        CheckBox16.Visible = True
        CheckBox17.Visible = True
        CheckBox18.Visible = True
        CheckBox19.Visible = True
        CheckBox20.Visible = True
        TextBox55.Visible = True
        TextBox59.Visible = True
        TextBox62.Visible = True
        TextBox65.Visible = True
        TextBox66.Visible = True
        TextBox70.Visible = True
        TextBox77.Visible = True
        TextBox78.Visible = True
        TextBox80.Visible = True
        TextBox81.Visible = True
        TextBox82.Visible = True
        TextBox83.Visible = True
        TextBox89.Visible = True
        TextBox90.Visible = True
        ' Each list is cleared before the rates are added, so calling this again does not
        ' duplicate them.
        ComboBox7.Items.Clear()
        ComboBox7.Items.Add(Principale.IVA2.Text)
        ComboBox7.Items.Add(Principale.IVA3.Text)
        ComboBox7.Items.Add(Principale.IVA4.Text)
        ComboBox7.SelectedIndex = 0
        ComboBox7.Visible = True
        ComboBox8.Items.Clear()
        ComboBox8.Items.Add(Principale.IVA2.Text)
        ComboBox8.Items.Add(Principale.IVA3.Text)
        ComboBox8.Items.Add(Principale.IVA4.Text)
        ComboBox8.SelectedIndex = 0
        ComboBox8.Visible = True
        ComboBox9.Items.Clear()
        ComboBox9.Items.Add(Principale.IVA2.Text)
        ComboBox9.Items.Add(Principale.IVA3.Text)
        ComboBox9.Items.Add(Principale.IVA4.Text)
        ComboBox9.SelectedIndex = 0
        ComboBox9.Visible = True
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(Principale.IVA2.Text)
        ComboBox10.Items.Add(Principale.IVA3.Text)
        ComboBox10.Items.Add(Principale.IVA4.Text)
        ComboBox10.SelectedIndex = 0
        ComboBox10.Visible = True
        ComboBox11.Items.Clear()
        ComboBox11.Items.Add(Principale.IVA2.Text)
        ComboBox11.Items.Add(Principale.IVA3.Text)
        ComboBox11.Items.Add(Principale.IVA4.Text)
        ComboBox11.SelectedIndex = 0
        ComboBox11.Visible = True
        ComboBox12.Items.Clear()
        ComboBox12.Items.Add(Principale.IVA2.Text)
        ComboBox12.Items.Add(Principale.IVA3.Text)
        ComboBox12.Items.Add(Principale.IVA4.Text)
        ComboBox12.SelectedIndex = 0
        ComboBox12.Visible = True
        ComboBox13.Items.Clear()
        ComboBox13.Items.Add(Principale.IVA2.Text)
        ComboBox13.Items.Add(Principale.IVA3.Text)
        ComboBox13.Items.Add(Principale.IVA4.Text)
        ComboBox13.SelectedIndex = 0
        ComboBox13.Visible = True

        PictureBox15.Size = New System.Drawing.Size(5, 916)



        If Principale.TextBox7.Text <> "NO" Then
            Button38.Enabled = True
            Label68.Text = "MODULO FATTURE PLUS (Mod Agg) - FATTURAZIONE RAPIDA"
        Else
            Button38.Enabled = False
            Label68.Text = "MODULO FATTURE PLUS (Mod Agg) - FATTURAZIONE RAPIDA"
        End If

    End Sub
    ''' <summary>
    ''' Loads the client whose ID is in ID into the personal data boxes, reading Anagrafica columns
    ''' by position. It then shows the client's fidelity card code or, when there is none, prepares
    ''' a new card for the next save.
    ''' </summary>
    Private Sub riempicampianagrafica()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query = "SELECT * FROM Anagrafica WHERE ID=?"
        Dim objCommand = NuovoComando(objConnection, query)
        objCommand.Parameters.AddWithValue("?", ID)
        Dim objReader As Common.DbDataReader = objCommand.ExecuteReader()
        ' Only one row is read. salvamodificheanagarafica writes each box filled here back under a
        ' named column (TextBox1 as Cognome, TextBox2 as Nome, TextBox3 as DomCitta and so on), so
        ' each position read here and the column written there must stay the same field.
        objReader.Read()
        TextBox35.Text = objReader.Item(0)
        TextBox1.Text = objReader.Item(2).ToString
        TextBox2.Text = objReader.Item(3).ToString
        TextBox3.Text = objReader.Item(12).ToString
        ' The birth date as stored: SALVA writes it back as a date.
        DateTimePicker1.Value = CDate(objReader.Item(5))
        TextBox5.Text = objReader.Item(21).ToString
        TextBox6.Text = objReader.Item(24).ToString
        TextBox7.Text = objReader.Item(4).ToString
        TextBox8.Text = objReader.Item(17).ToString

        ' The note is kept in positions 26 to 29 as parts of up to 250 characters; they are joined
        ' here and split again on save.
        TextBox9.Text = objReader.Item(26).ToString & objReader.Item(27).ToString & objReader.Item(28).ToString & objReader.Item(29).ToString


        ' When position 18 is empty, position 19 is shown instead, and a later save writes
        ' whatever the box holds into Mail1.
        TextBox34.Text = objReader.Item(18).ToString
        If TextBox34.Text = "" Then
            TextBox34.Text = objReader.Item(19).ToString
        End If
        TextBox51.Text = objReader.Item(13).ToString
        TextBox54.Text = objReader.Item(14).ToString

        objReader.Close()

        ' The cards are counted first, so a client without one never reaches Read on an empty
        ' result.
        query = "SELECT count(*) FROM TessereFidelity WHERE IDCliente=?"
        Dim objCommand2 = NuovoComando(objConnection, query)
        objCommand2.Parameters.AddWithValue("?", ID.ToString)
        Dim objReader2 As Common.DbDataReader = objCommand2.ExecuteReader()
        objReader2.Read()
        Dim conta As Object = objReader2.Item(0)
        objReader2.Close()

        If conta > 0 Then
            query = "SELECT Codice FROM TessereFidelity WHERE IDCliente=?"
            Dim objCommand1 = NuovoComando(objConnection, query)
            objCommand1.Parameters.AddWithValue("?", ID.ToString)
            Dim objReader1 As Common.DbDataReader = objCommand1.ExecuteReader()
            objReader1.Read()
            TextBox49.Text = objReader1.Item(0).ToString
            objReader1.Close()
        Else
            ' With no card on file, a code is generated, and TESSERA = 0 with a red Label64 marks
            ' it as unsaved; Button2_Click then inserts it through salvatessera and clears the
            ' mark.
            generaTessera()
            TESSERA = 0
            Label64.ForeColor = Color.Red
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        copiaDXSX()
        SuperControlloGrigliaS()
    End Sub
    ''' <summary>
    ''' Copies DataGridView1 into DataGridView2 (rows 0 to 2, columns 0 to 4), adding a user value
    ''' to column 0. It then moves the point OSX/OSY to match the axis in column 2 of the current
    ''' row.
    ''' </summary>
    Private Sub copiaDXSX()
        Dim addsottraxocchio As Double = 0
        Dim inputValoreAddSottra As String = "0,00"

        inputValoreAddSottra = InputBox("Inserire la quantità da sommare alla Sfera." & vbCr & "(da -10,00 a +10,00)", "Valore : ", "0,00")

        ' Non-numeric or empty input counts as 0, and the value is then clamped to -10..10, so 12
        ' becomes 10 and -15 becomes -10.
        If IsNumeric(inputValoreAddSottra) = False Then
            inputValoreAddSottra = "0,00"
        End If

        If inputValoreAddSottra = "" Then
            inputValoreAddSottra = "0,00"
        End If

        If CDbl(inputValoreAddSottra) > 10 Then
            inputValoreAddSottra = "10"
        End If
        If CDbl(inputValoreAddSottra) < -10 Then
            inputValoreAddSottra = "-10"
        End If

        addsottraxocchio = CDbl(inputValoreAddSottra)

        For r As Integer = 0 To 2
            For c As Integer = 0 To 4
                ' The "* 1" turns the cell's Object value into a number before the addition, so
                ' 1.5 with 0.75 added gives 2.25.
                If c = 0 Then
                    DataGridView2(c, r).Value = ((DataGridView1(c, r).Value * 1) + addsottraxocchio) * 1
                Else
                    DataGridView2(c, r).Value = DataGridView1(c, r).Value
                End If
            Next
        Next

        ' Resetting the image makes the box repaint, and PictureBox7_Paint then draws the line to
        ' the OSX/OSY set below.
        PictureBox7.Image = PictureBox7.InitialImage

        ' A is the axis in degrees. The point lies on an ellipse around (83,88) with half-axes 80
        ' and 88, with the angle measured counter-clockwise from the right and Y subtracted
        ' because screen Y grows downwards.
        Dim A As Double = DataGridView2.Rows(DataGridView2.CurrentCell.OwningRow.Index).Cells(2).Value.ToString
        Dim OO As Object = Math.Sin(A * Math.PI / 180)
        Dim AA As Object = Math.Cos(A * Math.PI / 180)
        Dim ipotetica As Object = Math.Cos(90 * Math.PI / 180)

        ' With RadioButton3 checked, the angle becomes 180 - A (same sine, negated cosine) on a
        ' smaller 50 by 58 ellipse. For example, axis 30 gives A = 150, OSX = 83 - 0.866*50 ≈ 39.7
        ' and OSY = 88 - 0.5*58 = 59.
        If RadioButton3.Checked Then
            A = 180 - A
            AA = AA * (-1)
            If A = 180 Then
                OSX = 83
                OSY = 88
            Else
                OSX = 83 + (AA * 50)
                OSY = 88 - (OO * 58)
            End If
        Else
            If A = 0 Then
                OSX = 83
                OSY = 88
                TextBox43.Text = OSX
                TextBox44.Text = OSY
            Else
                ' Axis 90 gives OSX = 83 and OSY = 0; axis 45 gives OSX ≈ 139.6 and OSY ≈ 25.8.
                OSX = 83 + (AA * 80)
                OSY = 88 - (OO * 88)
                TextBox43.Text = OSX
                TextBox44.Text = OSY
            End If
        End If
    End Sub


    ''' <summary>
    ''' Lists the client's visits in ComboBox2 as "N°(ID)", newest first by date and then time; with
    ''' no visits, Button18 is disabled.
    ''' </summary>
    Private Sub riempivisita()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query = "SELECT count(*) FROM Visite WHERE Cliente=?"
        Dim objCommand = NuovoComando(objConnection, query)
        objCommand.Parameters.AddWithValue("?", ID)
        Dim objReader As Common.DbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim Conta As Integer = objReader.Item(0)
        objReader.Close()

        ComboBox2.Items.Clear()

        Dim num As Integer
        ' The count fixes how many rows are read, so exactly Conta items are added.
        If Conta > 0 Then
            Dim statement2 As String
            statement2 = "SELECT ID,Data FROM Visite WHERE Cliente=? ORDER BY Data DESC, ora DESC"
            Dim cmd2 As Common.DbCommand = NuovoComando(objConnection, statement2)
            cmd2.Parameters.AddWithValue("?", ID)
            Dim rdr2 As Common.DbDataReader = cmd2.ExecuteReader
            ComboBox2.Items.Clear()
            For num = 0 To Conta - 1
                rdr2.Read()
                ComboBox2.Items.Add("N°(" & rdr2.Item(0) & ")")
            Next
            rdr2.Close()
            ComboBox2.SelectedIndex = ComboBox2.SelectionStart
        Else
            Button18.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' With CheckBox9 checked, a left click sets the axis in DataGridView1 to the angle of the
    ''' clicked point around (83,88), and a right click puts the point back at the centre with axis
    ''' 0. TextBox4 and TextBox45 show ODX/ODY in every case.
    ''' </summary>
    Private Sub PictureBox6_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox6.MouseClick
        If CheckBox9.Checked Then
            Dim fascioTop As Double

            If e.Button = Windows.Forms.MouseButtons.Left Then
                PictureBox6.Image = PictureBox6.InitialImage

                Dim xMouse As Integer = CInt(PictureBox6.PointToClient(MousePosition).X.ToString())
                Dim yMouse As Integer = CInt(PictureBox6.PointToClient(MousePosition).Y.ToString())


                ODX = xMouse
                ODY = yMouse

                Dim Xo2 As Integer
                Dim Yo

                Dim Xo
                Dim Yo2 As Integer

                ' Dividing by the half-axes and multiplying back leaves Xo2 = ODX - 83 and Yo2 =
                ' 88 - ODY, with Y flipped so that up is positive and both rounded to integers.
                Yo = (ODY - 88) / 88
                Xo = (ODX - 83) / 80

                Xo2 = Xo * 80
                Yo2 = -Yo * 88

                Dim vettoreTot As Integer

                ' A click at (123,48) gives Xo2 = 40, Yo2 = 40, vettoreTot = CInt(56.57) = 57 and
                ' fascioTop = Acos(40/57) ≈ 45.4 degrees. Acos ignores the sign of Yo2, so
                ' (123,128), below the centre, gives the same angle, and results run from 0 to
                ' 180.
                vettoreTot = CInt(Math.Sqrt(Math.Pow(Xo2, 2) + Math.Pow(Yo2, 2)))

                fascioTop = Math.Acos(Xo2 / vettoreTot) * (180 / Math.PI)

            End If

            If e.Button = Windows.Forms.MouseButtons.Right Then
                PictureBox6.Image = PictureBox6.InitialImage
                ODX = 83
                ODY = 88

                fascioTop = 0

            End If

            ' fascioTop starts at 0 on each click, so a right click or any button other than left
            ' writes "0,00"; the same value goes to all three rows.
            If fascioTop = 0 Then
                DataGridView1.Rows(0).Cells(2).Value = "0,00"
                DataGridView1.Rows(1).Cells(2).Value = "0,00"
                DataGridView1.Rows(2).Cells(2).Value = "0,00"
            Else
                DataGridView1.Rows(0).Cells(2).Value = Math.Round(fascioTop, 2)
                DataGridView1.Rows(1).Cells(2).Value = Math.Round(fascioTop, 2)
                DataGridView1.Rows(2).Cells(2).Value = Math.Round(fascioTop, 2)
            End If
        End If

        TextBox4.Text = ODX
        TextBox45.Text = ODY

    End Sub
    ''' <summary>
    ''' Works like PictureBox6_MouseClick, but with CheckBox10, OSX/OSY and DataGridView2, and the
    ''' angle is mirrored when RadioButton3 is checked, as in copiaDXSX.
    ''' </summary>
    Private Sub PictureBox7_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox7.MouseClick
        If CheckBox10.Checked Then
            Dim fascioTop As Double

            If e.Button = Windows.Forms.MouseButtons.Left Then
                PictureBox7.Image = PictureBox7.InitialImage

                Dim xMouse As Integer = CInt(PictureBox7.PointToClient(MousePosition).X.ToString())
                Dim yMouse As Integer = CInt(PictureBox7.PointToClient(MousePosition).Y.ToString())


                OSX = xMouse
                OSY = yMouse

                Dim Xo2 As Integer
                Dim Yo

                Dim Xo
                Dim Yo2 As Integer

                Yo = (OSY - 88) / 88
                Xo = (OSX - 83) / 80

                Xo2 = Xo * 80
                Yo2 = -Yo * 88

                Dim vettoreTot As Integer

                vettoreTot = CInt(Math.Sqrt(Math.Pow(Xo2, 2) + Math.Pow(Yo2, 2)))

                fascioTop = Math.Acos(Xo2 / vettoreTot) * (180 / Math.PI)

                ' For example, the 45.4-degree click above is stored as 134.6 when RadioButton3 is
                ' checked.
                If RadioButton3.Checked Then
                    fascioTop = 180 - fascioTop
                End If

            End If

            If e.Button = Windows.Forms.MouseButtons.Right Then
                PictureBox7.Image = PictureBox7.InitialImage
                OSX = 83
                OSY = 88

                fascioTop = 0

            End If

            If fascioTop = 0 Then
                DataGridView2.Rows(0).Cells(2).Value = "0,00"
                DataGridView2.Rows(1).Cells(2).Value = "0,00"
                DataGridView2.Rows(2).Cells(2).Value = "0,00"
            Else
                DataGridView2.Rows(0).Cells(2).Value = Math.Round(fascioTop, 2)
                DataGridView2.Rows(1).Cells(2).Value = Math.Round(fascioTop, 2)
                DataGridView2.Rows(2).Cells(2).Value = Math.Round(fascioTop, 2)
            End If
        End If


        ' TextBox43 and TextBox44 show the point only when RadioButton3 is unchecked, as in
        ' copiaDXSX.
        If RadioButton3.Checked Then
        Else
            TextBox43.Text = OSX
            TextBox44.Text = OSY
        End If

    End Sub
    ''' <summary>
    ''' Draws a 3-pixel blue line from the centre (83,88) to OSX/OSY, the point set by the click
    ''' handler or by copiaDXSX.
    ''' </summary>
    Private Sub PictureBox7_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox7.Paint
        Dim pen As New Pen(Color.Blue, 3)
        e.Graphics.DrawLine(pen, 83, 88, OSX, OSY)
    End Sub
    ''' <summary>
    ''' Same as PictureBox7_Paint, but with ODX/ODY, the point set by PictureBox6_MouseClick.
    ''' </summary>
    Private Sub PictureBox6_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox6.Paint
        Dim pen As New Pen(Color.Blue, 3)
        e.Graphics.DrawLine(pen, 83, 88, ODX, ODY)

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        InsNuovo()
    End Sub
    ''' <summary>
    ''' Opens InsCliente as an MDI child of Principale, sets chiusura to 1 and closes this form.
    ''' </summary>
    Private Sub InsNuovo()
        InsCliente.MdiParent = Principale
        InsCliente.Show()
        chiusura = 1
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the personal data first, then inserts the fidelity card when TESSERA = 0, then passes
    ''' the client to SincronizzaAOL.ModClienteAOL when the status bar reads "Rete On Line ON".
    ''' Setting TESSERA to 1 keeps later saves from inserting the card again.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Principale.Audio("Modifica")
        salvamodificheanagarafica()
        If TESSERA = 0 Then
            salvatessera()
            Label64.ForeColor = Color.Black
            TESSERA = 1
        End If
        If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
            SincronizzaAOL.ModClienteAOL(ID)
        End If
    End Sub
    ''' <summary>
    ''' Inserts the card in TextBox49 for this client, with today's date and four empty notes.
    ''' </summary>
    Private Sub salvatessera()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The code saved is TextBox49's text as it stands after generaTessera returns.
        generaTessera()

        ' The state is checked again after generaTessera, so the insert runs on an open connection
        ' whatever that call leaves.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim statement2 As String
        statement2 = "INSERT INTO TessereFidelity (Codice,IDCliente,DataIN,note1,note2,note3,note4) VALUES " _
        & "(?,?,?,'','','','')"
        Dim cmd As Common.DbCommand = NuovoComando(objConnection, statement2)
        cmd.Parameters.AddWithValue("?", TextBox49.Text)
        cmd.Parameters.AddWithValue("?", ID.ToString)
        cmd.Parameters.AddWithValue("?", Date.Today)
        Dim adp As OleDbDataAdapter = cmd.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Writes the personal data boxes back to the Anagrafica row of ID, records the change in
    ''' Operazioni under the user in Principale.TextBox6, and confirms with a message.
    ''' </summary>
    Private Sub salvamodificheanagarafica()
        Dim note(3) As String
        note(0) = ""
        note(1) = ""
        note(2) = ""
        note(3) = ""

        Dim i As Integer = 0
        Dim LT As Integer

        Dim cmd2 As Common.DbCommand
        Dim adp2 As OleDbDataAdapter
        Dim statement2 As String

        Dim NominativoPerTabOP As Integer = 0

        Dim testotabindagine As String

        ' A full 250-character part is taken while more than 250 characters remain; then the
        ' remainder is taken and the loop stops, leaving later parts empty. 600 characters give
        ' 250, 250, 100 and ""; exactly 250 give one part; past 1000 characters only the first
        ' 1000 are kept; empty text gives Substring(0, 0) = "".
        For LT = 0 To 3
            If TextBox9.Text.Length - (250 * LT) > 250 Then
                note(LT) = TextBox9.Text.Substring(250 * LT, 250)
            Else
                note(LT) = TextBox9.Text.Substring(250 * LT, TextBox9.Text.Length - (250 * LT))
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' OleDb parameters are positional, so the Add calls below must follow the order of the ?
        ' marks, with ID last for the WHERE.
        statement2 = "UPDATE Anagrafica SET Cognome=?,Nome=?,DomCitta=?,DataNascita=?" _
            & ",Tel2=?,Cell1=?,CodiceFiscale=?,Piva=?" _
            & ",Nota1=?,Nota2=?,Nota3=?,Nota4=?,Mail1=?,DomVia=?" _
            & ",DomN=? WHERE ID=?"

        cmd2 = NuovoComando(objConnection, statement2)
        cmd2.Parameters.AddWithValue("?", TextBox1.Text)
        cmd2.Parameters.AddWithValue("?", TextBox2.Text)
        cmd2.Parameters.AddWithValue("?", TextBox3.Text)
        cmd2.Parameters.AddWithValue("?", DateTimePicker1.Value.Date)
        cmd2.Parameters.AddWithValue("?", TextBox5.Text)
        cmd2.Parameters.AddWithValue("?", TextBox6.Text)
        cmd2.Parameters.AddWithValue("?", TextBox7.Text)
        cmd2.Parameters.AddWithValue("?", TextBox8.Text)
        cmd2.Parameters.AddWithValue("?", note(0))
        cmd2.Parameters.AddWithValue("?", note(1))
        cmd2.Parameters.AddWithValue("?", note(2))
        cmd2.Parameters.AddWithValue("?", note(3))
        cmd2.Parameters.AddWithValue("?", TextBox34.Text)
        cmd2.Parameters.AddWithValue("?", TextBox51.Text)
        cmd2.Parameters.AddWithValue("?", TextBox54.Text)
        cmd2.Parameters.AddWithValue("?", ID)
        adp2 = cmd2.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'OPERAZIONI
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        testotabindagine = Principale.TextBox6.Text

        statement2 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        cmd2 = NuovoComando(objConnection, statement2)
        cmd2.Parameters.AddWithValue("?", Now.Date)
        ' Hour and minute are joined without padding, so 9:05 is stored as "9:5".
        cmd2.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
        cmd2.Parameters.AddWithValue("?", "Modificati, da scheda, i dati del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        cmd2.Parameters.AddWithValue("?", testotabindagine)
        adp2 = cmd2.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("I dati del cliente sono stati modificati.")
    End Sub





    ''' <summary>
    ''' Lists the client's glasses in ComboBox1 as "date #ID", oldest first, IDocchiale holding their
    ''' IDs index for index; the last ones are shown.
    ''' </summary>
    Private Sub riempiocchiali()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando = NuovoComando(objConnection, "SELECT ID,Data FROM Occhiali WHERE Cliente=? ORDER BY Data,ID")
        Comando.Parameters.AddWithValue("?", ID)
        Dim Lettore As Common.DbDataReader = Comando.ExecuteReader()
        Dim Elenco As New List(Of Integer)
        ' Any selection change raised while the list is cleared has an index below 0, which
        ' ComboBox1_SelectedIndexChanged ignores.
        ComboBox1.Items.Clear()
        While Lettore.Read()
            Elenco.Add(Lettore(0))
            ComboBox1.Items.Add(CDate(Lettore(1)).ToShortDateString & " #" & Lettore(0))
        End While
        Lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' IDocchiale is replaced before an item is selected, because selecting runs
        ' ComboBox1_SelectedIndexChanged, which looks up the ID by index in IDocchiale.
        IDocchiale = Elenco.ToArray()
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = ComboBox1.Items.Count - 1
        Else
            PulisciOcchiale()
        End If
        ' Both flags are reset after the load, since glasses picked from the list are not new
        ' ones.
        nuovoocchiale = 0
        NuovaMontaturaAperta = 0
    End Sub

    ' The frame, the glasses and their lenses emptied, for new glasses or none.
    Private Sub PulisciOcchiale()
        ' CaricoOcchialiDaScheda is 1 while the boxes are emptied and 0 after, as in
        ' ComboBox1_SelectedIndexChanged. Emptying TextBox46, TextBox47 and TextBox48 sends later
        ' saves down their insert paths.
        CaricoOcchialiDaScheda = 1
        For Each Casella As TextBox In {TextBox11, TextBox12, TextBox13, TextBox14, TextBox15, TextBox16, TextBox17, TextBox19, TextBox20, TextBox46, TextBox47, TextBox48, TextBox21, TextBox32}
            Casella.Text = ""
        Next
        CaricoOcchialiDaScheda = 0
        CheckBox23.Checked = False
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        ComboBox3.Text = ""
        ComboBox4.Text = ""
    End Sub

    ''' <summary>
    ''' Marking every key as handled stops typing into ComboBox1, ComboBox3 and ComboBox4, so their
    ''' text changes only through choosing an item or through code.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress, ComboBox3.KeyPress, ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Shows the chosen glasses: their frame (Montature), date, notes and sale, then their lenses.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando = NuovoComando(objConnection, "SELECT * FROM Occhiali WHERE ID=?")
        Comando.Parameters.AddWithValue("?", IDocchiale(ComboBox1.SelectedIndex))
        Dim Lettore As Common.DbDataReader = Comando.ExecuteReader()
        Lettore.Read()
        ' Position 2 is the frame ID, 0 the glasses ID put in TextBox46, 5 to 8 the four note
        ' parts, 9 the VENDUTO flag ("SI" ticks CheckBox23) and 3 the date. All are taken before
        ' the reader closes.
        Dim Montatura As Object = Lettore(2)
        CaricoOcchialiDaScheda = 1
        TextBox46.Text = Lettore(0)
        TextBox20.Text = Lettore(5).ToString & Lettore(6).ToString & Lettore(7).ToString & Lettore(8).ToString
        CheckBox23.Checked = Lettore(9).ToString = "SI"
        Dim Data As Date = Lettore(3)
        Lettore.Close()
        ' The columns are listed in the order of Caselle below, the same order in which
        ' Button13_Click saves them, so each box is filled from its own column.
        Comando = NuovoComando(objConnection, "SELECT Fornitore,Linea,Modello,Calibro,Ponte,Colore,Asta,CodBar FROM Montature WHERE ID=?")
        Comando.Parameters.AddWithValue("?", Montatura)
        Lettore = Comando.ExecuteReader()
        Lettore.Read()
        Dim Caselle() As TextBox = {TextBox11, TextBox12, TextBox13, TextBox14, TextBox15, TextBox16, TextBox17, TextBox19}
        For i As Integer = 0 To 7
            Caselle(i).Text = Lettore(i).ToString
        Next
        Lettore.Close()
        CaricoOcchialiDaScheda = 0
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' ComboBox1's text is kept across the change of DateTimePicker6 and set back afterwards.
        Dim Testo As String = ComboBox1.Text
        DateTimePicker6.Value = Data
        ComboBox1.Text = Testo
        nuovoocchiale = 0
        ' The lenses are loaded once TextBox46 holds these glasses' ID.
        caricalenteDX()
        caricalenteSX()
        caricadatilenti()
    End Sub

    ''' <summary>
    ''' Starts new glasses by clearing the selection (the handler stops at -1) and the fields,
    ''' TextBox46 included, so Button13 will insert. nuovoocchiale and NuovaMontaturaAperta are set
    ''' to 1.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Principale.Audio("Click")
        ComboBox1.SelectedIndex = -1
        ComboBox1.Text = ""
        PulisciOcchiale()
        DateTimePicker6.Value = Date.Today
        nuovoocchiale = 1
        NuovaMontaturaAperta = 1
    End Sub

    ''' <summary>
    ''' Saves the glasses shown: new ones (NUOVO OCCHIALE) get their frame in Montature and their row
    ''' in Occhiali, the ones chosen in ComboBox1 are written back.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Principale.Audio("Insert")
        Dim Note(3) As String
        For i As Integer = 0 To 3
            ' A 600-character note gives 250, 250, 100 and "": Math.Min takes the remainder for
            ' the last part, and parts past the end of the text stay empty.
            Note(i) = If(TextBox20.Text.Length > 250 * i, TextBox20.Text.Substring(250 * i, Math.Min(250, TextBox20.Text.Length - 250 * i)), "")
        Next
        Dim Montatura() As Object = {TextBox11.Text, TextBox12.Text, TextBox13.Text, TextBox14.Text, TextBox15.Text, TextBox16.Text, TextBox17.Text, TextBox19.Text}
        Dim Occhiale() As Object = {DateTimePicker6.Value.Date, Note(0), Note(1), Note(2), Note(3), If(CheckBox23.Checked, "SI", "NO")}
        Dim Salvato As Integer
        ' Glasses are inserted when Button12 flagged them as new or when no ID is shown.
        If nuovoocchiale = 1 Or TextBox46.Text = "" Then
            NuovoComando(objConnection, "INSERT INTO Montature (Fornitore,Linea,Modello,Calibro,Ponte,Colore,Asta,CodBar) VALUES (?,?,?,?,?,?,?,?)", Montatura).ExecuteNonQuery()
            ' The new frame's ID is read as the highest ID in Montature right after the insert;
            ' the new glasses' ID is read the same way below.
            Dim IDMontatura As Integer = NuovoComando(objConnection, "SELECT MAX(ID) FROM Montature").ExecuteScalar()
            ' The six Occhiale values are followed by the client ID, the frame ID and the time as
            ' "HH:mm", in the order of the column list.
            NuovoComando(objConnection, "INSERT INTO Occhiali (Data,Note1,Note2,Note3,Note4,VENDUTO,Cliente,Montatura,ora) VALUES (?,?,?,?,?,?,?,?,?)", Occhiale.Concat({ID, IDMontatura, Format(Now, "HH:mm")}).ToArray()).ExecuteNonQuery()
            Salvato = NuovoComando(objConnection, "SELECT MAX(ID) FROM Occhiali").ExecuteScalar()
        Else
            ' The frame is found through the Montatura column of the glasses, so the ID in
            ' TextBox46 is the only key needed.
            Salvato = TextBox46.Text
            NuovoComando(objConnection, "UPDATE Montature SET Fornitore=?,Linea=?,Modello=?,Calibro=?,Ponte=?,Colore=?,Asta=?,CodBar=? WHERE ID IN (SELECT Montatura FROM Occhiali WHERE ID=?)", Montatura.Concat({Salvato}).ToArray()).ExecuteNonQuery()
            NuovoComando(objConnection, "UPDATE Occhiali SET Data=?,Note1=?,Note2=?,Note3=?,Note4=?,VENDUTO=? WHERE ID=?", Occhiale.Concat({Salvato}).ToArray()).ExecuteNonQuery()
        End If
        RegistraOperazione(objConnection, "Salvati gli occhiali del " & DateTimePicker6.Value.Date & " del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        ' Reloading selects the last item, then the saved glasses are selected by finding their ID
        ' in the new IDocchiale, which loads them again through ComboBox1_SelectedIndexChanged.
        riempiocchiali()
        ComboBox1.SelectedIndex = Array.IndexOf(IDocchiale, Salvato)
        MsgBox("I dati degli occhiali sono stati salvati.")
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        If MsgBox("Eliminare definitivamente gli occhiali " & ComboBox1.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Principale.Audio("Canc")
            eliminaocchiali()
            riempiocchiali()
        End If
    End Sub

    ' NUOVA LENTE DX and SX: a lens of the glasses shown, saved by SALVA LENTE.
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click, Button20.Click
        Principale.Audio("Click")
        If TextBox46.Text = "" Then
            MsgBox("Salvare prima gli occhiali.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Button15 prepares a DX lens and Button20 an SX one. Emptying the lens ID box (TextBox47
        ' or TextBox48) makes SalvaLente insert rather than update.
        If sender Is Button15 Then
            ComboBox3.SelectedIndex = -1
            ComboBox3.Text = ""
            TextBox47.Text = ""
            TextBox21.Text = ""
            DateTimePicker7.Value = Date.Today
            nuovalenteDX = 1
            NuovaLENTEDXAperta = 1
        Else
            ComboBox4.SelectedIndex = -1
            ComboBox4.Text = ""
            TextBox48.Text = ""
            TextBox32.Text = ""
            DateTimePicker8.Value = Date.Today
            nuovalenteSX = 1
            NuovaLENTESXAperta = 1
        End If
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        SalvaLente("D")
    End Sub

    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        SalvaLente("S")
    End Sub

    ''' <summary>
    ''' Saves the lens of one side (Lato "D" or "S") of the glasses shown in LentiOcchialiDX or SX:
    ''' a new one after NUOVA LENTE, else the one chosen in its list.
    ''' </summary>
    Private Sub SalvaLente(ByVal Lato As String)
        Principale.Audio("Insert")
        If TextBox46.Text = "" Then
            MsgBox("Salvare prima gli occhiali.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Lato picks the boxes of its side and, below, the table: "D" gives LentiOcchialiDX and
        ' "S" gives LentiOcchialiSX.
        Dim Nota As String = If(Lato = "D", TextBox21.Text, TextBox32.Text)
        Dim Note(3) As String
        ' The note is split into four 250-character parts, as in Button13_Click.
        For i As Integer = 0 To 3
            Note(i) = If(Nota.Length > 250 * i, Nota.Substring(250 * i, Math.Min(250, Nota.Length - 250 * i)), "")
        Next
        Dim Valori() As Object = {If(Lato = "D", DateTimePicker7, DateTimePicker8).Value.Date, Note(0), Note(1), Note(2), Note(3)}
        Dim Lente As String = If(Lato = "D", TextBox47.Text, TextBox48.Text)
        ' An empty lens ID means a new lens linked to the glasses in TextBox46, and its ID is read
        ' back as the highest in that table; otherwise the lens with that ID is updated.
        If Lente = "" Then
            NuovoComando(objConnection, "INSERT INTO LentiOcchiali" & Lato & "X (Data,Note1,Note2,Note3,Note4,Occhiale) VALUES (?,?,?,?,?,?)", Valori.Concat({TextBox46.Text}).ToArray()).ExecuteNonQuery()
            Lente = NuovoComando(objConnection, "SELECT MAX(ID) FROM LentiOcchiali" & Lato & "X").ExecuteScalar()
        Else
            NuovoComando(objConnection, "UPDATE LentiOcchiali" & Lato & "X SET Data=?,Note1=?,Note2=?,Note3=?,Note4=? WHERE ID=?", Valori.Concat({Lente}).ToArray()).ExecuteNonQuery()
        End If
        objConnection.Close()
        ' The side's flags are cleared and its lens is reloaded by the saved ID; caricadatilenti
        ' then refreshes the lens data.
        If Lato = "D" Then
            nuovalenteDX = 0
            NuovaLENTEDXAperta = 0
            caricalenteDX(Lente)
        Else
            nuovalenteSX = 0
            NuovaLENTESXAperta = 0
            caricalenteSX(Lente)
        End If
        caricadatilenti()
        MsgBox("La lente è stata salvata.")
    End Sub
End Class
