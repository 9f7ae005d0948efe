' Records an eye-visit for the current client and mirrors it into the Scadenzario schedule table,
' with an audit row in Operazioni for each write. Button3_Click saves the visit and then calls
' salvavisitainscadenze, which stores the visit text as a new schedule entry. modSacadVisita
' upserts a separate follow-up entry keyed by the visit number in TextBox42. Every database step
' shares objConnection, opening it only when it is closed and closing it after each command. The
' client key comes from the form-level ID. PreparaNuovaVisita and the two enable/disable methods
' switch the visit controls between editing and read-only.
Imports System.Data.OleDb

Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps exactly one follow-up row per visit number: it counts rows with that VISITA value,
    ''' inserts when none exist and otherwise rewrites every matching row, then logs which of the
    ''' two happened.
    ''' </summary>
    Private Sub modSacadVisita()
        ' Any runtime error jumps to Errore. On a normal run execution also falls through to that
        ' label, where Err.Number is 0 and nothing is reported.
        On Error GoTo Errore

        Dim data As DateTime
        ' The picker's date is turned into text and then implicitly converted back to a DateTime
        ' on assignment.
        data = DateTimePicker5.Value.Date.ToString.Substring(0, 10)

        Dim oraVisita As Object
        ' The current hour as text, e.g. "14", is concatenated straight into the INSERT as the
        ' Orario value, not passed as a parameter.
        oraVisita = DateTime.Now.Hour.ToString

        Dim data2 As DateTime
        data2 = DateTimePicker4.Value.Date

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlquery As String
        ' CLng on TextBox42 raises an error for empty or non-numeric text, which sends control to
        ' Errore before anything is written.
        sqlquery = "SELECT count(*) FROM Scadenzario WHERE VISITA=?"
        Dim comando = NuovoComando(objConnection, sqlquery)
        comando.Parameters.AddWithValue("@VISITA", CLng(TextBox42.Text))
        Dim reader As Common.DbDataReader = comando.ExecuteReader()
        Dim trovato As Integer
        reader.Read()
        trovato = CInt(reader.Item(0))
        reader.Close()
        ' trovato = 0 means no follow-up exists yet for this visit. Any count above zero takes the
        ' UPDATE branch.
        If trovato = 0 Then
            Dim ut As String
            ut = Principale.TextBox6.Text
            ' OleDb placeholders are positional and parameter names are ignored. The seven
            ' AddWithValue calls below must stay in the same order as the seven ? marks: Data,
            ' Campo1, Campo3, Datainserimento, Campo4, Campo6, VISITA.
            sqlquery = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,VISITA) VALUES (?," & oraVisita & ",?,'Ricontatto',?,'(Visita di Controllo)','','','',?,?,'Visita',?," & ID & ",?)"
            Dim comando22 = NuovoComando(objConnection, sqlquery)
            ' The follow-up is scheduled on DateTimePicker4's date. Datainserimento takes
            ' DateTimePicker5's date.
            comando22.Parameters.AddWithValue("@Data", data2)
            comando22.Parameters.AddWithValue("@Campo1", ut)
            comando22.Parameters.AddWithValue("@Campo3", TextBox5.Text)
            comando22.Parameters.AddWithValue("@Datainserimento", data)
            comando22.Parameters.AddWithValue("@Campo4", TextBox1.Text & " " & TextBox2.Text)
            comando22.Parameters.AddWithValue("@Campo6", TextBox6.Text)
            comando22.Parameters.AddWithValue("@VISITA", CLng(TextBox42.Text))
            Dim ds22 As OleDb.OleDbDataAdapter = comando22.ExecuteScalar()

            ' The connection is closed and reopened between the schedule write and the log write,
            ' so each command runs on a freshly opened connection.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim utent As String
            utent = Principale.TextBox6.Text
            TextBox3.Text = TextBox3.Text.Replace("'", "''")

            Dim sqlquery3 As String
            ' Ora is inlined without zero padding, so 9 hours 5 minutes is stored as '9:05'? No:
            ' it is stored as '9:5'.
            sqlquery3 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "',?,?);"
            Dim Operazioni = NuovoComando(objConnection, sqlquery3)
            Operazioni.Parameters.AddWithValue("@Data", Now.Date)
            ' The log text uses DateTimePicker3's date and the current hour followed by ":00", not
            ' the follow-up date that was saved.
            Operazioni.Parameters.AddWithValue("@Testo", "Inserita la scadenza Visita : " & TextBox1.Text & " " & TextBox2.Text & " Del " & DateTimePicker3.Value.Date & " Ore:" & DateTime.Now.Hour.ToString & ":00 ")
            Operazioni.Parameters.AddWithValue("@Utente", utent)
            Dim dsO As OleDb.OleDbDataAdapter = Operazioni.ExecuteScalar()
            TextBox3.Text = TextBox3.Text.Replace("''", "'")

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
            Dim ut As String
            ut = Principale.TextBox6.Text
            ' This UPDATE sets the same columns, with the same constant texts, as the INSERT
            ' branch, except VISITA, which moves to the WHERE clause. Its ? order is also the
            ' same, so the parameter block below matches the insert's block.
            sqlquery = "UPDATE Scadenzario SET Data=?,Campo1=?,"
            sqlquery = sqlquery & "Campo2='Ricontatto',Campo3=?,Nota1='(Visita di Controllo)',Nota2='',Nota3='',Nota4='',"
            sqlquery = sqlquery & "Datainserimento=?,Campo4=?,Campo5='Visita',Campo6=?,Cliente=" & ID & ""
            sqlquery = sqlquery & " WHERE VISITA=?"
            Dim comando22 = NuovoComando(objConnection, sqlquery)
            comando22.Parameters.AddWithValue("@Data", data2)
            comando22.Parameters.AddWithValue("@Campo1", ut)
            comando22.Parameters.AddWithValue("@Campo3", TextBox5.Text)
            comando22.Parameters.AddWithValue("@Datainserimento", data)
            comando22.Parameters.AddWithValue("@Campo4", TextBox1.Text & " " & TextBox2.Text)
            comando22.Parameters.AddWithValue("@Campo6", TextBox6.Text)
            comando22.Parameters.AddWithValue("@VISITA", CLng(TextBox42.Text))
            Dim ds22 As OleDb.OleDbDataAdapter = comando22.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim utent As String
            utent = Principale.TextBox6.Text
            TextBox3.Text = TextBox3.Text.Replace("'", "''")

            Dim sqlquery3 As String
            sqlquery3 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "',?,?);"
            Dim Operazioni = NuovoComando(objConnection, sqlquery3)
            Operazioni.Parameters.AddWithValue("@Data", Now.Date)
            Operazioni.Parameters.AddWithValue("@Testo", "Modificata la scadenza Visita : " & TextBox1.Text & " " & TextBox2.Text & " Del " & DateTimePicker3.Value.Date & " Ore:" & DateTime.Now.Hour.ToString & ":00 ")
            Operazioni.Parameters.AddWithValue("@Utente", utent)
            Dim dsO As OleDb.OleDbDataAdapter = Operazioni.ExecuteScalar()
            TextBox3.Text = TextBox3.Text.Replace("''", "'")

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If



' Shared error exit. It shows a message and appends one line to Error.log in the application
' folder with day/month/year, hour:minute, the error number, Err.Erl, the form name and the
' description.
Errore:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String
            MyFile = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(MyFile, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. The visit is saved first, then the open-visit flag is reset and
    ''' riempivisita is called. Only after that is the schedule entry added. The client is pushed to
    ''' the online sync only when the status label reads exactly "Rete On Line ON".
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Principale.Audio("Insert")
        salvanuovavisita()
        NuovaVisitaAperta = 0
        riempivisita()
        salvavisitainscadenze()
        If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
            SincronizzaAOL.ModClienteAOL(ID)
        End If

        MsgBox("La visita è stata salvata", MsgBoxStyle.Information)
        ' Button37 is re-enabled here after PreparaNuovaVisita disabled it.
        Button37.Enabled = True
    End Sub

    ''' <summary>
    ''' Inserts a 'Visita' schedule row whose four note columns carry the visit text, then logs the
    ''' insertion in Operazioni.
    ''' </summary>
    Private Sub salvavisitainscadenze()
        On Error GoTo Errore

        Dim dataVisita(3) As String
        dataVisita(0) = ""
        dataVisita(1) = ""
        dataVisita(2) = ""
        dataVisita(3) = ""

        Dim i As Integer
        i = 0
        Dim suddivisovisita As String
        suddivisovisita = TextBox10.Text
        ' The prefix is always added, so an empty TextBox10 still yields a first chunk containing
        ' only the 28-character prefix.
        suddivisovisita = "(Visita Oculistica Cliente) " & suddivisovisita
        ' Splits the text into at most four 250-character chunks. For example, 608 characters give
        ' 0–249, 250–499 and 500–607, and the fourth chunk stays "". A remainder of exactly 250
        ' goes through the Else branch and ends the loop. Past 1000 characters the loop stops at i
        ' = 4, and the characters after index 999 are not stored.
        Do
            If suddivisovisita.Length - (250 * i) > 250 Then
                dataVisita(i) = suddivisovisita.Substring((250 * i), 250)
            Else
                dataVisita(i) = suddivisovisita.Substring((250 * i), suddivisovisita.Length - (250 * (i)))
                Exit Do
            End If
            i = i + 1
        Loop While i <= 3

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim data As DateTime
        data = DateTimePicker5.Value.Date

        Dim datainser As Object
        datainser = DateTime.Now.Hour.ToString

        Dim data2 As DateTime
        data2 = DateTimePicker4.Value

        Dim ut As String
        ut = Principale.TextBox6.Text

        Dim sqlquery As String
        ' The nine ? marks map in order to Data, Campo1, Nota1–Nota4, Datainserimento, Campo4 and
        ' VISITA. Orario, Campo2, Campo3, Campo5, Campo6 and Cliente are inlined.
        sqlquery = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,VISITA) VALUES (?," & datainser & ",?,'Visita','',?,?,?,?,?,?,'Controllo','',"
        sqlquery = sqlquery & ID & ",?)"
        Dim comando = NuovoComando(objConnection, sqlquery)
        ' Only the date part of DateTimePicker4 is stored, so the time of day the picker carries
        ' is dropped.
        comando.Parameters.AddWithValue("@Data", data2.Date)
        comando.Parameters.AddWithValue("@Campo1", ut)
        comando.Parameters.AddWithValue("@Nota1", dataVisita(0))
        comando.Parameters.AddWithValue("@Nota2", dataVisita(1))
        comando.Parameters.AddWithValue("@Nota3", dataVisita(2))
        comando.Parameters.AddWithValue("@Nota4", dataVisita(3))
        comando.Parameters.AddWithValue("@Datainserimento", data)
        comando.Parameters.AddWithValue("@Campo4", TextBox1.Text & " " & TextBox2.Text)
        comando.Parameters.AddWithValue("@VISITA", CLng(TextBox42.Text))
        Dim ds As OleDb.OleDbDataAdapter = comando.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim utent As String
        utent = Principale.TextBox6.Text
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        Dim sqlquery3 As String
        sqlquery3 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Dim Operazioni = NuovoComando(objConnection, sqlquery3)
        Operazioni.Parameters.AddWithValue("@Data", Now.Date)
        ' The first 10 characters of the date's string form are used, so the text depends on the
        ' current culture's date format.
        Operazioni.Parameters.AddWithValue("@Testo", "Inserita la scadenza visita: " & TextBox1.Text & " " & TextBox2.Text & " Visita: " & ComboBox2.Text & " Del " & DateTimePicker5.Value.Date.ToString.Substring(0, 10) & " Ore:" & DateTime.Now.Hour.ToString & ":00")
        Operazioni.Parameters.AddWithValue("@Utente", utent)
        Dim ds4 As OleDb.OleDbDataAdapter = Operazioni.ExecuteScalar()
        TextBox3.Text = TextBox3.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String
            MyFile = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(MyFile, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' The flag is set to 1 after PreparaNuovaVisita returns. Button3_Click resets it to 0 once the
    ''' visit is saved.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        PreparaNuovaVisita()
        NuovaVisitaAperta = 1
    End Sub

    ''' <summary>
    ''' Puts the form into new-visit mode. It unlocks and clears the visit fields, presets the dates
    ''' and turns on only Button3 among the save/edit buttons.
    ''' </summary>
    Public Sub PreparaNuovaVisita()
        Principale.Audio("Click")
        abilitacampivisita()
        cleardativisita()
        DateTimePicker5.Value = Date.Today.Date
        ComboBox2.Text = DateTime.Now.Date
        ' AddMonths keeps the day of the month. When the target month is shorter, it moves the
        ' date to that month's last day, so a day-31 start can land on day 30 or earlier.
        DateTimePicker4.Value = DateTime.Now.Date.AddMonths(6)
        nuovavisita = 1
        Button18.Enabled = False
        Button3.Enabled = True
        Button1.Enabled = False
        CheckBox12.Checked = True
        Panel19.Enabled = True
        ' Button37 stays off until Button3_Click finishes saving.
        Button37.Enabled = False
        RadioButton4.Checked = True
        CheckBox21.Checked = False
    End Sub

    ''' <summary>
    ''' The exact inverse of abilitacampivisita. Both touch the same controls, so a control added to
    ''' one list must be added to the other.
    ''' </summary>
    Private Sub disabilitacampivisita()
        DataGridView1.Enabled = False
        DataGridView2.Enabled = False
        CheckBox1.Enabled = False

        TextBox23.Enabled = False
        TextBox24.Enabled = False
        TextBox25.Enabled = False
        TextBox26.Enabled = False
        TextBox27.Enabled = False
        TextBox28.Enabled = False
        TextBox29.Enabled = False
        TextBox30.Enabled = False
        TextBox31.Enabled = False
        TextBox36.Enabled = False
        TextBox37.Enabled = False
        TextBox38.Enabled = False
        TextBox39.Enabled = False
        TextBox40.Enabled = False
        TextBox41.Enabled = False
        TextBox10.Enabled = False

        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        PictureBox6.Enabled = False
        PictureBox7.Enabled = False
        Button10.Enabled = False
        CheckBox21.Enabled = False
    End Sub

    ''' <summary>
    ''' Unlocks the same set of visit controls that disabilitacampivisita locks.
    ''' </summary>
    Private Sub abilitacampivisita()
        DataGridView1.Enabled = True
        DataGridView2.Enabled = True
        CheckBox1.Enabled = True

        TextBox23.Enabled = True
        TextBox24.Enabled = True
        TextBox25.Enabled = True
        TextBox26.Enabled = True
        TextBox27.Enabled = True
        TextBox28.Enabled = True
        TextBox29.Enabled = True
        TextBox30.Enabled = True
        TextBox31.Enabled = True
        TextBox36.Enabled = True
        TextBox37.Enabled = True
        TextBox38.Enabled = True
        TextBox39.Enabled = True
        TextBox40.Enabled = True
        TextBox41.Enabled = True

        TextBox10.Enabled = True

        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        PictureBox6.Enabled = True
        PictureBox7.Enabled = True
        Button10.Enabled = True
        CheckBox21.Enabled = True
    End Sub

End Class
