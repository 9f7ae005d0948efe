' Saves edits to the envelope selected in DataGridView1 back to Table08, then keeps its
' Scadenzario reminder in step with the amount still owed, and finally logs the change in
' Operazioni. modifica reads the form's controls, runs the Table08 UPDATE, and computes a total
' from five amount boxes. It then counts the reminder rows for the envelope: existing rows are
' reopened or marked done, and a new row is inserted only when none exists and a balance is due.
' The class's objConnection is opened and closed around each phase. The three date-picker handlers
' keep DateTimePicker1 to DateTimePicker4 in non-decreasing order.
Imports MySql.Data.MySqlClient

Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form


    Private Sub modifica()
        Dim ID As Integer
        Dim objCmd As MySqlCommand
        Dim objDataAdapter As MySqlDataAdapter

        ' The envelope ID is cell 0 of the current grid row; the later Scadenzario statements read
        ' the same cell again, so a row must be selected before the call.
        ID = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        Dim sqlInsert As String
        ' Both flag arrays default to "No", so any unchecked box writes "No" rather than leaving
        ' the column unchanged.
        Dim sVarieFrescate(5) As String
        Dim sArrayVarie(3) As String
        sqlInsert = ""
        For i As Integer = 0 To 5
            sVarieFrescate(i) = "No"
        Next
        Dim sFrescato As String = ""
        For i As Integer = 0 To 3
            sArrayVarie(i) = "No"
        Next


        Dim sDateStampa(3) As String
        sDateStampa(0) = Principale.DataMySql(DateTimePicker1.Value.Date, "D")
        sDateStampa(1) = Principale.DataMySql(DateTimePicker2.Value.Date, "D")
        sDateStampa(2) = Principale.DataMySql(DateTimePicker3.Value.Date, "D")
        sDateStampa(3) = Principale.DataMySql(DateTimePicker4.Value.Date, "D")


        If CheckBox1.Checked = True Then sVarieFrescate(0) = "Si" '2011 03 18 portata da 0 a 5
        If CheckBox2.Checked = True Then sVarieFrescate(1) = "Si" '2011 03 18 portata da 0 a 5
        ' The array index does not follow the box number: CheckBox3 fills index 5 (CampoA16),
        ' while CheckBox4 to CheckBox6 fill indexes 2 to 4.
        If CheckBox4.Checked = True Then sVarieFrescate(2) = "Si"
        If CheckBox5.Checked = True Then sVarieFrescate(3) = "Si"
        If CheckBox6.Checked = True Then sVarieFrescate(4) = "Si"
        If CheckBox3.Checked = True Then sVarieFrescate(5) = "Si" '2011 03 18 portata da 0 a 5

        If CheckBox7.Checked = True Then sArrayVarie(0) = "Si"
        If CheckBox8.Checked = True Then sArrayVarie(1) = "Si"
        If CheckBox9.Checked = True Then sArrayVarie(2) = "Si"
        If CheckBox10.Checked = True Then sArrayVarie(3) = "Si"
        ' RadioButton1 maps to "1" and RadioButton2 to "2"; any other state, including no button
        ' checked, stores "3" in CampoA6.
        If RadioButton1.Checked Then
            sFrescato = "1"
        ElseIf RadioButton2.Checked Then
            sFrescato = "2"
        Else
            sFrescato = "3"

        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' CODICE is always rewritten to 'buste'. Free-text fields go in as parameters, while the
        ' Si/No flags, the frescato code and the four dates are spliced in as literals.
        sqlInsert = "UPDATE Table08 SET CODICE='buste',CampoA1=@CampoA1,CampoA2=@CampoA2,CampoA3=@CampoA3,CampoA4=@CampoA4,CampoA5=@CampoA5,"
        sqlInsert = sqlInsert & "CampoA11='" & sVarieFrescate(0).ToString & "',CampoA12='" & sVarieFrescate(1).ToString & "',CampoA13='" & sVarieFrescate(2).ToString & "',CampoA14='" & sVarieFrescate(3).ToString & "',CampoA15='" & sVarieFrescate(4).ToString & "',"
        sqlInsert = sqlInsert & "CampoA16='" & sVarieFrescate(5).ToString & "',CampoA6='" & sFrescato & "',CampoA17=@CampoA17,CampoA18=@CampoA18,"
        sqlInsert = sqlInsert & "CampoD1=@CampoD1,CampoD2=@CampoD2,CampoD3=@CampoD3,CampoD4=@CampoD4,CampoD5=@CampoD5,CampoV1=@CampoV1,"

        sqlInsert = sqlInsert & "CampoA7='" & sArrayVarie(0).ToString & "',CampoA8='" & sArrayVarie(1).ToString & "',CampoA9='" & sArrayVarie(2).ToString & "',CampoA10='" & sArrayVarie(3).ToString & "',"
        sqlInsert = sqlInsert & "Data01='" & sDateStampa(0) & "',Data02='" & sDateStampa(1) & "',Data03='" & sDateStampa(2) & "',Data04='" & sDateStampa(3) & "' "

        ' The WHERE clause matches only the grid row's ID, so at most that one Table08 row
        ' changes.
        sqlInsert = sqlInsert & " WHERE ID=" & ID
        objCmd = New MySqlCommand(sqlInsert, objConnection)
        objCmd.Parameters.AddWithValue("@CampoA1", TextBox1.Text)
        objCmd.Parameters.AddWithValue("@CampoA2", TextBox2.Text)
        objCmd.Parameters.AddWithValue("@CampoA3", TextBox4.Text)
        objCmd.Parameters.AddWithValue("@CampoA4", TextBox5.Text)
        objCmd.Parameters.AddWithValue("@CampoA5", TextBox12.Text)
        objCmd.Parameters.AddWithValue("@CampoA17", TextBox3.Text)
        objCmd.Parameters.AddWithValue("@CampoA18", TextBox13.Text)
        objCmd.Parameters.AddWithValue("@CampoD1", TextBox6.Text)
        objCmd.Parameters.AddWithValue("@CampoD2", TextBox7.Text)
        objCmd.Parameters.AddWithValue("@CampoD3", TextBox8.Text)
        objCmd.Parameters.AddWithValue("@CampoD4", TextBox9.Text)
        objCmd.Parameters.AddWithValue("@CampoD5", TextBox10.Text)
        objCmd.Parameters.AddWithValue("@CampoV1", TextBox11.Text)
        ' ExecuteScalar is what runs the UPDATE here; nothing later reads its return value.
        objDataAdapter = objCmd.ExecuteScalar

        Dim dPreventivo As Double
        Try
            ' All five amounts must convert for a nonzero total. For example, 100, 50, 50, 0, 0
            ' gives 200, but one empty box makes CDbl throw, and the whole total falls to 0.
            dPreventivo = 1 * CDbl(TextBox6.Text) + 1 * CDbl(TextBox7.Text) + 1 * CDbl(TextBox8.Text) + 1 * CDbl(TextBox9.Text) + 1 * CDbl(TextBox10.Text)
        Catch ex As Exception
            dPreventivo = 0
        End Try

        '2011 03 25 inizio modifica scadenzario per lavoralzione lenti
        sqlInsert = "SELECT count(*) FROM Scadenzario WHERE Buste=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        ' The row count picks the path: any existing reminder is updated in place, and only an
        ' envelope with no reminder can get a new one.
        Dim cmdEsisteBusta As New MySqlCommand(sqlInsert, objConnection)
        Dim EsisteBusta As MySqlDataReader = cmdEsisteBusta.ExecuteReader
        EsisteBusta.Read()
        Dim nEsisteBusta As Integer = (EsisteBusta(0))
        EsisteBusta.Close()

        If nEsisteBusta > 0 Then
            ' A balance is due when the total exceeds the deposit in TextBox11. Example: total 200
            ' against deposit 80 keeps the reminder open, while deposit 200 marks it done. An
            ' empty or non-numeric deposit counts as 0, as on a new envelope. A total forced to 0
            ' also falls into the done branch.
            If dPreventivo > Importo(TextBox11.Text) Then

                Dim sContatto As String

                ' The highest Table08 ID is read into IDvendite before the reminder is rebuilt.
                sqlInsert = "SELECT MAX(ID) FROM Table08 WHERE 1"
                Dim cmdMaxIDvendite As New MySqlCommand(sqlInsert, objConnection)
                Dim MaxIDvendite As MySqlDataReader = cmdMaxIDvendite.ExecuteReader
                MaxIDvendite.Read()
                Dim IDvendite As String = (MaxIDvendite(0))
                MaxIDvendite.Close()

                ' The contact is the station's owner, kept in the Access file, where the users' forms
                ' write it.
                sqlInsert = "SELECT Nome FROM Utente2 WHERE 1"
                sContatto = LeggiValore(ConnessioneAccess(), sqlInsert)

                Dim DataStampa As Date
                ' Each later checked box overwrites the earlier one. With CheckBox8 and CheckBox10
                ' both checked, the reminder date comes from DateTimePicker4. With none checked,
                ' DataStampa keeps the default Date value.
                If CheckBox7.Checked = True Then DataStampa = DateTimePicker1.Value.Date
                If CheckBox8.Checked = True Then DataStampa = DateTimePicker2.Value.Date
                If CheckBox9.Checked = True Then DataStampa = DateTimePicker3.Value.Date
                If CheckBox10.Checked = True Then DataStampa = DateTimePicker4.Value.Date
                Dim DataStampaMySql = Principale.DataMySql(DataStampa, "D")

                ' Reopening sets Fatto back to 'N', blanks Nota2 to Nota4, and stamps
                ' Datainserimento with the first print date.
                sqlInsert = "UPDATE Scadenzario SET "
                sqlInsert = sqlInsert & "Fatto='N', Data='" & DataStampaMySql & "',Campo1=@Campo1,Campo2='Acconto',"
                sqlInsert = sqlInsert & "Nota1=@Nota1,Nota2='',Nota3='',Nota4='',Datainserimento='" & sDateStampa(0) & "',"
                sqlInsert = sqlInsert & "Campo4=@Campo4"
                ' Buste is matched on the envelope ID, so every reminder row for this envelope
                ' receives the same values.
                sqlInsert = sqlInsert & " WHERE Buste=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
                Dim cmdmod As New MySqlCommand(sqlInsert, objConnection)
                cmdmod.Parameters.AddWithValue("@Campo1", sContatto)
                cmdmod.Parameters.AddWithValue("@Nota1", "Busta in lavorazione (Acconto:" & "€" & TextBox11.Text & ")")
                cmdmod.Parameters.AddWithValue("@Campo4", ComboBox1.Text)
                Dim Datamod As MySqlDataAdapter = cmdmod.ExecuteScalar

            Else
                ' With no balance left, the reminder is closed with today's date as DataFatto, and
                ' its other fields stay as they were.
                Dim sDataFatto As String = Principale.DataMySql(Date.Today.Date, "D")
                sqlInsert = "UPDATE Scadenzario SET  Fatto='S', DataFatto='" & sDataFatto & "'"
                sqlInsert = sqlInsert & " WHERE Buste=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
                Dim cmdmod As New MySqlCommand(sqlInsert, objConnection)
                Dim Datamod As MySqlDataAdapter = cmdmod.ExecuteScalar

            End If
            '2010 12 20 fine modifica


        Else
            ' With no reminder and no balance due, nothing is written to Scadenzario.
            If dPreventivo > Importo(TextBox11.Text) Then
                Dim sContatto As String
                sqlInsert = "SELECT Nome FROM Utente2 WHERE 1"
                sContatto = LeggiValore(ConnessioneAccess(), sqlInsert)

                Dim DataStampa As Date
                If CheckBox7.Checked = True Then DataStampa = DateTimePicker1.Value.Date
                If CheckBox8.Checked = True Then DataStampa = DateTimePicker2.Value.Date
                If CheckBox9.Checked = True Then DataStampa = DateTimePicker3.Value.Date
                If CheckBox10.Checked = True Then DataStampa = DateTimePicker4.Value.Date
                Dim DataStampaMySql = Principale.DataMySql(DataStampa, "D")

                ' The new reminder gets hour 9, Campo2 'Acconto' and Campo5 'Riscossione', and it
                ' is linked to the envelope through Buste.
                sqlInsert = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,Buste) VALUES ('" _
                & DataStampaMySql & "',9,@Campo1,'Acconto','',@Nota1,'','','','" & sDateStampa(0) & "',@Campo4,'Riscossione','',"
                sqlInsert = sqlInsert & "@Cliente," & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ")"
                Dim cmdmod As New MySqlCommand(sqlInsert, objConnection)
                cmdmod.Parameters.AddWithValue("@Campo1", sContatto)
                cmdmod.Parameters.AddWithValue("@Nota1", "Busta in lavorazione (Acconto:" & "€" & TextBox11.Text & ")")
                cmdmod.Parameters.AddWithValue("@Campo4", ComboBox1.Text)
                ' Cliente takes the same text that was saved to CampoA1 above.
                cmdmod.Parameters.AddWithValue("@Cliente", TextBox1.Text)
                Dim Datamod As MySqlDataAdapter = cmdmod.ExecuteScalar




            End If
        End If
        'fine sviluppo 2011 03 25

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The message appears after the connection is closed, so the operation log below reopens
        ' it for its own insert.
        MsgBox("Busta Modificata.", vbInformation)

        Dim strUtente As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strUtente = Principale.TextBox6.Text
        ' Ora joins the date with unpadded hour, minute and second. For example, 9:05:03 is
        ' written as "9:5:3".
        sqlInsert = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim cmd As New MySqlCommand(sqlInsert, objConnection)
        ' The log text uses TextBox3 as the envelope number and the first ten characters of
        ' DateTimePicker1's culture-formatted value.
        cmd.Parameters.AddWithValue("@Testo", "Modificata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        cmd.Parameters.AddWithValue("@Utente", strUtente)
        Dim Data As MySqlDataAdapter = cmd.ExecuteScalar


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub


    ''' <summary>
    ''' DateTimePicker2 is pulled up to DateTimePicker1 when set earlier. Only the picker that
    ''' changed is checked, so raising DateTimePicker2 here does not move DateTimePicker3.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Value < DateTimePicker1.Value Then 'datefinale < datainiziale 
            DateTimePicker2.Value = DateTimePicker1.Value
        End If
    End Sub


    Private Sub DateTimePicker3_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker3.ValueChanged
        ' DateTimePicker3 cannot fall before DateTimePicker2; it is checked only when its own
        ' value changes.
        If DateTimePicker3.Value < DateTimePicker2.Value Then
            DateTimePicker3.Value = DateTimePicker2.Value
        End If
    End Sub

    Private Sub DateTimePicker4_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker4.ValueChanged
        ' DateTimePicker4 is held at or after DateTimePicker3, which ends the chain of four print
        ' dates.
        If DateTimePicker4.Value < DateTimePicker3.Value Then
            DateTimePicker4.Value = DateTimePicker3.Value
        End If
    End Sub

End Class
