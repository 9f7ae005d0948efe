' Edits one stored record of nine text fields and a logo path that lives in MySQL. On load,
' riempicampi reads the first row of DatiFatture into the text boxes and the picture box. Saving
' through salva writes the same values, built by AggiungiParametri, into DatiFatture,
' DatiPreventivi, DatiOrdinazione and DatiDDT, logs the action in Operazioni, and then the form
' reloads. The LOGO field carries the logo path between the file picker, the reload and the save.
' All database work shares one MySqlConnection field: each routine opens it only when closed and
' closes it on its normal exit path.
Imports MySql.Data.MySqlClient
Public Class zDatiFatt
    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Both connection strings are read from Principale's text boxes once, when this form instance
    ''' is built. Changing those boxes later does not affect an open instance.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager

    ''' <summary>
    ''' Path of the logo file that is stored with the record. It stays Nothing until a logo is
    ''' loaded from the database or picked, which is why AggiungiParametri maps Nothing to an empty
    ''' string.
    ''' </summary>
    Dim LOGO As String

    Private Sub zDatiFatt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The button starts disabled. The text assignments in riempicampi fire the TextChanged
        ' handlers, which enable it again once every required box is non-empty.
        Button1.Enabled = False
        riempicampi()

    End Sub


    Private Sub riempicampi()

        On Error GoTo Erroraccio

        Dim count As Integer

        Dim mydatareader As MySqlDataReader
        Dim command1 As MySqlCommand
        Dim sqlquery As String

        Dim objCommand As MySqlCommand = New MySqlCommand



        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection
        sqlquery = "SELECT count(*) FROM DatiFatture"
        command1 = New MySqlCommand(sqlquery, objConnection)

        mydatareader = command1.ExecuteReader

        ' count(*) always returns exactly one row, so this Read succeeds even on an empty table.
        mydatareader.Read()
        count = mydatareader(0)
        mydatareader.Close()
        ' With an empty table the boxes stay blank and the save button stays disabled. The first
        ' save then takes the INSERT branch in salva.
        If count = 0 Then
            objConnection.Close()
            Exit Sub
        End If


        sqlquery = "SELECT * FROM DatiFatture"
        Dim command As New MySqlCommand(sqlquery, objConnection)
        Dim reader As MySqlDataReader = command.ExecuteReader
        ' Only the first row is read. salva inserts only when the table is empty and otherwise
        ' updates, so this code never adds a second row.
        reader.Read()
        ' Column 0 (ID) is skipped. Columns 8 and 9 go to TextBox9 and TextBox8 in that swapped
        ' order, matching @CF and @Reg in AggiungiParametri, so any change must keep the two
        ' places in step.
        TextBox1.Text = reader(1).ToString
        TextBox2.Text = reader(2).ToString
        TextBox3.Text = reader(3).ToString
        TextBox4.Text = reader(4).ToString
        TextBox5.Text = reader(5).ToString
        TextBox6.Text = reader(6).ToString
        TextBox7.Text = reader(7).ToString
        TextBox9.Text = reader(8).ToString
        TextBox8.Text = reader(9).ToString


        ' If the stored path is empty or the file no longer exists, the picture and LOGO are left
        ' untouched, so LOGO keeps whatever it held before.
        If reader(10).ToString <> "" Then
            If System.IO.File.Exists(reader(10)) Then
                ' Image.FromFile keeps the file locked until the image is disposed, so a copy is
                ' shown and the loaded image is disposed at once.
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                Dim imgFile As Image = Image.FromFile(reader(10))
                PictureBox1.Image = New Bitmap(imgFile)
                imgFile.Dispose()
                LOGO = reader(10)
            End If
        End If
        reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        GoTo Fineokgo
