' Partial form class holding the "busta" form's logic. RicavaSistema reads one Visite row, takes
' an angle per side from the axis columns, and picks RadioButton6, 7 or 8 from how that angle
' compares with the stored OSX/OSY point. CheckBox7 to CheckBox10 form a chain that shows the date
' pickers in order. Button4 saves through salva, and Button5 deletes through elimina; each then
' refreshes the list and numbering through riempilista and Calcolanumerazione. salva and elimina
' open the shared objConnection when closed, close it before their message box, reopen it, and
' write an Operazioni log row.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Math
Imports Microsoft.Office.Interop

Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

#Region " Procedure "

    'RICAVA SISTEMA OCULARE
    Private Sub RicavaSistema()
        ' The visit lookup runs only when CheckBox2 is checked. Otherwise CheckBox11 is cleared
        ' and RadioButton8 is selected.
        If CheckBox2.Checked Then
            Dim StatoDX As Double
            Dim StatoSX As Double

            Dim StSferaDL As String
            Dim StSferaDM As String
            Dim StSferaDV As String

            Dim StCilindroDL As String
            Dim StCilindroDM As String
            Dim StCilindroDV As String

            Dim StAsseDL As String
            Dim StAsseDM As String
            Dim StAsseDV As String

            Dim StSferaSL As String
            Dim StSferaSM As String
            Dim StSferaSV As String

            Dim StCilindroSL As String
            Dim StCilindroSM As String
            Dim StCilindroSV As String

            Dim StAsseSL As String
            Dim StAsseSM As String
            Dim StAsseSV As String

            Dim StDIDL As String
            Dim StDIDM As String
            Dim StDIDV As String

            Dim StDISL As String
            Dim StDISM As String
            Dim StDISV As String

            Dim StDISXM As Integer
            Dim StDISYM As Integer

            Dim IntXM As Integer
            Dim IntYM As Integer
            Dim StDISXS As Integer
            Dim StDISYS As Integer

            Dim StQuery1 As String
            ' A count query runs first, so that a missing visit ID falls to the Else branch with
            ' zeroed values and no attempt to read a row that does not exist.
            StQuery1 = "Select count(*) FROM Visite WHERE ID=@ID"
            Dim ComVisite1 As New MySqlCommand(StQuery1, objConnection)
            ComVisite1.Parameters.AddWithValue("@ID", TextBox2.Text)
            Dim TrovatiVisite1 As MySqlDataReader
            TrovatiVisite1 = ComVisite1.ExecuteReader
            TrovatiVisite1.Read()
            ' TextBox2 supplies the visit ID for both queries, so it must hold the same value
            ' across the two reads.
            Dim IntVisiteTrovate1 As Integer = TrovatiVisite1(0)
            TrovatiVisite1.Close()
            If IntVisiteTrovate1 > 0 Then
                Dim StQuery As String
                StQuery = "Select "
                StQuery = StQuery & "SferaDL,CilindroDL,AsseDL,"
                StQuery = StQuery & "SferaDM,CilindroDM,AsseDM,"
                StQuery = StQuery & "SferaDV,CilindroDV,AsseDV,"
                StQuery = StQuery & "SferaSL,CilindroSL,AsseSL,"
                StQuery = StQuery & "SferaSM,CilindroSM,AsseSM,"
                StQuery = StQuery & "SferaSV,CilindroSV,AsseSV,"
                '----
                StQuery = StQuery & "DIDL,DIDM,DIDV,DISL,DISM,DISV,OSX,OSY "
                StQuery = StQuery & "FROM Visite WHERE ID=@ID"
                Dim comando As New MySqlCommand(StQuery, objConnection)
                comando.Parameters.AddWithValue("@ID", TextBox2.Text)
                Dim Trovati As MySqlDataReader
                Trovati = comando.ExecuteReader
                Trovati.Read()

                ' The right angle is the first nonzero axis in the order L, M, V. For example,
                ' AsseDL "0" and AsseDM "90" give StatoDX 90. If all three are zero, the angle is
                ' 0.
                If Trovati(2).ToString = 0 Then
                    If Trovati(5).ToString = 0 Then
                        If Trovati(8).ToString = 0 Then
                            StatoDX = 0
                        Else
                            StatoDX = Trovati(8).ToString
                        End If
                    Else
                        StatoDX = Trovati(5).ToString
                    End If
                Else
                    StatoDX = Trovati(2).ToString
                End If

                ' The left angle is chosen the same way from AsseSL, AsseSM and AsseSV, at indexes
                ' 11, 14 and 17.
                If Trovati(11).ToString = 0 Then
                    If Trovati(14).ToString = 0 Then
                        If Trovati(17).ToString = 0 Then
                            StatoSX = 0
                        Else
                            StatoSX = Trovati(17).ToString
                        End If
                    Else
                        StatoSX = Trovati(14).ToString
                    End If
                Else
                    StatoSX = Trovati(11).ToString
                End If

                StSferaDL = Trovati(0)
                StCilindroDL = Trovati(1)
                StAsseDL = Trovati(2)

                StSferaDM = Trovati(3)
                StCilindroDM = Trovati(4)
                StAsseDM = Trovati(5)

                StSferaDV = Trovati(6)
                StCilindroDV = Trovati(7)
                StAsseDV = Trovati(8)

                StSferaSL = Trovati(9)
                StCilindroSL = Trovati(10)
                StAsseSL = Trovati(11)

                StSferaSM = Trovati(12)
                StCilindroSM = Trovati(13)
                StAsseSM = Trovati(14)

                StSferaSV = Trovati(15)
                StCilindroSV = Trovati(16)
                StAsseSV = Trovati(17)

                '----
                StDIDL = Trovati(18)
                StDIDM = Trovati(19)
                StDIDV = Trovati(20)

                StDISL = Trovati(21)
                StDISM = Trovati(22)
                StDISV = Trovati(23)

                ' OSX/OSY are the stored point that the computed left point is compared with
                ' below. When no visit is found, these stay at their default 0.
                StDISXM = Trovati(24) 'DistSxM
                StDISYM = Trovati(25) 'DistSyM
                Trovati.Close()
            Else
                StatoDX = 0
                StatoSX = 0

                StSferaDL = ""
                StCilindroDL = ""
                StAsseDL = ""

                StSferaDM = ""
                StCilindroDM = ""
                StAsseDM = ""

                StSferaDV = ""
                StCilindroDV = ""
                StAsseDV = ""

                StSferaSL = ""
                StCilindroSL = ""
                StAsseSL = ""

                StSferaSM = ""
                StCilindroSM = ""
                StAsseSM = ""

                StSferaSV = ""
                StCilindroSV = ""
                StAsseSV = ""

                StDIDL = ""
                StDIDM = ""
                StDIDV = ""

                StDISL = ""
                StDISM = ""
                StDISV = ""

            End If

            'calcolo punto per punto
            Dim StSenoS As Object = Sin(Math.PI * StatoDX / 180) ' trasformo i gradi in radianti
            Dim StCosS2 As Object = Cos(Math.PI * StatoDX / 180)
            Dim StCos As Object = Math.Cos(Math.PI / 2)

            'distanza centri della fronte calcolo
            StDISXS = Int(83 + (StCosS2 * 80)) * 1.19 + 55
            StDISYS = Int(88 - (StSenoS * 88)) * 1.1 + 170
            If StDISXS = 0 Then
                StDISXS = 154
                StDISYS = 267
            End If

            Dim StSenoSS As Object = Sin(Math.PI * StatoSX / 180)
            Dim StCosSS As Object = Cos(Math.PI * StatoSX / 180)
            Dim StCosSS2 As Object = Math.Cos(Math.PI / 2)

            ' CheckBox11 is set before either branch, so any visit lookup marks it. This holds
            ' even when no visit is found.
            CheckBox11.Checked = True
            ' An angle of 0 is treated as the centre point 83,88, not the formula's 163,88. With
            ' no visit found, 83,88 never equals the default 0,0, so RadioButton7 is chosen.
            If StatoSX = 0 Then
                IntXM = 83
                IntYM = 88
                If IntXM = StDISXM And IntYM = StDISYM Then
                    RadioButton6.Checked = True
                Else
                    RadioButton7.Checked = True
                End If
            Else
                ' Assigning to Integer rounds the doubles. For example, StatoSX 90 gives
                ' 83+80*cos(π/2) ≈ 83 and 88-88 = 0. That point must then equal OSX/OSY exactly to
                ' select RadioButton6.
                IntXM = 83 + (StCosSS * 80)
                IntYM = 88 - (StSenoSS * 88)
                If IntXM = StDISXM And IntYM = StDISYM Then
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

