' Partial code of the Stampabusta form that works with envelope records kept in Table08 under the
' code 'buste'. It derives two radio-button choices from the axis columns of a Visite row and
' chains four date check boxes so they are ticked in order. It inserts, updates and deletes
' envelope rows from the form's controls and keeps a deposit reminder row in Scadenzario that is
' linked to the envelope through Buste. Each save, change or delete is logged in Operazioni. All
' queries share objConnection, which each routine opens and then closes again, and the current row
' of DataGridView1 picks the record that is changed or deleted.
Imports System
Imports System.Data.OleDb
Imports System.Math
Imports System.Globalization.CultureInfo
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With CheckBox2 ticked, reads the Visite row whose ID is TextBox2's text, takes the first
    ''' non-zero axis of each group of three, and turns the second axis into a point compared with
    ''' the stored OSX/OSY pair: a match ticks RadioButton6, any difference RadioButton7. With
    ''' CheckBox2 unticked it clears CheckBox11 and ticks RadioButton8.
    ''' </summary>
    Private Sub RicavaSistema()
        Dim asfera As String
        Dim cil As String
        Dim asse As String
        Dim sferas As String
        Dim cils As String
        Dim asses As String
        Dim curloc As Double
        Dim curvic As Double
        Dim ur As String
        Dim pto As String
        Dim oftalmometro As String
        Dim A As Integer
        Dim B As Integer
        Dim preq As String
        Dim peds As String
        Dim addo As String
        Dim Cmd As OleDbCommand
        Dim rtest As Object
        Dim rtestl As Object
        Dim cosasse As Object
        Dim cosgrand As Object
        Dim precq As String
        Dim pedis As String
        Dim addos As String
        Dim campo1 As String
        Dim campo2 As String
        Dim campo3 As String
        Dim campo4 As String
        Dim campo5 As String
        Dim campo6 As String
        Dim campo7 As String
        Dim campo8 As String
        Dim campo9 As String
        Dim rd As OleDbDataReader
        Dim Scosasser As Integer
        Dim cosassel As Object
        Dim Ptoe As Integer
        Dim Scosasserl As Integer
        If CheckBox2.Checked = True Then
            Dim Suscosasser As Integer
            Dim cosassel1 As Object
            ' Counting first avoids reading columns from an empty result when no visit exists for
            ' the ID.
            Cmd = New OleDbCommand("Select count(*) FROM Visite WHERE ID=?", objConnection)
            Cmd.Parameters.AddWithValue("?", TextBox2.Text)
            rd = Cmd.ExecuteReader
            rd.Read()
            Dim trovati As Integer = 0
            trovati = rd.Item(0)
            rd.Close()
            If trovati > 0 Then
                Dim Cmd1 As New OleDbCommand("Select SferaDL,CilindroDL,AsseDL,SferaDM,CilindroDM,AsseDM,SferaDV,CilindroDV,AsseDV,SferaSL,CilindroSL,AsseSL,SferaSM,CilindroSM,AsseSM,SferaSV,CilindroSV,AsseSV,DIDL,DIDM,DIDV,DISL,DISM,DISV,OSX,OSY FROM Visite WHERE ID=?", objConnection)
                Cmd1.Parameters.AddWithValue("?", TextBox2.Text)
                Dim rd1 As OleDbDataReader = Cmd1.ExecuteReader
                rd1.Read()
                ' Each column's text is compared with 0 as a number, so "0" and "0.0" both count
                ' as zero; a null column gives an empty string, which cannot be converted.
                If rd1.Item(2).ToString = 0 Then
                    If rd1.Item(5).ToString = 0 Then
                        If rd1.Item(8).ToString = 0 Then
                            curloc = 0
                        Else
                            curloc = rd1.Item(8).ToString
                        End If
                    Else
                        curloc = rd1.Item(5).ToString
                    End If
                Else
                    ' curloc is the first non-zero of AsseDL, AsseDM, AsseDV in that order; e.g.
                    ' AsseDL 0 and AsseDM 45 give 45, and all three zero give 0.
                    curloc = rd1.Item(2).ToString
                End If
                ' The same first-non-zero rule over AsseSL, AsseSM, AsseSV fills curvic.
                If rd1.Item(11).ToString = 0 Then
                    If rd1.Item(14).ToString = 0 Then
                        If rd1.Item(17).ToString = 0 Then
                            curvic = 0
                        Else
                            curvic = rd1.Item(17).ToString
                        End If
                    Else
                        curvic = rd1.Item(14).ToString
                    End If
                Else
                    curvic = rd1.Item(11).ToString
                End If
                ' Values are taken by position in the SELECT list, so index 0 is SferaDL and index
                ' 25 is OSY; reordering the column list changes what each variable holds.
                asfera = rd1.Item(0)
                sferas = rd1.Item(1)
                cil = rd1.Item(2)
                cils = rd1.Item(3)
                asse = rd1.Item(4)
                asses = rd1.Item(5)
                ur = rd1.Item(6)
                pto = rd1.Item(7)
                oftalmometro = rd1.Item(8)
                preq = rd1.Item(9)
                peds = rd1.Item(10)
                addo = rd1.Item(11)
                precq = rd1.Item(12)
                pedis = rd1.Item(13)
                addos = rd1.Item(14)
                campo1 = rd1.Item(15)
                campo2 = rd1.Item(16)
                campo3 = rd1.Item(17)
                campo4 = rd1.Item(18)
                campo5 = rd1.Item(19)
                campo6 = rd1.Item(20)
                campo7 = rd1.Item(21)
                campo8 = rd1.Item(22)
                campo9 = rd1.Item(23)
                ' OSX and OSY become the Integer pair that the computed point is checked against.
                Ptoe = rd1.Item(24)
                Scosasser = rd1.Item(25)
                rd1.Close()
            Else
                ' With no visit row, both axes are 0 and Ptoe and Scosasser keep the Integer
                ' default of 0, so the test below always ends on RadioButton7.
                curloc = 0
                curvic = 0
                asfera = ""
                sferas = ""
                cil = ""
                cils = ""
                asse = ""
                asses = ""
                ur = ""
                pto = ""
                oftalmometro = ""
                preq = ""
                peds = ""
                addo = ""
                precq = ""
                pedis = ""
                addos = ""
                campo1 = ""
                campo2 = ""
                campo3 = ""
                campo4 = ""
                campo5 = ""
                campo6 = ""
                campo7 = ""
                campo8 = ""
                campo9 = ""
            End If
            ' Degrees are converted to radians before Sin and Cos.
            cosasse = Math.Sin(Math.PI * curloc / 180)
            cosgrand = Math.Cos(Math.PI * curloc / 180)
            rtest = Math.Cos(Math.PI / 2)
            ' Worked example for curloc 0: cosgrand 1 and cosasse 0 give A = 163*1.19+55 = 248.97,
            ' stored as 249, and B = 88*1.1+170 = 266.8, stored as 267.
            A = Int(83 + (cosgrand * 80)) * 1.19 + 55
            B = Int(88 - (cosasse * 88)) * 1.1 + 170
            If A = 0 Then
                A = 154
                B = 267
            End If
            cosassel = Math.Sin(Math.PI * curvic / 180)
            cosassel1 = Math.Cos(Math.PI * curvic / 180)
            rtestl = Math.Cos(Math.PI / 2)
            CheckBox11.Checked = True
            ' An axis of 0 uses the fixed point (83, 88) and not the (163, 88) that the formula
            ' below would give for 0 degrees.
            If curvic = 0 Then
                Scosasserl = 83
                Suscosasser = 88
                If Scosasserl = Ptoe And Suscosasser = Scosasser Then
                    RadioButton6.Checked = True
                Else
                    RadioButton7.Checked = True
                End If
            Else
                ' Example for curvic 90: the cosine is about 0 and the sine is 1, so the point is
                ' (83, 0) after conversion to Integer.
                Scosasserl = 83 + (cosassel1 * 80)
                Suscosasser = 88 - (cosassel * 88)
                ' Both coordinates must equal OSX and OSY exactly for RadioButton6, and
                ' RadioButton7 is ticked otherwise.
                If Scosasserl = Ptoe And Suscosasser = Scosasser Then
                    RadioButton6.Checked = True
                Else
                    RadioButton7.Checked = True
                End If
            End If
        Else
            CheckBox11.Checked = False
            RadioButton8.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' CheckBox7 to CheckBox10 form a chain: ticking one shows its date picker and enables the
    ''' next, and the next being ticked locks the previous one. As a result boxes are ticked in
    ''' order and unticked in reverse.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then
            DateTimePicker1.Visible = True
            CheckBox8.Enabled = True
        Else
            DateTimePicker1.Visible = False
            CheckBox8.Enabled = False
        End If
    End Sub

    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = True Then
            DateTimePicker2.Visible = True
            CheckBox7.Enabled = False
            CheckBox9.Enabled = True
        Else
            DateTimePicker2.Visible = False
            CheckBox7.Enabled = True
            CheckBox9.Enabled = False
        End If
    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            DateTimePicker3.Visible = True
            CheckBox8.Enabled = False
            CheckBox10.Enabled = True
        Else
            DateTimePicker3.Visible = False
            CheckBox8.Enabled = True
            CheckBox10.Enabled = False
        End If
    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked = True Then
            DateTimePicker4.Visible = True
            CheckBox9.Enabled = False
        Else
            DateTimePicker4.Visible = False
            CheckBox9.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saving needs a selected customer and a ticked CheckBox7, because the first date is the
    ''' compilation date. After the save the list is refilled and Calcolanumerazione runs.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ComboBox1.SelectedIndex <> -1 Then
            If CheckBox7.Checked = False Then
                MsgBox("Per Salvare la Busta è necessario inserire una data di Compilazione." & vbCr & "Per inserire la data di compilazione spuntare il campo 'Compilata'.", MsgBoxStyle.Exclamation)
            Else
                salva()
                riempilista()
                Calcolanumerazione()
            End If
        Else
            MsgBox("Nessun Cliente Selezionato!", MsgBoxStyle.Exclamation)
        End If
        ' Flips SchedaCliente's CheckBox7 whatever the outcome above, which raises that box's
        ' CheckedChanged; any error there is ignored.
        Try
            If SchedaCliente.CheckBox7.Checked = False Then
                SchedaCliente.CheckBox7.Checked = True
            Else
                SchedaCliente.CheckBox7.Checked = False
            End If
        Catch ex As Exception

        End Try
        Exit Sub
    End Sub
    ''' <summary>
    ''' Parses with the current culture and returns 0 for empty or non-numeric text, so one bad box
    ''' never stops a sum.
    ''' </summary>
    Private Function Importo(ByVal Testo As String) As Double
        Dim Valore As Double
        If Double.TryParse(Testo, Valore) Then Return Valore
        Return 0
    End Function
    ''' <summary>
    ''' Inserts a new envelope from the form. When the payments total more than TextBox11's deposit
    ''' it adds a Scadenzario reminder for the new row. It then logs the save in Operazioni.
    ''' </summary>
    Private Sub salva()
        Dim Data As String = ""
        Dim Cmd As OleDbCommand
        Dim da As OleDbDataAdapter
        Dim spunte(5) As String
        Dim I As Integer
        Dim acconto As Double
        Dim utente As String
        ' Every flag starts as "No" and becomes "Si" only when its check box is ticked.
        For I = 0 To 5
            spunte(I) = "No"
        Next
        Dim armatura As String = ""
        Dim spunte1(3) As String
        For I = 0 To 3
            spunte1(I) = "No"
        Next
        Dim dates(3) As String
        ' Dates are stored as day/month/year text without zero padding, e.g. day 5 of month 3
        ' starts "5/3/".
        dates(0) = DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Year
        dates(1) = DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Year
        dates(2) = DateTimePicker3.Value.Day & "/" & DateTimePicker3.Value.Month & "/" & DateTimePicker3.Value.Year
        dates(3) = DateTimePicker4.Value.Day & "/" & DateTimePicker4.Value.Month & "/" & DateTimePicker4.Value.Year
        ' The slot order follows CheckBox1, 2, 4, 5, 6, 3 and matches the column order CampoA11 to
        ' CampoA16.
        If CheckBox1.Checked = True Then
            spunte(0) = "Si"
        End If
        If CheckBox2.Checked = True Then
            spunte(1) = "Si"
        End If
        If CheckBox4.Checked = True Then
            spunte(2) = "Si"
        End If
        If CheckBox5.Checked = True Then
            spunte(3) = "Si"
        End If
        If CheckBox6.Checked = True Then
            spunte(4) = "Si"
        End If
        If CheckBox3.Checked = True Then
            spunte(5) = "Si"
        End If
        If CheckBox7.Checked = True Then
            spunte1(0) = "Si"
        End If
        If CheckBox8.Checked = True Then
            spunte1(1) = "Si"
        End If
        If CheckBox9.Checked = True Then
            spunte1(2) = "Si"
        End If
        If CheckBox10.Checked = True Then
            spunte1(3) = "Si"
        End If
        ' armatura is "3" when neither RadioButton1 nor RadioButton2 is checked.
        If RadioButton1.Checked = True Then
            armatura = "1"
        ElseIf RadioButton2.Checked = True Then
            armatura = "2"
        Else
            armatura = "3"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Data = "INSERT INTO Table08 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,"
        Data = Data & "CampoA11,CampoA12,CampoA13,CampoA14,CampoA15,"
        Data = Data & "CampoA16,CampoA6,CampoA17,CampoA18,"
        Data = Data & "CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,"
        Data = Data & "CampoA7,CampoA8,CampoA9,CampoA10,"
        Data = Data & "Data01,Data02,Data03,Data04) VALUES "
        ' OleDb binds ? placeholders by position, so the 28 values below must follow the 28
        ' columns. For example, TextBox6 to TextBox10 go to CampoD1 to CampoD5, TextBox11 goes to
        ' CampoV1 and armatura goes to CampoA6.
        Data = Data & "('" & "buste" & "',?,?,?,?,?,"
        Data = Data & "?,?,?,?,?,"
        Data = Data & "?,?,?,?,"
        Data = Data & "?,?,?,?,?,?,"
        Data = Data & "?,?,?,?,"
        Data = Data & "?,?,?,?)"
        Cmd = New OleDbCommand(Data, objConnection)
        For Each valore As String In New String() {TextBox1.Text, TextBox2.Text, TextBox4.Text, TextBox5.Text, TextBox12.Text,
                                                   spunte(0).ToString, spunte(1).ToString, spunte(2).ToString, spunte(3).ToString, spunte(4).ToString,
                                                   spunte(5).ToString, armatura, TextBox3.Text, TextBox13.Text,
                                                   TextBox6.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text,
                                                   spunte1(0).ToString, spunte1(1).ToString, spunte1(2).ToString, spunte1(3).ToString,
                                                   dates(0), dates(1), dates(2), dates(3)}
            Cmd.Parameters.AddWithValue("?", valore)
        Next
        da = Cmd.ExecuteScalar
        Try
            ' A payment box that is empty or not numeric counts as 0 in the sum.
            acconto = Importo(TextBox6.Text) + Importo(TextBox7.Text) + Importo(TextBox8.Text) + Importo(TextBox9.Text) + Importo(TextBox10.Text)
        Catch ex As Exception
            acconto = 0
        End Try
        ' A reminder is created only when the summed payments exceed the deposit; e.g. 100 and 50
        ' against a deposit of 30 gives 150 > 30.
        If acconto > Importo(TextBox11.Text) Then
            Dim ID, utente1, datar As String
            ' The highest ID is read right after the insert on the same connection and is used as
            ' the new envelope's ID for Scadenzario.Buste.
            Data = "SELECT MAX(ID) FROM Table08 WHERE 1"
            Dim Cmd1 As New OleDbCommand(Data, objConnection)
            Dim rd As OleDbDataReader = Cmd1.ExecuteReader
            rd.Read()
            ID = rd.Item(0)
            rd.Close()
            ' The first Nome in Utente2 becomes the reminder's Campo1.
            Data = "SELECT Nome FROM Utente2 WHERE 1"
            Dim Cmd2 As New OleDbCommand(Data, objConnection)
            Dim rd2 As OleDbDataReader = Cmd2.ExecuteReader
            rd2.Read()
            utente1 = rd2.Item(0)
            rd2.Close()
            Dim datar1 As Date
            ' Later ticked boxes overwrite earlier ones, so the reminder date is the last ticked
            ' date; Button4 guarantees at least CheckBox7.
            If CheckBox7.Checked = True Then
                datar1 = DateTimePicker1.Value.Date
            End If
            If CheckBox8.Checked = True Then
                datar1 = DateTimePicker2.Value.Date
            End If
            If CheckBox9.Checked = True Then
                datar1 = DateTimePicker3.Value.Date
            End If
            If CheckBox10.Checked = True Then
                datar1 = DateTimePicker4.Value.Date
            End If
            ' Access date literals between # are read month first, hence month/day/year here,
            ' unlike the day/month/year text stored in Table08.
            datar = datar1.Month & "/" & datar1.Day & "/" & datar1.Year
            ' Fixed values: Orario 9, Campo2 'Acconto', Campo5 'Riscossione'. Datainserimento is
            ' the first date, and the five ? values are user, note, customer, TextBox1 and ID in
            ' that order.
            Data = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,Buste) VALUES (#" & datar & "#,9,?,'Acconto','',?,'','','',#" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year & "#,?,'" & "Riscossione" & "','',?,?)"
            Dim cmd9 As New OleDbCommand(Data, objConnection)
            cmd9.Parameters.AddWithValue("?", utente1)
            cmd9.Parameters.AddWithValue("?", "Busta in lavorazione (Acconto:€" & TextBox11.Text & ")")
            cmd9.Parameters.AddWithValue("?", ComboBox1.Text)
            cmd9.Parameters.AddWithValue("?", TextBox1.Text)
            cmd9.Parameters.AddWithValue("?", ID)
            Dim da9 As OleDbDataAdapter = cmd9.ExecuteScalar
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Busta Salvata.", MsgBoxStyle.Information)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        utente = Principale.TextBox6.Text
        ' Time is written as hour:minute without padding, so 9:05 becomes "9:5".
        Data = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (" & "'" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Cmd = New OleDbCommand(Data, objConnection)
        ' Substring(0, 10) keeps the first ten characters of the culture-formatted date-time,
        ' which is the date part when day and month have two digits.
        Cmd.Parameters.AddWithValue("?", "Salvata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        Cmd.Parameters.AddWithValue("?", utente)
        da = Cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Swallowing every key press stops typing in TextBox3.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Swallowing every key press stops typing in TextBox13.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears the customer choice, refills the list and disables the change, save and delete
    ''' buttons until a new selection re-enables them elsewhere.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ComboBox1.SelectedIndex = -1
        riempilista()
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The prompt shows grid column 1 of the current row, while elimina deletes by column 0,
        ' the ID.
        Dim rispo As Integer = MsgBox("Eliminare definitivamente la busta N°" & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString, MsgBoxStyle.YesNo)
        If rispo = MsgBoxResult.Yes Then
            elimina()
            riempilista()
            Calcolanumerazione()
        End If
    End Sub
    Private Sub elimina()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The CODICE filter limits the delete to envelope rows even if another kind of record has
        ' the same ID.
        Dim Data As String = "DELETE FROM Table08 WHERE CODICE='" & "buste" & "' and ID=?"
        Dim Cmd As New OleDbCommand(Data, objConnection)
        Cmd.Parameters.AddWithValue("?", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
        Dim adp As OleDbDataAdapter = Cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Busta Cancellata.", MsgBoxStyle.Information)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utente As String = Principale.TextBox6.Text
        Data = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (" & "'" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Cmd = New OleDbCommand(Data, objConnection)
        ' The log text uses TextBox3 and DateTimePicker1 from the form, not values from the
        ' deleted grid row.
        Cmd.Parameters.AddWithValue("?", "Eliminata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        Cmd.Parameters.AddWithValue("?", utente)
        Dim da As OleDbDataAdapter = Cmd.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Saves changes to the selected envelope, refills the list and flips SchedaCliente's CheckBox7
    ''' the same way Button4 does.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        modifica()
        riempilista()
        Try
            If SchedaCliente.CheckBox7.Checked = False Then
                SchedaCliente.CheckBox7.Checked = True
            Else
                SchedaCliente.CheckBox7.Checked = False
            End If
        Catch ex As Exception

        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Writes the envelope chosen in the list back to Table08, as salva writes a new one, and brings
    ''' its deposit reminder in the Scadenzario (Buste = the envelope's ID) up to date: reopened or
    ''' added while the total is above the deposit, marked done otherwise (as zStampabusta does).
    ''' </summary>
    Private Sub modifica()
        ' Column 0 of the current grid row is the ID used by both the UPDATE and the Scadenzario
        ' lookups.
        Dim ID As Integer = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        ' Flags, armatura and dates are built in the same order and format as in salva, so both
        ' routines write identical column layouts.
        Dim spunte() As String = {If(CheckBox1.Checked, "Si", "No"), If(CheckBox2.Checked, "Si", "No"), If(CheckBox4.Checked, "Si", "No"), If(CheckBox5.Checked, "Si", "No"), If(CheckBox6.Checked, "Si", "No"), If(CheckBox3.Checked, "Si", "No")}
        Dim spunte1() As String = {If(CheckBox7.Checked, "Si", "No"), If(CheckBox8.Checked, "Si", "No"), If(CheckBox9.Checked, "Si", "No"), If(CheckBox10.Checked, "Si", "No")}
        Dim armatura As String = If(RadioButton1.Checked, "1", If(RadioButton2.Checked, "2", "3"))
        Dim dates() As String = {DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Year, DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Year,
                                 DateTimePicker3.Value.Day & "/" & DateTimePicker3.Value.Month & "/" & DateTimePicker3.Value.Year, DateTimePicker4.Value.Day & "/" & DateTimePicker4.Value.Month & "/" & DateTimePicker4.Value.Year}
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Cmd As New OleDbCommand("UPDATE Table08 SET CampoA1=?,CampoA2=?,CampoA3=?,CampoA4=?,CampoA5=?,CampoA11=?,CampoA12=?,CampoA13=?,CampoA14=?,CampoA15=?,CampoA16=?,CampoA6=?,CampoA17=?,CampoA18=?," &
                                    "CampoD1=?,CampoD2=?,CampoD3=?,CampoD4=?,CampoD5=?,CampoV1=?,CampoA7=?,CampoA8=?,CampoA9=?,CampoA10=?,Data01=?,Data02=?,Data03=?,Data04=? WHERE CODICE='buste' AND ID=?", objConnection)
        For Each valore As String In New String() {TextBox1.Text, TextBox2.Text, TextBox4.Text, TextBox5.Text, TextBox12.Text,
                                                   spunte(0), spunte(1), spunte(2), spunte(3), spunte(4), spunte(5), armatura, TextBox3.Text, TextBox13.Text,
                                                   TextBox6.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text,
                                                   spunte1(0), spunte1(1), spunte1(2), spunte1(3), dates(0), dates(1), dates(2), dates(3)}
            Cmd.Parameters.AddWithValue("?", valore)
        Next
        ' The ID is added last because its ? is in the WHERE clause after the 28 SET placeholders.
        Cmd.Parameters.AddWithValue("?", ID)
        Cmd.ExecuteNonQuery()
        Dim totale As Double
        Try
            ' Multiplying the text by 1 converts each box to a number; one empty or non-numeric
            ' box throws, which makes the whole total 0. With a total of 0 the reminder is marked
            ' done or not created.
            totale = TextBox6.Text * 1 + TextBox7.Text * 1 + TextBox8.Text * 1 + TextBox9.Text * 1 + TextBox10.Text * 1
        Catch ex As Exception
            totale = 0
        End Try
        ' The reminder count decides between updating the existing row and inserting a new one.
        Dim Conta As New OleDbCommand("SELECT count(*) FROM Scadenzario WHERE Buste=?", objConnection)
        Conta.Parameters.AddWithValue("?", ID)
        Dim esiste As Integer = Conta.ExecuteScalar()
        If totale > Importo(TextBox11.Text) Then
            ' The reminder's date is the last of the ticked processing dates.
            Dim scadenza As Date
            ' With none of the four boxes ticked, scadenza keeps Date's default value.
            If CheckBox7.Checked Then scadenza = DateTimePicker1.Value.Date
            If CheckBox8.Checked Then scadenza = DateTimePicker2.Value.Date
            If CheckBox9.Checked Then scadenza = DateTimePicker3.Value.Date
            If CheckBox10.Checked Then scadenza = DateTimePicker4.Value.Date
            Dim utente As String = New OleDbCommand("SELECT Nome FROM Utente2 WHERE 1", objConnection).ExecuteScalar()
            If esiste > 0 Then
                ' Setting Fatto back to 'N' reopens a reminder that an earlier save had marked
                ' done.
                Cmd = New OleDbCommand("UPDATE Scadenzario SET Fatto='N',Data=?,Campo1=?,Campo2='Acconto',Nota1=?,Nota2='',Nota3='',Nota4='',Datainserimento=?,Campo4=? WHERE Buste=?", objConnection)
            Else
                Cmd = New OleDbCommand("INSERT INTO Scadenzario (Data,Campo1,Nota1,Datainserimento,Campo4,Buste,Orario,Campo2,Campo3,Nota2,Nota3,Nota4,Campo5,Campo6,Cliente) VALUES (?,?,?,?,?,?,9,'Acconto','','','','','Riscossione','',?)", objConnection)
            End If
            ' The first six values fill the shared placeholders of both statements in order; for
            ' the INSERT, ID lands on Buste.
            For Each valore As Object In New Object() {scadenza, utente, "Busta in lavorazione (Acconto:€" & TextBox11.Text & ")", DateTimePicker1.Value.Date, ComboBox1.Text, ID}
                Cmd.Parameters.AddWithValue("?", valore)
            Next
            ' Only the INSERT has a seventh ?, for Cliente, so TextBox1 is added just in that
            ' case.
            If esiste = 0 Then Cmd.Parameters.AddWithValue("?", TextBox1.Text)
            Cmd.ExecuteNonQuery()
        ElseIf esiste > 0 Then
            ' When the total no longer exceeds the deposit, an existing reminder is closed with
            ' today's date; with no reminder nothing is written.
            Cmd = New OleDbCommand("UPDATE Scadenzario SET Fatto='S',Datafatto=? WHERE Buste=?", objConnection)
            Cmd.Parameters.AddWithValue("?", Date.Today)
            Cmd.Parameters.AddWithValue("?", ID)
            Cmd.ExecuteNonQuery()
        End If
        MsgBox("Busta Modificata.", MsgBoxStyle.Information)
        ' Unlike salva, all four log values are passed as parameters, and Data gets the current
        ' date as text.
        Cmd = New OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", objConnection)
        Cmd.Parameters.AddWithValue("?", CStr(Now.Date))
        Cmd.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
        Cmd.Parameters.AddWithValue("?", "Modificata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        Cmd.Parameters.AddWithValue("?", Principale.TextBox6.Text)
        Cmd.ExecuteNonQuery()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