' Any runtime error in riempicampi lands here. The handler closes the connection, shows the error
' number, and appends a line to Error.log in the startup folder, with an unpadded day/month/year
' and hour:minute.
Erroraccio:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(FILE_NAME, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub
Fineokgo:

    End Sub

    ''' <summary>
    ''' Reloading after the save refills the boxes and logo from what the database now holds. This
    ''' also exercises the TextChanged checks again.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        salva()
        riempicampi()
    End Sub

    ''' <summary>
    ''' One parameter set is shared by every INSERT and UPDATE in salva, so all four tables receive
    ''' identical values. A Nothing LOGO is stored as an empty string.
    ''' </summary>
    Private Sub AggiungiParametri(ByVal command As MySqlCommand)
        command.Parameters.AddWithValue("@Nome", TextBox1.Text)
        command.Parameters.AddWithValue("@Via", TextBox2.Text)
        command.Parameters.AddWithValue("@N", TextBox3.Text)
        command.Parameters.AddWithValue("@CAP", TextBox4.Text)
        command.Parameters.AddWithValue("@Citta", TextBox5.Text)
        command.Parameters.AddWithValue("@Stato", TextBox6.Text)
        command.Parameters.AddWithValue("@Piva", TextBox7.Text)
        command.Parameters.AddWithValue("@CF", TextBox9.Text)
        command.Parameters.AddWithValue("@Reg", TextBox8.Text)
        command.Parameters.AddWithValue("@Logo", If(LOGO, ""))
    End Sub

    Private Sub salva()
        On Error GoTo Erroraccio

        Dim count As Integer
        Dim sqlquery As String
        Dim objCommand As MySqlCommand = New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        ' Whether to insert or update is decided only by the row count of DatiFatture. The other
        ' three tables are expected to follow it.
        sqlquery = "SELECT count(*) FROM DatiFatture"
        Dim command1 As New MySqlCommand(sqlquery, objConnection)

        Dim mydatareader As MySqlDataReader

        mydatareader = command1.ExecuteReader
        mydatareader.Read()
        count = mydatareader(0)
        mydatareader.Close()

        If count = 0 Then

            ' ID is always written as 0. The same pattern is repeated for the three other tables
            ' below.
            sqlquery = "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim command As New MySqlCommand(sqlquery, objConnection)
            AggiungiParametri(command)
            Dim INSE As MySqlDataAdapter = command.ExecuteScalar


            sqlquery = "INSERT INTO DatiPreventivi (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim command20 As New MySqlCommand(sqlquery, objConnection)
            AggiungiParametri(command20)
            Dim INSE20 As MySqlDataAdapter = command20.ExecuteScalar


            sqlquery = "INSERT INTO DatiOrdinazione (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim command2 As New MySqlCommand(sqlquery, objConnection)
            AggiungiParametri(command2)
            Dim INSE2 As MySqlDataAdapter = command2.ExecuteScalar

            sqlquery = "INSERT INTO DatiDDT (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim command3 As New MySqlCommand(sqlquery, objConnection)
            AggiungiParametri(command3)
            Dim INSE3 As MySqlDataAdapter = command3.ExecuteScalar

            Dim Testo As String = Principale.TextBox6.Text

            ' Data and Ora come from Now. The Ora time parts are not zero-padded, so 9 h 5 min 7 s
            ' is written as "9:5:7". The user is taken from Principale.TextBox6 as a parameter.
            sqlquery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','Inseriti i Dati del Rivenditore',@Utente);"
            Dim command14 As New MySqlCommand(sqlquery, objConnection)
            command14.Parameters.AddWithValue("@Utente", Testo)
            Dim INSE14 As MySqlDataAdapter = command14.ExecuteScalar


        Else
            ' These UPDATE statements have no WHERE clause, so each one rewrites every row in its
            ' table and sets ID back to 0.
            sqlquery = "UPDATE DatiFatture SET ID=0,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo"
            Dim command As New MySqlCommand(sqlquery, objConnection)
            AggiungiParametri(command)
            Dim UPDATE As MySqlDataAdapter = command.ExecuteScalar

            sqlquery = "UPDATE DatiPreventivi SET ID=0,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo"
            Dim command20 As New MySqlCommand(sqlquery, objConnection)
            AggiungiParametri(command20)
            Dim UPDATE20 As MySqlDataAdapter = command20.ExecuteScalar

            sqlquery = "UPDATE DatiOrdinazione SET ID=0,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo"
            Dim command2 As New MySqlCommand(sqlquery, objConnection)
            AggiungiParametri(command2)
            Dim UPDATE2 As MySqlDataAdapter = command2.ExecuteScalar

            sqlquery = "UPDATE DatiDDT SET ID=0,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo"
            Dim command3 As New MySqlCommand(sqlquery, objConnection)
            AggiungiParametri(command3)
            Dim UPDATE3 As MySqlDataAdapter = command3.ExecuteScalar

            Dim Testo As String = Principale.TextBox6.Text

            sqlquery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','Modificati i Dati del Rivenditore',@Utente);"
            Dim command14 As New MySqlCommand(sqlquery, objConnection)
            command14.Parameters.AddWithValue("@Utente", Testo)
            Dim INSE14 As MySqlDataAdapter = command14.ExecuteScalar


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' This confirmation is reached only when every statement above ran without error.
        ' Otherwise control jumps to Erroraccio.
        MsgBox("Dati salvati.")
        GoTo Fineokgo

' Same message and Error.log line as in riempicampi, but this handler does not touch the
' connection state.
Erroraccio:
        MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(FILE_NAME, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Exit Sub
Fineokgo:

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' The required boxes are TextBox1–7 and TextBox9. TextBox8 and TextBox10 may be empty, yet
        ' TextBox8's handler reruns this same check. All eight handlers must be edited together if
        ' the rule changes.
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If


    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If


    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If


    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a .bmp and copies it into a LOGO folder under the startup path with a
    ''' date-stamped name. The copy, not the original, becomes LOGO and is shown in the picture box.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo Errore
        Dim file_path As String
        Dim fileDialog As New OpenFileDialog()
        Dim NomeFileSenzaPercorso As String
        fileDialog.InitialDirectory = Application.StartupPath & "\"
        fileDialog.ShowReadOnly = True
        fileDialog.Title = "Seleziona Logo"
        fileDialog.Filter = "Bitmap(*.bmp)|*.bmp"

        If fileDialog.ShowDialog() = DialogResult.OK Then
            file_path = fileDialog.FileName()
            NomeFileSenzaPercorso = fileDialog.FileName
            TextBox10.Text = file_path
            ' TextBox10 keeps only the file name, the text after the last backslash. For example,
            ' "dir\img.bmp" becomes "img.bmp".
            Dim ultima_pos As Integer = TextBox10.Text.LastIndexOf("\")
            TextBox10.Text = TextBox10.Text.Remove(0, ultima_pos + 1)

            Dim stringadate As String

            ' From here on, errors no longer jump to Errore. A failed copy or load is passed over
            ' and the next statement runs.
            On Error Resume Next
            ' Builds a year-month-day stamp, padding month and day to two digits. For example,
            ' month 3 becomes "03".
            stringadate = System.DateTime.Now.Year.ToString

            If System.DateTime.Now.Month < 10 Then
                stringadate = stringadate & "0" & System.DateTime.Now.Month.ToString
            Else
                stringadate = stringadate & System.DateTime.Now.Month.ToString
            End If
            If System.DateTime.Now.Day < 10 Then
                stringadate = stringadate & "0" & System.DateTime.Now.Day.ToString
            Else
                stringadate = stringadate & System.DateTime.Now.Day.ToString
            End If

            ' NomeFileSenzaPercorso holds the full path returned by the dialog. That is what
            ' File.Exists and File.Copy need here.
            If IO.File.Exists(NomeFileSenzaPercorso) Then
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\LOGO")
                If Not IO.File.Exists(Application.StartupPath & "\LOGO\Logo" & stringadate & ".bmp") Then
                    LOGO = IO.Path.Combine(Application.StartupPath, "LOGO", "Logo" & stringadate & ".bmp")
                    System.IO.File.Copy(NomeFileSenzaPercorso, LOGO)
                Else
                    ' A second pick on the same day falls here. Hour, minute, second and
                    ' millisecond are appended unpadded inside parentheses; for example, 9 h 5 min
                    ' 7 s 42 ms gives "(95742)".
                    LOGO = IO.Path.Combine(Application.StartupPath, "LOGO", "Logo" & stringadate & "(" & System.DateTime.Now.Hour.ToString & System.DateTime.Now.Minute.ToString & System.DateTime.Now.Second.ToString & System.DateTime.Now.Millisecond.ToString & ")" & ".bmp")
                    System.IO.File.Copy(NomeFileSenzaPercorso, LOGO)
                End If
            End If

            ' Shows the copied file. The new path only reaches the database when the save button
            ' is pressed.
            PictureBox1.Load(LOGO)
        End If
        GoTo finemaledetto
Errore:
        MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(FILE_NAME, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub
finemaledetto:

    End Sub

    ''' <summary>
    ''' Clears the logo. The next save stores an empty Logo value, so the following reload skips the
    ''' picture.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox10.Text = ""
        LOGO = ""
        If PictureBox1.Image IsNot Nothing Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
    End Sub
End Class
