Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Web
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Net.Mail
Imports System.Security.Cryptography


Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the envelope selected in DataGridView1, then creates, updates or settles its deposit
    ''' reminder in Scadenzario, and finally writes a line to Operazioni. The steps run in that
    ''' order on one connection.
    ''' </summary>
    Private Sub modifica()
        Dim cmd As MySqlCommand
        Dim cmdscad As MySqlCommand
        Dim da As MySqlDataAdapter
        Dim drscad As MySqlDataReader
        Dim sql As String
        Dim IDModifica As Integer
        Dim Numscadenzario As Integer
        Dim cmdNumBusta As MySqlCommand
        Dim DataNumBusta As String
        Dim txtOpLOGNumBusta As String
        Dim DEsDataBusta As Date
        Dim OpLOGNumBusta As String

        ' Needs a selected grid row, because CurrentRow is dereferenced here. Column 0 holds the
        ' envelope ID, which also keys the reminder rows through Buste.
        IDModifica = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value

        Dim Situazione As String

        sql = ""
        Dim Impegni() As String
        ReDim Impegni(5)
        Dim ImpegnoP As Double
        Dim OpLOG As String
        Dim arrimp As Integer
        For arrimp = 0 To 5
            Impegni(arrimp) = "No"
        Next
        Situazione = ""
        Dim Scadenze() As String
        ReDim Scadenze(3)
        For arrimp = 0 To 3
            Scadenze(arrimp) = "No"
        Next
        Dim DataInserimento(3) As String
        DataInserimento(0) = Principale.DataMySql(DateTimePicker1.Value.Date, "D")
        DataInserimento(1) = Principale.DataMySql(DateTimePicker2.Value.Date, "D")
        DataInserimento(2) = Principale.DataMySql(DateTimePicker3.Value.Date, "D")
        DataInserimento(3) = Principale.DataMySql(DateTimePicker4.Value.Date, "D")

        If CheckBox1.Checked = True Then
            Impegni(0) = "Si"
        End If
        If CheckBox2.Checked = True Then
            Impegni(1) = "Si"
        End If
        If CheckBox4.Checked = True Then
            Impegni(2) = "Si"
        End If
        If CheckBox5.Checked = True Then
            Impegni(3) = "Si"
        End If
        If CheckBox6.Checked = True Then
            Impegni(4) = "Si"
        End If

        ' CheckBox3 maps to the last slot (CampoA16), and CheckBox4 to CheckBox6 fill slots 2 to
        ' 4, so slot order does not follow checkbox numbers.
        If CheckBox3.Checked = True Then
            Impegni(5) = "Si"
        End If

        If CheckBox7.Checked = True Then
            Scadenze(0) = "Si"
        End If
        If CheckBox8.Checked = True Then
            Scadenze(1) = "Si"
        End If
        If CheckBox9.Checked = True Then
            Scadenze(2) = "Si"
        End If
        If CheckBox10.Checked = True Then
            Scadenze(3) = "Si"
        End If
        ' With neither radio button checked, the situation is stored as "3".
        If RadioButton1.Checked = True Then
            Situazione = "1"
        Else
            If RadioButton2.Checked = True Then
                Situazione = "2"
            Else
                Situazione = "3"
            End If
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        sql = "UPDATE Table08 SET CODICE='buste',CampoA1=@CampoA1,CampoA2=@CampoA2,CampoA3=@CampoA3,CampoA4=@CampoA4,CampoA5=@CampoA5,"
        sql = sql & "CampoA11='" & Impegni(0).ToString & "',CampoA12='" & Impegni(1).ToString & "',CampoA13='" & Impegni(2).ToString & "',CampoA14='" & Impegni(3).ToString & "',CampoA15='" & Impegni(4).ToString & "',"
        sql = sql & "CampoA16='" & Impegni(5).ToString & "',CampoA6='" & Situazione & "',CampoA17=@CampoA17,CampoA18=@CampoA18,"
        sql = sql & "CampoD1=@CampoD1,CampoD2=@CampoD2,CampoD3=@CampoD3,CampoD4=@CampoD4,CampoD5=@CampoD5,CampoV1=@CampoV1,"
        sql = sql & "CampoA7='" & Scadenze(0).ToString & "',CampoA8='" & Scadenze(1).ToString & "',CampoA9='" & Scadenze(2).ToString & "',CampoA10='" & Scadenze(3).ToString & "',"
        sql = sql & "Data01='" & DataInserimento(0) & "',Data02='" & DataInserimento(1) & "',Data03='" & DataInserimento(2) & "',Data04='" & DataInserimento(3) & "' "
        sql = sql & " WHERE ID=" & IDModifica

        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@CampoA1", TextBox1.Text)
        cmd.Parameters.AddWithValue("@CampoA2", TextBox2.Text)
        cmd.Parameters.AddWithValue("@CampoA3", TextBox4.Text)
        cmd.Parameters.AddWithValue("@CampoA4", TextBox5.Text)
        cmd.Parameters.AddWithValue("@CampoA5", TextBox12.Text)
        cmd.Parameters.AddWithValue("@CampoA17", TextBox3.Text)
        cmd.Parameters.AddWithValue("@CampoA18", TextBox13.Text)
        cmd.Parameters.AddWithValue("@CampoD1", TextBox6.Text)
        cmd.Parameters.AddWithValue("@CampoD2", TextBox7.Text)
        cmd.Parameters.AddWithValue("@CampoD3", TextBox8.Text)
        cmd.Parameters.AddWithValue("@CampoD4", TextBox9.Text)
        cmd.Parameters.AddWithValue("@CampoD5", TextBox10.Text)
        cmd.Parameters.AddWithValue("@CampoV1", TextBox11.Text)
        da = cmd.ExecuteScalar

        Try
            ' The five amounts are converted through VB string-to-number coercion. For example
            ' "100","50","0","0","0" gives 150. An empty or non-numeric field sets the whole total
            ' to 0, not just that term.
            ImpegnoP = (TextBox6.Text * 1) + (TextBox7.Text * 1) + (TextBox8.Text * 1) + (TextBox9.Text * 1) + (TextBox10.Text * 1)
        Catch ex As Exception
            ImpegnoP = 0
        End Try

        ' Counts the existing reminders for this envelope. The UPDATEs below touch every matching
        ' row, not just one.
        sql = "SELECT count(*) FROM Scadenzario WHERE Buste=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        cmdscad = New MySqlCommand(sql, objConnection)
        drscad = cmdscad.ExecuteReader()
        drscad.Read()
        Numscadenzario = drscad.Item(0)
        drscad.Close()


        If Numscadenzario > 0 Then

            ' The deposit is converted outside any Try, so an empty or non-numeric deposit raises
            ' here after the envelope row has already been updated. A total of 0 from the Catch
            ' never exceeds a non-negative deposit, so it takes the settle path.
            If ImpegnoP > (TextBox11.Text * 1) Then
                sql = "SELECT MAX(ID) FROM Table08 WHERE 1"
                cmdNumBusta = New MySqlCommand(sql, objConnection)
                drscad = cmdNumBusta.ExecuteReader()
                drscad.Read()
                txtOpLOGNumBusta = drscad.Item(0)
                drscad.Close()

                ' Takes whichever row the server returns first. If Utente2 has no rows, Item(0)
                ' raises.
                sql = "SELECT Nome FROM Utente2 WHERE 1"
                cmdscad = New MySqlCommand(sql, objConnection)
                drscad = cmdscad.ExecuteReader
                drscad.Read()
                OpLOGNumBusta = drscad.Item(0)
                drscad.Close()
                ' The last ticked box wins. Because the pickers are kept non-decreasing, that is
                ' also the latest ticked date. With none ticked, the value stays at the Date
                ' default of 1 January 0001.
                If CheckBox7.Checked = True Then DEsDataBusta = DateTimePicker1.Value.Date
                If CheckBox8.Checked = True Then DEsDataBusta = DateTimePicker2.Value.Date
                If CheckBox9.Checked = True Then DEsDataBusta = DateTimePicker3.Value.Date
                If CheckBox10.Checked = True Then DEsDataBusta = DateTimePicker4.Value.Date

                DataNumBusta = Principale.DataMySql(DEsDataBusta, "D")

                sql = "UPDATE Scadenzario SET "
                ' An open balance reopens the reminder (Fatto='N') and moves it to the chosen due
                ' date, even if it was settled before.
                sql = sql & "Fatto='N', Data='" & DataNumBusta & "',Campo1=@Campo1,Campo2='Acconto',"
                sql = sql & "Nota1=@Nota1,Nota2='',Nota3='',Nota4='',Datainserimento='" & DataInserimento(0) & "',"
                sql = sql & "Campo4=@Campo4 WHERE Buste=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
                cmdscad = New MySqlCommand(sql, objConnection)
                cmdscad.Parameters.AddWithValue("@Campo1", OpLOGNumBusta)
                cmdscad.Parameters.AddWithValue("@Nota1", "Busta in lavorazione (Acconto:€" & TextBox11.Text & ")")
                cmdscad.Parameters.AddWithValue("@Campo4", ComboBox1.Text)
                da = cmdscad.ExecuteScalar
            Else
                ' A deposit that covers the total marks the reminder done with today's date.
                DataNumBusta = Principale.DataMySql(Today.Date, "D")
                sql = "UPDATE Scadenzario SET " & " Fatto='S', DataFatto='" & DataNumBusta & "'" & " WHERE Buste=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
                cmdNumBusta = New MySqlCommand(sql, objConnection)
                da = cmdNumBusta.ExecuteScalar
            End If

        Else

            ' Without an existing reminder, one is inserted only while a balance is still owed. A
            ' covered envelope gets no reminder at all.
            If ImpegnoP > (TextBox11.Text * 1) Then

                sql = "SELECT Nome FROM Utente2 WHERE 1"
                cmdscad = New MySqlCommand(sql, objConnection)
                drscad = cmdscad.ExecuteReader
                drscad.Read()
                OpLOGNumBusta = drscad.Item(0)
                drscad.Close()
                If CheckBox7.Checked = True Then DEsDataBusta = DateTimePicker1.Value.Date
                If CheckBox8.Checked = True Then DEsDataBusta = DateTimePicker2.Value.Date
                If CheckBox9.Checked = True Then DEsDataBusta = DateTimePicker3.Value.Date
                If CheckBox10.Checked = True Then DEsDataBusta = DateTimePicker4.Value.Date

                DataNumBusta = Principale.DataMySql(DEsDataBusta, "D")

                sql = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,"
                sql = sql & "Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,Buste) "
                ' The reminder time is fixed at 9.
                sql = sql & "VALUES ('" & DataNumBusta & "',9,@Campo1,'Acconto','',@Nota1,'','','',"
                sql = sql & "'" & DataInserimento(0) & "',@Campo4,'Riscossione','',"
                sql = sql & "@Cliente," & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ")"
                cmdscad = New MySqlCommand(sql, objConnection)
                cmdscad.Parameters.AddWithValue("@Campo1", OpLOGNumBusta)
                cmdscad.Parameters.AddWithValue("@Nota1", "Busta in lavorazione (Acconto:€" & TextBox11.Text & ")")
                cmdscad.Parameters.AddWithValue("@Campo4", ComboBox1.Text)
                cmdscad.Parameters.AddWithValue("@Cliente", TextBox1.Text)
                da = cmdscad.ExecuteScalar
            End If

        End If

        ' The connection is closed while the modal message is shown. The log row is written only
        ' after the user dismisses it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Busta Modificata.", MsgBoxStyle.Information)

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        OpLOG = Principale.TextBox6.Text
        ' Hour, minute and second are not zero-padded, so 9:05:07 is written as "9:5:7".
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        cmd = New MySqlCommand(sql, objConnection)
        ' Keeps the first ten characters, which is the date part only when the current culture
        ' writes dates in ten characters (such as dd/MM/yyyy). A shorter string raises here.
        cmd.Parameters.AddWithValue("@Testo", "Modificata Busta N°" & TextBox3.Text & " del " & DateTimePicker1.Value.ToString.Substring(0, 10))
        cmd.Parameters.AddWithValue("@Utente", OpLOG)
        da = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        ' Keeps each due date no earlier than the previous picker. Assigning Value raises this
        ' picker's ValueChanged again, but then the condition is false.
        If DateTimePicker2.Value < DateTimePicker1.Value Then DateTimePicker2.Value = DateTimePicker1.Value

    End Sub

    Private Sub DateTimePicker3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker3.ValueChanged
        If DateTimePicker3.Value < DateTimePicker2.Value Then DateTimePicker3.Value = DateTimePicker2.Value

    End Sub

    Private Sub DateTimePicker4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker4.ValueChanged
        If DateTimePicker4.Value < DateTimePicker3.Value Then DateTimePicker4.Value = DateTimePicker3.Value
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged

    End Sub

    ''' <summary>
    ''' Only ticking acts: CheckBox11 is set to whether TextBox2 is empty. Unticking leaves
    ''' CheckBox11 as it was.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            If TextBox2.Text = "" Then
                CheckBox11.Checked = True
            Else
                CheckBox11.Checked = False
            End If
        End If
    End Sub
End Class
