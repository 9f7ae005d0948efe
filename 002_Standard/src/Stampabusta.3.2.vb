' Reads a visit's axis values to set a check state, saves and deletes Table08 rows tagged 'buste',
' and writes a matching row to Operazioni after each save or delete. salva and elimina each open
' the shared objConnection if it is closed, run SQL built from strings, close it, then reopen it
' to write the log row. The four date checkboxes form a chain that must be ticked in order and
' unticked in reverse, and salva uses them both as product flags and to choose the schedule date.
' Button handlers run the data routine first, then refresh the list with riempilista, and after a
' save or delete renumber with Calcolanumerazione.
Imports System.Data.OleDb

Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs objConnection to be open already, because it runs readers without opening it. With
    ''' CheckBox2 ticked it loads the visit whose ID is Val(TextBox2.Text) and picks one right-eye
    ''' axis and one left-eye axis. It then compares the left axis's computed position with the
    ''' stored OSX/OSY pair: a match selects RadioButton6, otherwise RadioButton7. Without CheckBox2
    ''' it clears CheckBox11 and selects RadioButton8.
    ''' </summary>
    Private Sub RicavaSistema()
        Dim bhpFinale As Integer
        Dim bvpFinale As Integer
        Dim AD As String
        Dim bf As String
        Dim bc As String
        Dim ba As String
        Dim BH As String
        Dim BV As String
        Dim OD, OS As Double
        Dim AD1 As String
        Dim AD2 As String
        Dim bfprism As String
        Dim BC1 As String
        Dim BC2 As String
        Dim bcprism As String
        Dim bcadprism As String
        Dim BA1 As String
        Dim BA2 As String
        Dim bAtt As String
        Dim bAttPrism As String
        Dim bAdd As String
        Dim bhadprism As String
        Dim bVADprism As String
        Dim BHa As String
        Dim BHp As String
        Dim BVa As String
        Dim BVp As String
        Dim bhpCalcolato As Integer
        Dim bvpCalcolato As Integer


        If CheckBox2.Checked = True Then
            Dim Conta As Integer
            ' Counting first means Read is never called on an empty result. Val turns text with no
            ' leading number into 0, which matches no visit.
            Dim CommandoDo As New OleDb.OleDbCommand("Select count(*) FROM Visite WHERE ID=" & Val(TextBox2.Text), objConnection)
            Dim RDo As OleDbDataReader = CommandoDo.ExecuteReader
            RDo.Read()
            Conta = RDo.Item(0)
            RDo.Close()
            If Conta > 0 Then
                Dim rag As OleDbDataReader
                With rag
                    Dim Comand As New OleDb.OleDbCommand("Select SferaDL,CilindroDL,AsseDL,SferaDM,CilindroDM,AsseDM,SferaDV,CilindroDV,AsseDV,SferaSL,CilindroSL,AsseSL,SferaSM,CilindroSM,AsseSM,SferaSV,CilindroSV,AsseSV,DIDL,DIDM,DIDV,DISL,DISM,DISV,OSX,OSY FROM Visite WHERE ID=" & Val(TextBox2.Text), objConnection)
                    rag = Comand.ExecuteReader
                    rag.Read()

                    ' OD takes the first axis that is neither blank nor zero, checked in the order
                    ' AsseDL, AsseDM, AsseDV (columns 2, 5, 8), and stays 0 if all three fail.
                    ' Example: AsseDL blank and AsseDM 90 gives OD = 90.
                    If rag.Item(2).ToString = "" OrElse rag.Item(2).ToString = 0 Then
                        If rag.Item(5).ToString = "" OrElse rag.Item(5).ToString = 0 Then
                            If rag.Item(8).ToString = "" OrElse rag.Item(8).ToString = 0 Then OD = 0 Else OD = rag.Item(8).ToString
                        Else
                            OD = rag.Item(5).ToString
                        End If
                    Else
                        OD = rag.Item(2).ToString
                    End If
                    ' The same fallback for the left eye, over AsseSL, AsseSM, AsseSV (columns 11,
                    ' 14, 17).
                    If rag.Item(11).ToString = "" OrElse rag.Item(11).ToString = 0 Then
                        If rag.Item(14).ToString = "" OrElse rag.Item(14).ToString = 0 Then
                            If rag.Item(17).ToString = "" OrElse rag.Item(17).ToString = 0 Then OS = 0 Else OS = rag.Item(17).ToString
                        Else
                            OS = rag.Item(14).ToString
                        End If
                    Else
                        OS = rag.Item(11).ToString
                    End If
                    'YES QUESTI CONTROLLI TENIALI SEMPRE! 
                    AD = rag.Item(0).ToString
                    AD1 = rag.Item(1).ToString
                    AD2 = rag.Item(2).ToString
                    bf = rag.Item(3).ToString
                    bfprism = rag.Item(4).ToString
                    bc = rag.Item(5).ToString
                    bc1 = rag.Item(6).ToString
                    bc2 = rag.Item(7).ToString
                    ba = rag.Item(8).ToString
                    ba1 = rag.Item(9).ToString
                    ba2 = rag.Item(10).ToString
                    BH = rag.Item(11).ToString
                    bhp = rag.Item(12).ToString
                    bha = rag.Item(13).ToString
                    bhadprism = rag.Item(14).ToString
                    BV = rag.Item(15).ToString
                    bvp = rag.Item(16).ToString
                    bva = rag.Item(17).ToString
                    bvadprism = rag.Item(18).ToString
                    bcprism = rag.Item(19).ToString
                    bcadprism = rag.Item(20).ToString
                    bAtt = rag.Item(21).ToString
                    bAttPrism = rag.Item(22).ToString
                    bAdd = rag.Item(23).ToString
                    ' OSX and OSY are read as integers and form the stored pair compared with the
                    ' computed left-eye position below.
                    bhpFinale = rag.Item(24)
                    bvpFinale = rag.Item(25)
                    rag.Close()
                End With

            Else
                ' With no matching visit every value is reset, so both axes are 0, and bhpFinale
                ' and bvpFinale keep their initial 0.
                OD = 0
                OS = 0
                AD = ""
                AD1 = ""
                AD2 = ""
                bf = ""
                bfprism = ""
                bc = ""
                bc1 = ""
                bc2 = ""
                ba = ""
                ba1 = ""
                ba2 = ""
                BH = ""
                bhp = ""
                bha = ""
                bhadprism = ""
                BV = ""
                bvp = ""
                bva = ""
                bvadprism = ""
                bcprism = ""
                bcadprism = ""
                bAtt = ""
                bAttPrism = ""
                bAdd = ""
            End If


            Dim crp As Object 'angolo prisma
            Dim seno As Object
            Dim coseno As Object

            ' Axes are in degrees, so they are multiplied by PI/180 before Sin and Cos.
            seno = Math.Sin(Math.PI * OD / 180)
            coseno = Math.Cos(Math.PI * OD / 180)
            crp = Math.Cos((Math.PI / 2))
            ' Int truncates a point on a circle: radius 80 around 83 horizontally and radius 88
            ' around 88 vertically. The result is then scaled and offset, and the Integer
            ' assignment rounds it. Example OD = 0: Int(163)*1.19+55 = 248.97 gives 249, and
            ' Int(88)*1.1+170 = 266.8 gives 267. OD = 90 gives 154 and 170.
            bhpCalcolato = Int(83 + (coseno * 80)) * 1.19 + 55
            bvpCalcolato = Int(88 - (seno * 88)) * 1.1 + 170

            If bhpCalcolato = 0 Then
                bhpCalcolato = 154
                bvpCalcolato = 267
            End If

            Dim seno1 As Object
            Dim coseno1 As Object
            Dim crp1 As Object

            seno1 = Math.Sin(Math.PI * OS / 180)
            coseno1 = Math.Cos(Math.PI * OS / 180)
            crp1 = Math.Cos((Math.PI / 2))

            CheckBox11.Checked = True
            ' A zero left axis, which includes the no-visit case, is compared with the fixed
            ' centre 83, 88. The formula would give 163, 88 for zero degrees.
            If OS = 0 Then
                Dim bhau As Integer
                bhau = 83
                Dim bvau As Integer
                bvau = 88
                If bhau = bhpFinale And bvau = bvpFinale Then
                    RadioButton6.Checked = True
                Else : RadioButton7.Checked = True
                End If
            Else
                ' Here the Integer assignments round without truncating first. Example OS = 45: 83
                ' + 56.57 = 139.57 gives 140, and 88 - 62.23 = 25.77 gives 26. RadioButton6 is set
                ' only if OSX = 140 and OSY = 26.
                Dim bhau As Integer
                bhau = 83 + (coseno1 * 80)
                Dim bvau As Integer
                bvau = 88 - (seno1 * 88)
                If bhau = bhpFinale And bvau = bvpFinale Then
                    RadioButton6.Checked = True
                Else : RadioButton7.Checked = True
                End If
            End If
        Else
            CheckBox11.Checked = False
            RadioButton8.Checked = True
        End If


    End Sub

    ''' <summary>
    ''' CheckBox7 to CheckBox10 form a chain: ticking one shows its date picker, enables the next
    ''' box and locks the previous one. So boxes can be ticked only in order and unticked only in
    ''' reverse. CheckBox7 has no predecessor to lock.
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
            ' Unticking restores the state in which CheckBox7 is the last ticked box: CheckBox7
            ' editable again and CheckBox9 disabled.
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

    ''' <summary>
    ''' Last link of the chain, so there is no successor to enable.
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
    ''' Saving needs a selected client and a ticked CheckBox7, which carries the compilation date.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ComboBox1.SelectedIndex <> -1 Then
            If CheckBox7.Checked = True Then
                salva()
                riempilista()
                Calcolanumerazione()
            Else
                MsgBox("Per Salvare la Busta è necessario inserire una data di Compilazione." & Chr(13) & "Per inserire la data di compilazione spuntare il campo 'Compilata'.", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Nessun Cliente Selezionato!", MsgBoxStyle.Exclamation)
        End If
        ' The SchedaCliente toggle runs whether or not the save happened. Flipping Checked raises
        ' that checkbox's CheckedChanged, and any exception it throws is swallowed.
        Try
            If SchedaCliente.CheckBox7.Checked = False Then SchedaCliente.CheckBox7.Checked = True Else SchedaCliente.CheckBox7.Checked = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts one Table08 row with CODICE 'buste' from the form fields. It adds a Scadenzario
    ''' entry when the amounts due exceed the deposit, then logs the save in Operazioni. It opens
    ''' objConnection itself and leaves it closed.
    ''' </summary>
    Private Sub salva()

        Dim sql As String = ""
        Dim Giorni(5) As String
        For contagg As Integer = 0 To 5
            Giorni(contagg) = "No"
        Next
        Dim Pagamento As String = ""
        Dim Prodotto(3) As String

        For contagg As Integer = 0 To 3
            Prodotto(contagg) = "No"
        Next
        Dim DaPagare As Double
        Dim ComandoInsert As OleDb.OleDbCommand
        Dim ComandoUpdateztCode As OleDb.OleDbCommand
        Dim Adapter3 As OleDb.OleDbDataAdapter
        Dim AdapterLog As OleDb.OleDbDataAdapter
        Dim Arrayappoggio(0 To 3) As String

        ' Dates are stored day first without zero padding. All four pickers are saved even when
        ' their boxes are unticked.
        Arrayappoggio(0) = DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Year
        Arrayappoggio(1) = DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Year
        Arrayappoggio(2) = DateTimePicker3.Value.Day & "/" & DateTimePicker3.Value.Month & "/" & DateTimePicker3.Value.Year
        Arrayappoggio(3) = DateTimePicker4.Value.Day & "/" & DateTimePicker4.Value.Month & "/" & DateTimePicker4.Value.Year
        ' Giorni flags start as 'No'. Giorni(5) comes from CheckBox3, after CheckBox6, so the
        ' array order differs from the checkbox numbering.
        If CheckBox1.Checked = True Then
            Giorni(0) = "Si"
        End If
        If CheckBox2.Checked = True Then
            Giorni(1) = "Si"
        End If
        If CheckBox4.Checked = True Then
            Giorni(2) = "Si"
        End If
        If CheckBox5.Checked = True Then
            Giorni(3) = "Si"
        End If
        If CheckBox6.Checked = True Then
            Giorni(4) = "Si"
        End If
        If CheckBox3.Checked = True Then
            Giorni(5) = "Si"
        End If
        ' Prodotto mirrors the four date-chain boxes, so a ticked date box is also a 'Si' product
        ' flag.
        If CheckBox7.Checked = True Then
            Prodotto(0) = "Si"
        End If
        If CheckBox8.Checked = True Then
            Prodotto(1) = "Si"
        End If
        If CheckBox9.Checked = True Then
            Prodotto(2) = "Si"
        End If
        If CheckBox10.Checked = True Then
            Prodotto(3) = "Si"
        End If

        ' Payment code 3 is the default when neither RadioButton1 nor RadioButton2 is selected.
        If RadioButton1.Checked = True Then
            Pagamento = "1"
        ElseIf RadioButton2.Checked = True Then
            Pagamento = "2"
        Else
            Pagamento = "3"
        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        '"CODICE" -> da E CODICE
        sql = "INSERT INTO Table08 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,"
        sql = sql & "CampoA11,CampoA12,CampoA13,CampoA14,CampoA15,"
        sql = sql & "CampoA16,CampoA6,CampoA17,CampoA18,"
        sql = sql & "CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,"
        sql = sql & "CampoA7,CampoA8,CampoA9,CampoA10,"
        sql = sql & "Data01,Data02,Data03,Data04) VALUES "
        ' Single quotes in text are doubled so the text stays inside the quoted SQL literals. The
        ' order of the VALUES list must match the column list above.
        sql = sql & "('buste','" & TextBox1.Text.Replace("'", "''") & "','" & TextBox2.Text.Replace("'", "''") & "','" & TextBox4.Text.Replace("'", "''") & "','" & TextBox5.Text.Replace("'", "''") & "','" & TextBox12.Text.Replace("'", "''") & "',"
        sql = sql & "'" & Giorni(0).ToString & "','" & Giorni(1).ToString & "','" & Giorni(2).ToString & "','" & Giorni(3).ToString & "','" & Giorni(4).ToString & "',"
        sql = sql & "'" & Giorni(5).ToString & "','" & Pagamento & "','" & TextBox3.Text.Replace("'", "''") & "','" & TextBox13.Text.Replace("'", "''") & "',"
        sql = sql & "'" & TextBox6.Text.Replace("'", "''") & "','" & TextBox7.Text.Replace("'", "''") & "','" & TextBox8.Text.Replace("'", "''") & "','" & TextBox9.Text.Replace("'", "''") & "','" & TextBox10.Text.Replace("'", "''") & "','" & TextBox11.Text.Replace("'", "''") & "',"
        sql = sql & "'" & Prodotto(0).ToString & "','" & Prodotto(1).ToString & "','" & Prodotto(2).ToString & "','" & Prodotto(3).ToString & "',"
        sql = sql & "'" & Arrayappoggio(0) & "','" & Arrayappoggio(1) & "','" & Arrayappoggio(2) & "','" & Arrayappoggio(3) & "')"
        ComandoInsert = New OleDb.OleDbCommand(sql, objConnection)
        Adapter3 = ComandoInsert.ExecuteScalar()
        Try
            ' Each '* 1' forces a numeric conversion, so a blank or non-numeric amount throws and
            ' the whole total becomes 0. Example 100, 50, 0, 0, 0 gives 150.
            DaPagare = TextBox6.Text * 1 + TextBox7.Text * 1 + TextBox8.Text * 1 + TextBox9.Text * 1 + TextBox10.Text * 1
        Catch ex As Exception
            DaPagare = 0
        End Try
        ' A blank deposit counts as 0. With a total of 150 and a deposit of 50 a schedule entry is
        ' added; a total not above the deposit skips it.
        If DaPagare > If(TextBox11.Text.Trim = "", 0, TextBox11.Text * 1) Then
            'cerca id
            sql = "SELECT MAX(ID) FROM Table08 WHERE 1"
            Dim ComandoID As New OleDb.OleDbCommand(sql, objConnection)
            Dim RID As OleDbDataReader = ComandoID.ExecuteReader
            RID.Read()
            Dim idBusta As String
            idBusta = RID.Item(0)
            RID.Close()
            'prendi nome utente
            sql = "SELECT Nome FROM Utente2 WHERE 1"
            Dim ComandoU As New OleDb.OleDbCommand(sql, objConnection)
            Dim RU As OleDbDataReader = ComandoU.ExecuteReader
            RU.Read()
            Dim utente As String
            utente = RU.Item(0)
            RU.Close()
            utente = utente.Replace("'", "''")
            'inserisci in scadenzario
            Dim datamod As System.DateTime
            ' Later boxes in the chain override earlier ones, so the date of the last ticked
            ' picker is used.
            If CheckBox7.Checked = True Then datamod = DateTimePicker1.Value.Date
            If CheckBox8.Checked = True Then datamod = DateTimePicker2.Value.Date
            If CheckBox9.Checked = True Then datamod = DateTimePicker3.Value.Date
            If CheckBox10.Checked = True Then datamod = DateTimePicker4.Value.Date
            ' The #...# literals are written month first, unlike the day-first text stored in
            ' Table08.
            Dim data As String = datamod.Month & "/" & datamod.Day & "/" & datamod.Year
            ' The entry is fixed at hour 9 with type 'Acconto', and its note carries the deposit.
            ' It uses the compilation date as its insertion date, Val(TextBox1.Text) as the client
            ' and the new ID as its link to the busta.
            sql = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,Buste) VALUES " _
            & "(#" & data & "#,9,'" & utente & "','Acconto','','Busta in lavorazione (Acconto:€" & TextBox11.Text.Replace("'", "''") & ")','','','',#" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year & "#,'" _
            & ComboBox1.Text.Replace("'", "''") & "','Riscossione',''," & Val(TextBox1.Text) & "," & idBusta & ")"
            Dim ComandoSca As New OleDb.OleDbCommand(sql, objConnection)
            Dim AdapterSca As OleDbDataAdapter
            AdapterSca = ComandoSca.ExecuteScalar()
        End If


        ' The connection is closed before the message box and reopened for the log row.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Busta Salvata.", MsgBoxStyle.Information)

        'Definisce l'ora
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim NOMEUTENTELOG As String = Principale.TextBox6.Text
        NOMEUTENTELOG = NOMEUTENTELOG.Replace("'", "''")
        ' Hour and minute are not padded. The date text is the first ten characters of the
        ' picker's default string form.
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Salvata Busta N°" & TextBox3.Text.Replace("'", "''") & " del " & DateTimePicker1.Value.ToString.Substring(0, 10) & "','" & NOMEUTENTELOG & "');"
        ComandoUpdateztCode = New OleDb.OleDbCommand(sql, objConnection)
        AdapterLog = ComandoUpdateztCode.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Typed characters are discarded, so TextBox3 and TextBox13 are filled by code only.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Returns to no selected client and disables the buttons that edit, save and delete.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ComboBox1.SelectedIndex = -1
        riempilista()
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The prompt shows grid column 1 of the current row, while elimina deletes by column 0 of
        ' the same row.
        If MsgBox("Eliminare definitivamente la busta N°" & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            elimina()
            riempilista()
            Calcolanumerazione()
        End If
    End Sub

    ''' <summary>
    ''' Deletes only a 'buste' row whose ID is grid column 0 of the current row. The log text uses
    ''' TextBox3 and DateTimePicker1, not the grid row.
    ''' </summary>
    Private Sub elimina()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        '"CODICE" -> da E CODICE
        Dim Statement As String = "DELETE FROM Table08 WHERE CODICE='buste' and ID=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        Dim Comandoelimina As New OleDb.OleDbCommand(Statement, objConnection)
        Dim Adapterelimina As OleDbDataAdapter
        Adapterelimina = Comandoelimina.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Busta Cancellata.", MsgBoxStyle.Information)

        'Definisce l'ora
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim NOMEUTENTELOG As String = Principale.TextBox6.Text
        NOMEUTENTELOG = NOMEUTENTELOG.Replace("'", "''")
        Dim sql As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Eliminata Busta N°" & TextBox3.Text.Replace("'", "''") & " del " & DateTimePicker1.Value.ToString.Substring(0, 10) & "','" & NOMEUTENTELOG & "');"
        Dim ComandoUpdateztCode As New OleDb.OleDbCommand(sql, objConnection)
        Dim Adapter3 As OleDbDataAdapter
        Adapter3 = ComandoUpdateztCode.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' The same SchedaCliente toggle as Button4, but without Calcolanumerazione after the list
    ''' refresh.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        modifica()
        riempilista()
        Try
            If SchedaCliente.CheckBox7.Checked = False Then SchedaCliente.CheckBox7.Checked = True Else SchedaCliente.CheckBox7.Checked = False
        Catch ex As Exception

        End Try
    End Sub


End Class
