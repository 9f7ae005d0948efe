Imports MySql.Data.MySqlClient

Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Derives contact-lens options from the visit record whose ID is in TextBox2. It acts only
    ''' when CheckBox2 is checked.
    ''' </summary>
    Private Sub RicavaSistema()
        'SE LENTE A CONTATTO
        If CheckBox2.Checked Then
            Dim SferaDL, CilindroDL, AsseDL, SferaDM, CilindroDM, AsseDM, SferaDV, CilindroDV, AsseDV As String
            Dim SferaSL, CilindroSL, AsseSL, SferaSM, CilindroSM, AsseSM, SferaSV, CilindroSV, AsseSV As String
            Dim DIDL, DIDM, DIDV, DISL, DISM, DISV As String
            Dim sfera, cilindro As Double

            Dim PunturaX, PunturaY As Integer

            ' The count decides between reading the visit and falling back to empty strings and
            ' zero angles, so Read is never relied on for a missing row.
            Dim Anomalia As String = "Select count(*) FROM Visite WHERE ID=@ID"
            Dim cmd3 As New MySqlCommand(Anomalia, objConnection)
            cmd3.Parameters.AddWithValue("@ID", TextBox2.Text)
            ' MySqlConnection allows one open reader at a time, so each reader is closed before
            ' the next command runs.
            Dim dr3 As MySqlDataReader = cmd3.ExecuteReader()
            dr3.Read()
            Dim tot As Integer = dr3(0)
            dr3.Close()

            If tot > 0 Then
                Dim x As String
                x = "Select "
                x = x & "SferaDL,CilindroDL,AsseDL,"
                x = x & "SferaDM,CilindroDM,AsseDM,"
                x = x & "SferaDV,CilindroDV,AsseDV,"
                x = x & "SferaSL,CilindroSL,AsseSL,"
                x = x & "SferaSM,CilindroSM,AsseSM,"
                x = x & "SferaSV,CilindroSV,AsseSV,"
                x = x & "DIDL,DIDM,DIDV,DISL,DISM,DISV,OSX,OSY "
                x = x & "FROM Visite WHERE ID=@ID"
                Dim cmd4 As New MySqlCommand(x, objConnection)
                cmd4.Parameters.AddWithValue("@ID", TextBox2.Text)
                Dim dr4 As MySqlDataReader = cmd4.ExecuteReader()
                dr4.Read()

                'RICAVO LA SFERA
                If CDbl(dr4(2).ToString) = 0 Then
                    If CDbl(dr4(5).ToString) = 0 Then
                        If CDbl(dr4(8).ToString) = 0 Then
                            sfera = 0
                        Else
                            sfera = CDbl(dr4(8).ToString)
                        End If
                    Else
                        sfera = CDbl(dr4(5).ToString)
                    End If
                Else
                    sfera = CDbl(dr4(2).ToString)
                End If

                'RICAVO IL CILINDRO
                If CDbl(dr4(11).ToString) = 0 Then
                    If CDbl(dr4(14).ToString) = 0 Then
                        If CDbl(dr4(17).ToString) = 0 Then
                            cilindro = 0
                        Else
                            cilindro = CDbl(dr4(17).ToString)
                        End If
                    Else
                        cilindro = CDbl(dr4(14).ToString)
                    End If
                Else
                    cilindro = CDbl(dr4(11).ToString)
                End If

                SferaDL = dr4(0)
                CilindroDL = dr4(1)
                AsseDL = dr4(2)
                SferaDM = dr4(3)
                CilindroDM = dr4(4)
                AsseDM = dr4(5)
                SferaDV = dr4(6)
                CilindroDV = dr4(7)
                AsseDV = dr4(8)
                SferaSL = dr4(9)
                CilindroSL = dr4(10)
                AsseSL = dr4(11)
                SferaSM = dr4(12)
                CilindroSM = dr4(13)
                AsseSM = dr4(14)
                SferaSV = dr4(15)
                CilindroSV = dr4(16)
                AsseSV = dr4(17)
                DIDL = dr4(18)
                DIDM = dr4(19)
                DIDV = dr4(20)
                DISL = dr4(21)
                DISM = dr4(22)
                DISV = dr4(23)

                ' OSX and OSY must be numeric. They become Integers for the exact comparison
                ' below.
                PunturaX = dr4(24)
                PunturaY = dr4(25)

                dr4.Close()
            Else
                sfera = 0
                cilindro = 0

                SferaDL = ""
                CilindroDL = ""
                AsseDL = ""
                SferaDM = ""
                CilindroDM = ""
                AsseDM = ""
                SferaDV = ""
                CilindroDV = ""
                AsseDV = ""
                SferaSL = ""
                CilindroSL = ""
                AsseSL = ""
                SferaSM = ""
                CilindroSM = ""
                AsseSM = ""
                SferaSV = ""
                CilindroSV = ""
                AsseSV = ""
                DIDL = ""
                DIDM = ""
                DIDV = ""
                DISL = ""
                DISM = ""
                DISV = ""
            End If

            Dim angle As Double
            Dim radians As Double
            Dim Seno As Double
            Dim Coseno As Double
            Dim RADIANTE As Double
            Dim XX As Integer
            Dim YY As Integer

            angle = sfera
            radians = System.Math.PI * angle / 180
            Seno = Math.Sin(radians)
            Coseno = Math.Cos(radians)
            RADIANTE = Math.Cos(System.Math.PI / 2)

            XX = Int(83 + (Coseno * 80)) * 1.19 + 55
            YY = Int(88 - (Seno * 88)) * 1.1 + 170

            If XX = 0 Then
                XX = 154
                YY = 267
            End If

            ' Only this second angle feeds the point comparison below.
            angle = cilindro
            radians = System.Math.PI * angle / 180
            Seno = Math.Sin(radians)
            Coseno = Math.Cos(radians)
            RADIANTE = Math.Cos(System.Math.PI / 2)

            CheckBox11.Checked = True

            If cilindro = 0 Then
                Dim xxx, yyy As Integer
                xxx = 83
                yyy = 88

                ' With no cylinder, the expected point is the centre itself. The match against
                ' OSX/OSY is exact integer equality. With no visit record both stay 0, so
                ' RadioButton7 is chosen.
                If xxx = PunturaX And yyy = PunturaY Then
                    RadioButton6.Checked = True
                Else
                    RadioButton7.Checked = True
                End If
            Else
                ' The expected point lies on an ellipse centred at (83, 88) with radii 80 and 88,
                ' at cilindro degrees. Assigning a Double to Integer rounds to nearest (halves to
                ' even). At 45 degrees, xxx = 139.57 → 140 and yyy = 25.77 → 26. At 90 degrees,
                ' xxx = 83 and yyy = 0.
                Dim xxx, yyy As Integer
                xxx = 83 + (Coseno * 80)
                yyy = 88 - (Seno * 88)

                If xxx = PunturaX And yyy = PunturaY Then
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

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        ' CheckBox7..CheckBox10 form a chain. Checking one shows its date and unlocks the next,
        ' and while a later one is checked the earlier one is locked. The checked boxes are
        ' therefore always a leading run and are unchecked from the last.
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

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' An order needs a selected customer and a compilation date (CheckBox7) before it is
        ' saved.
        If ComboBox1.SelectedIndex <> -1 Then
            If CheckBox7.Checked = False Then
                MsgBox("Per Salvare la Busta è necessario inserire una data di Compilazione." & Chr(13) & "Per inserire la data di compilazione spuntare il campo 'Compilata'.", MsgBoxStyle.Exclamation)
            Else
                salva()
                riempilista()
                Calcolanumerazione()
            End If
        Else
            MsgBox("Nessun Cliente Selezionato!", MsgBoxStyle.Exclamation)
        End If

        ' Flipping rather than setting means SchedaCliente.CheckBox7 changes on every click, so
        ' its CheckedChanged fires whatever its state. This runs even when nothing was saved, and
        ' any exception is ignored.
        Try
            If SchedaCliente.CheckBox7.Checked = False Then
                SchedaCliente.CheckBox7.Checked = True
            Else
                SchedaCliente.CheckBox7.Checked = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the order as a 'buste' row of Table08. It adds a collection deadline when the
    ''' amounts exceed the deposit, then logs the save in Operazioni.
    ''' </summary>
    Private Sub salva()
        Dim EditResults As String = ""
        Dim ArrayCleaningQueries(5) As String
        For i As Integer = 0 To 5
            ArrayCleaningQueries(i) = "No"
        Next
        Dim myQuery As String
        Dim ArrayCleaning2Queries(3) As String
        For i As Integer = 0 To 3
            ArrayCleaning2Queries(i) = "No"
        Next
        Dim ArrayCleaning3Queries(3) As String
        ' All four dates are always written, checked or not. The Si/No flags in CampoA7..CampoA10
        ' tell which ones hold.
        ArrayCleaning3Queries(0) = Principale.DataMySql(DateTimePicker1.Value.Date, "D")
        ArrayCleaning3Queries(1) = Principale.DataMySql(DateTimePicker2.Value.Date, "D")
        ArrayCleaning3Queries(2) = Principale.DataMySql(DateTimePicker3.Value.Date, "D")
        ArrayCleaning3Queries(3) = Principale.DataMySql(DateTimePicker4.Value.Date, "D")
        Dim da As MySqlDataAdapter
        Dim cmd As MySqlCommand
        If CheckBox1.Checked Then
            ArrayCleaningQueries(0) = "Si"
        End If

        If CheckBox2.Checked Then
            ArrayCleaningQueries(1) = "Si"
        End If

        If CheckBox4.Checked Then
            ArrayCleaningQueries(2) = "Si"
        End If

        If CheckBox5.Checked Then
            ArrayCleaningQueries(3) = "Si"
        End If

        If CheckBox6.Checked Then
            ArrayCleaningQueries(4) = "Si"
        End If

        ' CheckBox3 maps to the last flag (CampoA16), after CheckBox6. Keep this pairing in step
        ' with the column list.
        If CheckBox3.Checked Then
            ArrayCleaningQueries(5) = "Si"
        End If

        If CheckBox7.Checked Then
            ArrayCleaning2Queries(0) = "Si"
        End If

        If CheckBox8.Checked Then
            ArrayCleaning2Queries(1) = "Si"
        End If

        If CheckBox9.Checked Then
            ArrayCleaning2Queries(2) = "Si"
        End If

        If CheckBox10.Checked Then
            ArrayCleaning2Queries(3) = "Si"
        End If

        ' If neither of the first two options is checked, "3" is stored.
        If RadioButton1.Checked Then
            EditResults = "1"
        ElseIf RadioButton2.Checked Then
            EditResults = "2"
        Else
            EditResults = "3"
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        myQuery = "INSERT INTO Table08 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,"
        myQuery = myQuery & "CampoA11,CampoA12,CampoA13,CampoA14,CampoA15,"
        myQuery = myQuery & "CampoA16,CampoA6,CampoA17,CampoA18,"
        myQuery = myQuery & "CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,"
        myQuery = myQuery & "CampoA7,CampoA8,CampoA9,CampoA10,"
        myQuery = myQuery & "Data01,Data02,Data03,Data04) VALUES "
        myQuery = myQuery & "('buste',@CampoA1,@CampoA2,@CampoA3,@CampoA4,@CampoA5,"
        myQuery = myQuery & "@CampoA11,@CampoA12,@CampoA13,@CampoA14,@CampoA15,"
        myQuery = myQuery & "@CampoA16,@CampoA6,@CampoA17,@CampoA18,"
        myQuery = myQuery & "@CampoD1,@CampoD2,@CampoD3,@CampoD4,@CampoD5,@CampoV1,"
        myQuery = myQuery & "@CampoA7,@CampoA8,@CampoA9,@CampoA10,"
        myQuery = myQuery & "@Data01,@Data02,@Data03,@Data04)"

        cmd = New MySqlCommand(myQuery, objConnection)
        cmd.Parameters.AddWithValue("@CampoA1", TextBox1.Text)
        cmd.Parameters.AddWithValue("@CampoA2", TextBox2.Text)
        cmd.Parameters.AddWithValue("@CampoA3", TextBox4.Text)
        cmd.Parameters.AddWithValue("@CampoA4", TextBox5.Text)
        cmd.Parameters.AddWithValue("@CampoA5", TextBox12.Text)
        cmd.Parameters.AddWithValue("@CampoA11", ArrayCleaningQueries(0).ToString)
        cmd.Parameters.AddWithValue("@CampoA12", ArrayCleaningQueries(1).ToString)
        cmd.Parameters.AddWithValue("@CampoA13", ArrayCleaningQueries(2).ToString)
        cmd.Parameters.AddWithValue("@CampoA14", ArrayCleaningQueries(3).ToString)
        cmd.Parameters.AddWithValue("@CampoA15", ArrayCleaningQueries(4).ToString)
        cmd.Parameters.AddWithValue("@CampoA16", ArrayCleaningQueries(5).ToString)
        cmd.Parameters.AddWithValue("@CampoA6", EditResults)
        cmd.Parameters.AddWithValue("@CampoA17", TextBox3.Text)
        cmd.Parameters.AddWithValue("@CampoA18", TextBox13.Text)
        cmd.Parameters.AddWithValue("@CampoD1", TextBox6.Text)
        cmd.Parameters.AddWithValue("@CampoD2", TextBox7.Text)
        cmd.Parameters.AddWithValue("@CampoD3", TextBox8.Text)
        cmd.Parameters.AddWithValue("@CampoD4", TextBox9.Text)
        cmd.Parameters.AddWithValue("@CampoD5", TextBox10.Text)
        cmd.Parameters.AddWithValue("@CampoV1", TextBox11.Text)
        cmd.Parameters.AddWithValue("@CampoA7", ArrayCleaning2Queries(0).ToString)
        cmd.Parameters.AddWithValue("@CampoA8", ArrayCleaning2Queries(1).ToString)
        cmd.Parameters.AddWithValue("@CampoA9", ArrayCleaning2Queries(2).ToString)
        cmd.Parameters.AddWithValue("@CampoA10", ArrayCleaning2Queries(3).ToString)
        cmd.Parameters.AddWithValue("@Data01", ArrayCleaning3Queries(0))
        cmd.Parameters.AddWithValue("@Data02", ArrayCleaning3Queries(1))
        cmd.Parameters.AddWithValue("@Data03", ArrayCleaning3Queries(2))
        cmd.Parameters.AddWithValue("@Data04", ArrayCleaning3Queries(3))
        da = cmd.ExecuteScalar

        'Registro Scadenza acconto e saldo
        Dim x As Double
        ' Sums the five amounts. Any empty or non-numeric amount makes the whole sum 0, and then
        ' no deadline is written. Example: 120 + 80 + 0 + 0 + 0 = 200.
        Try
            x = TextBox6.Text * 1 + TextBox7.Text * 1 + TextBox8.Text * 1 + TextBox9.Text * 1 + TextBox10.Text * 1
        Catch ex As Exception
            x = 0
        End Try

        ' A deadline is recorded only when the sum exceeds the deposit, e.g. 200 against 50. The
        ' deposit is converted outside the Try. An empty or non-numeric TextBox11 throws here,
        ' after the order row is already inserted.
        If x > TextBox11.Text * 1 Then
            ' MAX(ID) is taken to be the order just inserted. This holds only if no other row
            ' reaches Table08 between the two statements. WHERE 1 matches every row.
            Dim Anomalia As String = "SELECT MAX(ID) FROM Table08 WHERE 1"
            Dim cmd3 As New MySqlCommand(Anomalia, objConnection)
            Dim dr3 As MySqlDataReader = cmd3.ExecuteReader()
            dr3.Read()
            Dim tot2 As String = dr3(0)
            dr3.Close()


            ' The Nome of the first Utente2 row becomes Campo1 of the deadline.
            Anomalia = "SELECT Nome FROM Utente2 WHERE 1"
            Dim cmd4 As New MySqlCommand(Anomalia, objConnection)
            Dim dr4 As MySqlDataReader = cmd4.ExecuteReader()
            dr4.Read()
            Dim tot As String = dr4(0)
            dr4.Close()

            Dim A As Date

            ' Later stages override earlier ones, so the deadline uses the last checked date in
            ' the chain. salva is only called from Button4 after CheckBox7 is checked, so A is
            ' always set.
            If CheckBox7.Checked = True Then
                A = DateTimePicker1.Value.Date
            End If
            If CheckBox8.Checked = True Then
                A = DateTimePicker2.Value.Date
            End If
            If CheckBox9.Checked = True Then
                A = DateTimePicker3.Value.Date
            End If
            If CheckBox10.Checked = True Then
                A = DateTimePicker4.Value.Date
            End If

            Dim b As String = Principale.DataMySql(A, "D")

            ' Orario is fixed at 9. The entry date is the compilation date, the same value as
            ' Data01.
            Anomalia = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,Buste) VALUES " _
                        & "(@Data,9,@Campo1,'Acconto',''," _
                        & "@Nota1,'',''," _
                        & "'',@Datainserimento,@Campo4," _
                        & "'Riscossione',''," _
                        & "@Cliente," _
                        & "@Buste" _
                        & ")"

            Dim cmd5 As New MySqlCommand(Anomalia, objConnection)
            cmd5.Parameters.AddWithValue("@Data", b)
            cmd5.Parameters.AddWithValue("@Campo1", tot)
            cmd5.Parameters.AddWithValue("@Nota1", "Busta in lavorazione (Acconto:€" & TextBox11.Text & ")")
            cmd5.Parameters.AddWithValue("@Datainserimento", ArrayCleaning3Queries(0))
            cmd5.Parameters.AddWithValue("@Campo4", ComboBox1.Text)
            cmd5.Parameters.AddWithValue("@Cliente", TextBox1.Text)
            cmd5.Parameters.AddWithValue("@Buste", tot2)

            Dim da2 As MySqlDataAdapter = cmd5.ExecuteScalar

        End If


        ' The connection is closed before the message box and reopened for the journal entry. The
        ' order and deadline are therefore already stored if the journal insert fails.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        'REGISTRO OPERAZIONE NEL DIARIO
        MsgBox("Busta Salvata.", MsgBoxStyle.Information)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim A1 As String = Principale.TextBox6.Text

        myQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"

        cmd = New MySqlCommand(myQuery, objConnection)
        cmd.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' Time parts are not zero-padded: 9:05:03 is written as "9:5:3".
        cmd.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' Takes the first 10 characters of the culture-formatted date. With a dd/MM/yyyy culture,
        ' that is exactly the date part.
        cmd.Parameters.AddWithValue("@Testo", "Salvata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        cmd.Parameters.AddWithValue("@Utente", A1)
        da = cmd.ExecuteScalar


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Swallowing every typed character means this field can only be changed from code.
        e.Handled = True
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        e.Handled = True
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Clears the customer selection and disables Button3, Button4 and Button5.
        ComboBox1.SelectedIndex = -1
        riempilista()
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Needs a current row. Column 1 is shown in the confirmation, and column 0 is the ID that
        ' gets deleted.
        If MsgBox("Eliminare definitivamente la busta N°" & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            elimina()
            riempilista()
            Calcolanumerazione()
        End If

    End Sub

    Private Sub elimina()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim myQuery As String

        'ELIMINO BUSTA
        myQuery = "DELETE FROM Table08 WHERE CODICE='buste' and ID=@ID"

        Dim cmd1 As New MySqlCommand(myQuery, objConnection)
        cmd1.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
        Dim da1 As MySqlDataAdapter = cmd1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Busta Cancellata.", MsgBoxStyle.Information)

        'REGISTRO OPERAZIONE NEL DIARIO
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim A1 As String = Principale.TextBox6.Text

        myQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"

        Dim cmd As New MySqlCommand(myQuery, objConnection)
        cmd.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        cmd.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The journal text comes from the form fields, not from the deleted grid row.
        cmd.Parameters.AddWithValue("@Testo", "Eliminata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        cmd.Parameters.AddWithValue("@Utente", A1)
        Dim da As MySqlDataAdapter = cmd.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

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

    End Sub

End Class