#End Region

#Region " Click "

    ''' <summary>
    ''' The four date checkboxes form a chain. Checking one shows its picker, unlocks the next box
    ''' and locks the previous one, so only the last checked box can be unchecked. This step starts
    ''' the chain and unlocks CheckBox8.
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
    ''' <summary>
    ''' Checking CheckBox8 locks CheckBox7 and unlocks CheckBox9. Unchecking it reverses both, so
    ''' the chain can be walked back one step at a time.
    ''' </summary>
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
    ''' <summary>
    ''' Checking CheckBox9 locks CheckBox8 and unlocks CheckBox10. Unchecking it reverses both.
    ''' </summary>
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
    ''' <summary>
    ''' CheckBox10 is the end of the chain, so it only shows DateTimePicker4 and locks or unlocks
    ''' CheckBox9.
    ''' </summary>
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
    ''' A save needs both a selected ComboBox1 entry and a checked CheckBox7. The CheckBox7 check is
    ''' what makes DateTimePicker1 the compilation date.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ComboBox1.SelectedIndex <> -1 Then
            If CheckBox7.Checked = False Then
                MsgBox("Per Salvare la Busta è necessario inserire una data di Compilazione." & Chr(13) & "Per inserire la data di compilazione spuntare il campo 'Compilata'.", MsgBoxStyle.Exclamation)
            Else
                ' The list refresh and numbering follow the insert so that the grid and the next
                ' number include the new row.
                salva()
                riempilista()
                Calcolanumerazione()
            End If
        Else
            MsgBox("Nessun Cliente Selezionato!", MsgBoxStyle.Exclamation)
        End If

        ' Flipping the box, rather than setting a value, raises CheckedChanged on zSchedaCliente
        ' every time. This block runs even when the save was refused above. Any error from the
        ' other form is swallowed.
        Try
            If zSchedaCliente.CheckBox7.Checked = False Then
                zSchedaCliente.CheckBox7.Checked = True
            Else
                zSchedaCliente.CheckBox7.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Double.TryParse uses the current culture, so the decimal separator follows the system
    ''' settings. Text that is blank or fails to parse gives 0.
    ''' </summary>
    Private Function Importo(ByVal Testo As String) As Double
        Dim Valore As Double
        If Double.TryParse(Testo, Valore) Then Return Valore
        Return 0
    End Function
    ''' <summary>
    ''' Inserts one Table08 row with CODICE 'buste'. If the amounts exceed the deposit, it also
    ''' inserts a Scadenzario entry. It then logs the save in Operazioni.
    ''' </summary>
    Private Sub salva()
        Dim MiaStringa As String = ""
        ' Each flag defaults to "No" and becomes "Si" for its checked box. The order is CheckBox1,
        ' 2, 4, 5, 6, 3, mapped to CampoA11 through CampoA16.
        Dim VettS(5) As String
        Dim Ris As Double
        Dim StTipo As String
        For i As Integer = 0 To 5
            VettS(i) = "No"
        Next
        StTipo = ""
        Dim VettE(3) As String
        For i As Integer = 0 To 3
            VettE(i) = "No"
        Next
        Dim ComArticolo As MySqlCommand
        Dim rdr As MySqlDataAdapter
        Dim DatAvRiferimento As Date
        ' All four dates are formatted and stored, even for pickers whose checkbox is unchecked.
        ' CampoA7–A10 record which of them count.
        Dim VettData(3) As String
        VettData(0) = Principale.DataMySql(DateTimePicker1.Value.Date, "D")
        VettData(1) = Principale.DataMySql(DateTimePicker2.Value.Date, "D")
        VettData(2) = Principale.DataMySql(DateTimePicker3.Value.Date, "D")
        VettData(3) = Principale.DataMySql(DateTimePicker4.Value.Date, "D")
        If CheckBox1.Checked = True Then
            VettS(0) = "Si"
        End If
        If CheckBox2.Checked = True Then
            VettS(1) = "Si"
        End If
        If CheckBox4.Checked = True Then
            VettS(2) = "Si"
        End If
        If CheckBox5.Checked = True Then
            VettS(3) = "Si"
        End If
        If CheckBox6.Checked = True Then
            VettS(4) = "Si"
        End If
        If CheckBox3.Checked = True Then
            VettS(5) = "Si"
        End If

        If CheckBox7.Checked = True Then
            VettE(0) = "Si"
        End If
        If CheckBox8.Checked = True Then
            VettE(1) = "Si"
        End If
        If CheckBox9.Checked = True Then
            VettE(2) = "Si"
        End If
        If CheckBox10.Checked = True Then
            VettE(3) = "Si"
        End If

        ' The selected radio button gives the type stored in CampoA6. RadioButton1 gives "1",
        ' RadioButton2 gives "2", and anything else gives "3".
        If RadioButton1.Checked = True Then
            StTipo = "1"
        ElseIf RadioButton2.Checked = True Then
            StTipo = "2"
        Else
            StTipo = "3"
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        MiaStringa = "INSERT INTO Table08 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,"
        MiaStringa = MiaStringa & "CampoA11,CampoA12,CampoA13,CampoA14,CampoA15,"
        MiaStringa = MiaStringa & "CampoA16,CampoA6,CampoA17,CampoA18,"
        MiaStringa = MiaStringa & "CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,"
        MiaStringa = MiaStringa & "CampoA7,CampoA8,CampoA9,CampoA10,"
        MiaStringa = MiaStringa & "Data01,Data02,Data03,Data04) VALUES "
        MiaStringa = MiaStringa & "('buste',@CampoA1,@CampoA2,@CampoA3,@CampoA4,@CampoA5,"
        ' Only the fixed "Si"/"No" values, the type digit and the formatted dates are placed
        ' inline. Every text box value goes through a parameter.
        MiaStringa = MiaStringa & "'" & VettS(0).ToString & "','" & VettS(1).ToString & "','" & VettS(2).ToString & "','" & VettS(3).ToString & "','" & VettS(4).ToString & "',"
        MiaStringa = MiaStringa & "'" & VettS(5).ToString & "','" & StTipo & "',@CampoA17,@CampoA18,"
        MiaStringa = MiaStringa & "@CampoD1,@CampoD2,@CampoD3,@CampoD4,@CampoD5,@CampoV1,"
        MiaStringa = MiaStringa & "'" & VettE(0).ToString & "','" & VettE(1).ToString & "','" & VettE(2).ToString & "','" & VettE(3).ToString & "',"
        MiaStringa = MiaStringa & "'" & VettData(0) & "','" & VettData(1) & "','" & VettData(2) & "','" & VettData(3) & "')"

        ComArticolo = New MySqlCommand(MiaStringa, objConnection)
        ComArticolo.Parameters.AddWithValue("@CampoA1", TextBox1.Text)
        ComArticolo.Parameters.AddWithValue("@CampoA2", TextBox2.Text)
        ComArticolo.Parameters.AddWithValue("@CampoA3", TextBox4.Text)
        ComArticolo.Parameters.AddWithValue("@CampoA4", TextBox5.Text)
        ComArticolo.Parameters.AddWithValue("@CampoA5", TextBox12.Text)
        ComArticolo.Parameters.AddWithValue("@CampoA17", TextBox3.Text)
        ComArticolo.Parameters.AddWithValue("@CampoA18", TextBox13.Text)
        ComArticolo.Parameters.AddWithValue("@CampoD1", TextBox6.Text)
        ComArticolo.Parameters.AddWithValue("@CampoD2", TextBox7.Text)
        ComArticolo.Parameters.AddWithValue("@CampoD3", TextBox8.Text)
        ComArticolo.Parameters.AddWithValue("@CampoD4", TextBox9.Text)
        ComArticolo.Parameters.AddWithValue("@CampoD5", TextBox10.Text)
        ComArticolo.Parameters.AddWithValue("@CampoV1", TextBox11.Text)
        rdr = ComArticolo.ExecuteScalar

        ' An amount that is blank or fails to parse counts as 0 in the sum.
        ' Example: 120+80+0+0+0 = 200 against a deposit of 50 schedules one.
        Try
            Ris = Importo(TextBox6.Text) + Importo(TextBox7.Text) + Importo(TextBox8.Text) + Importo(TextBox9.Text) + Importo(TextBox10.Text)
        Catch ex As Exception
            Ris = 0
        End Try
        ' A deposit that is blank or fails to parse counts as 0.
        If Ris > Importo(TextBox11.Text) Then
            ' The highest ID in Table08 becomes the Buste link of the new Scadenzario entry.
            MiaStringa = "SELECT MAX(ID) FROM Table08 WHERE 1"
            Dim ComScadenze4 As New MySqlCommand(MiaStringa, objConnection)
            Dim TovatoScad4 As MySqlDataReader
            TovatoScad4 = ComScadenze4.ExecuteReader
            TovatoScad4.Read()
            Dim StMax As String = TovatoScad4(0)
            TovatoScad4.Close()

            ' The station's owner is kept in the Access file, where the users' forms write it.
            MiaStringa = "SELECT Nome FROM Utente2 WHERE 1"
            Dim StVendutoDa As String = LeggiValore(ConnessioneAccess(), MiaStringa)
            ' Single quotes are doubled because the owner name is written straight into the
            ' Scadenzario SQL text, not passed as a parameter.
            StVendutoDa = StVendutoDa.Replace("'", "''")

            ' The reference date comes from the last checked box in the chain. For example, with
            ' CheckBox7 and CheckBox8 checked, it comes from DateTimePicker2.
            If CheckBox7.Checked = True Then
                DatAvRiferimento = DateTimePicker1.Value.Date
            End If
            If CheckBox8.Checked = True Then
                DatAvRiferimento = DateTimePicker2.Value.Date
            End If
            If CheckBox9.Checked = True Then
                DatAvRiferimento = DateTimePicker3.Value.Date
            End If
            If CheckBox10.Checked = True Then
                DatAvRiferimento = DateTimePicker4.Value.Date
            End If
            Dim StDatAvRif = Principale.DataMySql(DatAvRiferimento, "D")
            ' The entry is fixed at Orario 9, labelled 'Acconto' and 'Riscossione', and its
            ' insertion date is the compilation date VettData(0).
            MiaStringa = "INSERT INTO Scadenzario " & _
            "(Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,Buste) " & _
            "VALUES ('" & StDatAvRif & "',9,'" & _
            StVendutoDa & "','Acconto','',@Nota1,'','','','" & _
            VettData(0) & "',@Campo4,'Riscossione','',@Cliente," & StMax & ")"
            Dim ComScadenze3 As New MySqlCommand(MiaStringa, objConnection)
            ComScadenze3.Parameters.AddWithValue("@Nota1", "Busta in lavorazione (Acconto:€" & TextBox11.Text & ")")
            ComScadenze3.Parameters.AddWithValue("@Campo4", ComboBox1.Text)
            ComScadenze3.Parameters.AddWithValue("@Cliente", TextBox1.Text)
            Dim TovatoScad3 As MySqlDataAdapter
            TovatoScad3 = ComScadenze3.ExecuteScalar
        End If

        ' The connection is closed before the message box and reopened afterwards for the log
        ' insert.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Busta Salvata.", MsgBoxStyle.Information)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Template del messaggio per sapere chi ha fatto il peccato
        Dim TestoCollega As String = Principale.TextBox6.Text
        ' Ora joins the date with the hour, minute and second without zero padding, so 9:05:03 is
        ' written as 9:5:3.
        MiaStringa = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" + Principale.DataMySql(Now.Date, "D") + "','" + Principale.DataMySql(Now.Date, "D") + " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim comcolle As New MySqlCommand(MiaStringa, objConnection)
        ' The log text takes the first ten characters of DateTimePicker1's default string. What
        ' those characters are depends on the culture's date format.
        comcolle.Parameters.AddWithValue("@Testo", "Salvata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        comcolle.Parameters.AddWithValue("@Utente", TestoCollega)
        Dim rdcolle As MySqlDataAdapter
        rdcolle = comcolle.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        'Fine template
    End Sub
    ''' <summary>
    ''' Every typed character is marked handled, so the keyboard cannot change TextBox3.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' TextBox13 ignores typed characters in the same way as TextBox3.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Clearing the client selection refreshes the list and disables the edit, save and delete
    ''' buttons until they are enabled again.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ComboBox1.SelectedIndex = -1
        riempilista()
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The confirmation shows column 1 of the current grid row, while elimina deletes by the ID
        ' in column 0 of that same row.
        If MsgBox("Eliminare definitivamente la busta N°" & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            elimina()
            riempilista()
            Calcolanumerazione()
        End If
    End Sub
    Private Sub elimina()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The CODICE='buste' condition limits the delete to this form's rows in Table08, even if
        ' the ID matches another kind of row.
        Dim MiaStringa = "DELETE FROM Table08 WHERE CODICE='buste' and ID=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        Dim ComArticolo As MySqlCommand
        Dim rdr As MySqlDataAdapter
        ComArticolo = New MySqlCommand(MiaStringa, objConnection)
        rdr = ComArticolo.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Busta Cancellata.", MsgBoxStyle.Information)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Template del messaggio per sapere chi ha fatto il peccato
        Dim TestoCollega As String = Principale.TextBox6.Text
        MiaStringa = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" + Principale.DataMySql(Now.Date, "D") + "','" + Principale.DataMySql(Now.Date, "D") + " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim comcolle As New MySqlCommand(MiaStringa, objConnection)
        ' The log text takes the number from TextBox3, not from the grid row that was deleted.
        comcolle.Parameters.AddWithValue("@Testo", "Eliminata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        comcolle.Parameters.AddWithValue("@Utente", TestoCollega)
        Dim rdcolle As MySqlDataAdapter
        rdcolle = comcolle.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        'Fine template
    End Sub
    ''' <summary>
    ''' After the unshown modifica and a list refresh, zSchedaCliente.CheckBox7 is flipped as in
    ''' Button4_Click. Any error from the other form is swallowed.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        modifica()
        riempilista()
        Try
            If zSchedaCliente.CheckBox7.Checked = False Then
                zSchedaCliente.CheckBox7.Checked = True
            Else
                zSchedaCliente.CheckBox7.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
