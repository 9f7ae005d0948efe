' Loads and saves a patient's record and privacy consent on this form through the shared OLE DB
' connection objConnection. Lookups fill the refraction and examination combo boxes and the
' personal-data text boxes. The save paths write the record back, log an entry in Operazioni, and
' insert or update anamnesis rows. Consent is checked, recorded and printed as a one-page notice
' drawn from the DatiFatture header row. Each method opens objConnection only when it is closed
' and closes it only when it is open, so a method can call another without a double open.
Imports System.Data.OleDb

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills two parallel combo boxes for this patient's refractions, newest first: the visible one
    ''' shows "(ID) value of column 2" and the hidden one holds the bare ID at the same index, so a
    ''' selected index maps straight to its record ID.
    ''' </summary>
    Private Sub CaricaRefrazioni()
        Me.ComboBoxRefrazione.Items.Clear()
        Me.ComboBoxRefrazioneID.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim objCommand1 As OleDbCommand
        Dim objReader1 As OleDbDataReader
        Dim CountRef As Integer
        ' The count is read first so the loop below reads exactly that many rows and knows whether
        ' any exist at all.
        Dim userSearch1 As String = "SELECT count(*) FROM OC_Refrazione WHERE IDCliente=" & Me.ID
        objCommand1 = New OleDbCommand(userSearch1, objConnection)
        objReader1 = objCommand1.ExecuteReader()
        objReader1.Read()
        CountRef = CInt((objReader1.Item(0)))
        objReader1.Close()
        If (CountRef > 0) Then
            Me.ComboBoxRefrazione.Enabled = True
            userSearch1 = "SELECT * FROM OC_Refrazione WHERE IDCliente=" & Me.ID & " ORDER BY Data DESC, ID DESC"
            Dim objCommand2 As New OleDbCommand(userSearch1, objConnection)
            Dim objReader2 As OleDbDataReader = objCommand2.ExecuteReader()
            ' The loop assumes the second query returns at least CountRef rows. For three rows it
            ' reads indexes 0 to 2.
            For x As Integer = 0 To CountRef - 1
                objReader2.Read()
                Me.ComboBoxRefrazione.Items.Add("(" & objReader2.Item(0) & ") " & objReader2.Item(2))
                Me.ComboBoxRefrazioneID.Items.Add(objReader2.Item(0))
            Next
            objReader2.Close()
            ' Selecting index 0 picks the newest refraction, because the query orders by Data and
            ' then ID, both descending.
            Me.ComboBoxRefrazione.SelectedIndex = 0
        Else
            ' With no rows, the list is disabled and shows placeholder text, and the ID box holds
            ' "0" so later code reads a zero ID rather than an empty one.
            Me.ComboBoxRefrazione.Enabled = False
            Me.ComboBoxRefrazione.Text = "Nessuna Refrazione"
            Me.ComboBoxRefrazioneID.Text = "0"
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as CaricaRefrazioni, applied to the examination table. The visible text here
    ''' comes from column 3 instead of column 2.
    ''' </summary>
    Private Sub CaricaEsameObiettivo()
        Me.ComboBoxEsameObiettivo.Items.Clear()
        Me.ComboBoxEsameObiettivoID.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim objCommand1 As OleDbCommand
        Dim objReader1 As OleDbDataReader
        Dim CountRef As Integer
        Dim userSearch1 As String = "SELECT count(*) FROM OC_Esame_Obiettivo WHERE IDCliente=" & Me.ID
        objCommand1 = New OleDbCommand(userSearch1, objConnection)
        objReader1 = objCommand1.ExecuteReader()
        objReader1.Read()
        CountRef = CInt((objReader1.Item(0)))
        objReader1.Close()
        If (CountRef > 0) Then
            Me.ComboBoxEsameObiettivo.Enabled = True
            userSearch1 = "SELECT * FROM OC_Esame_Obiettivo WHERE IDCliente=" & Me.ID & " ORDER BY Data DESC, ID DESC"
            Dim objCommand2 As New OleDbCommand(userSearch1, objConnection)
            Dim objReader2 As OleDbDataReader = objCommand2.ExecuteReader()
            For x As Integer = 0 To CountRef - 1
                objReader2.Read()
                Me.ComboBoxEsameObiettivo.Items.Add("(" & objReader2.Item(0) & ") " & objReader2.Item(3))
                Me.ComboBoxEsameObiettivoID.Items.Add(objReader2.Item(0))
            Next
            objReader2.Close()
            Me.ComboBoxEsameObiettivo.SelectedIndex = 0
        Else
            Me.ComboBoxEsameObiettivo.Enabled = False
            Me.ComboBoxEsameObiettivo.Text = "Nessun Esame"
            Me.ComboBoxEsameObiettivoID.Text = "0"
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Copies the Anagrafica row whose ID is this patient's ID into the form, reading columns by
    ''' position, so any change in the table's column order moves values into the wrong boxes.
    ''' </summary>
    Private Sub CaricaAnagraficaPaziente()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim userSearch As String = "SELECT * FROM Anagrafica WHERE ID=" & ID & ""
        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand(userSearch, objConnection)
        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Me.TextBox1.Text = objReader.Item(2).ToString
        Me.TextBox2.Text = objReader.Item(3).ToString
        Me.TextBox3.Text = objReader.Item(12).ToString
        ' Column 5 is converted directly to Date for the picker, so this column must hold a date
        ' value.
        Dim d As Date = objReader.Item(5)
        Me.DateTimePicker1.Value = d
        Me.TextBox5.Text = objReader.Item(21).ToString
        Me.TextBox6.Text = objReader.Item(24).ToString
        Me.TextBox7.Text = objReader.Item(4).ToString
        ' The four note columns (26 to 29) are joined into one box. The save method splits it back
        ' into 250-character pieces in the same order.
        Me.TextBox9.Text = objReader.Item(26).ToString & objReader.Item(27).ToString & objReader.Item(28).ToString & objReader.Item(29).ToString
        Me.TextBox51.Text = objReader.Item(13).ToString
        Me.TextBox54.Text = objReader.Item(14).ToString
        objReader.Close()

        'RICERCA IL CODICE DELLA TESSERA FEDELTA
        userSearch = "SELECT count(*) FROM TessereFidelity WHERE IDCliente='" & ID & "'"
        Dim objCommand2 As OleDbCommand
        objCommand2 = New OleDbCommand(userSearch, objConnection)
        Dim objReader2 As OleDbDataReader
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        Dim codice = objReader2(0)
        objReader2.Close()

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If


    End Sub

    ''' <summary>
    ''' Plays the "Modifica" sound and then writes the edited personal data back.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Principale.Audio("Modifica")
        salvamodificheanagarafica()
    End Sub

    ''' <summary>
    ''' Counts TessereFidelity rows whose Codice equals the Text of the passed control. It returns 0
    ''' when the code is already in use and 1 when it is free, which is the reverse of a true/false
    ''' "exists" result.
    ''' </summary>
    Function controlloESISTENZA(ByVal numero) As Object
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim userSearch As String
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        userSearch = "SELECT count(*) FROM TessereFidelity WHERE Codice=?"
        objCommand = New OleDbCommand(userSearch, objConnection)
        ' numero is late-bound: any object with a Text property works here.
        objCommand.Parameters.AddWithValue("?", CStr(numero.Text))
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim esistenza As Object = objReader(0)
        objReader.Close()
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        If esistenza > 0 Then
            Return 0
        Else
            Return 1
        End If

    End Function

    ''' <summary>
    ''' Saves the personal-data boxes to this patient's Anagrafica row and then appends a log row to
    ''' Operazioni. The user sees the confirmation message only after both writes succeed.
    ''' </summary>
    Private Sub salvamodificheanagarafica()
        'NOTE PAZIENTE
        Dim vettorenote(3) As String
        vettorenote(0) = ""
        vettorenote(1) = ""
        vettorenote(2) = ""
        vettorenote(3) = ""
        Dim ii As Integer = 0
        Dim objCommand As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim objCommand1 As OleDbCommand
        Dim objAdapter1 As OleDbDataAdapter
        Dim userSearch As String
        Dim s As Integer = 0

        ' Splits the notes box into up to four 250-character slices. For 600 characters: slice 0
        ' is 0 to 249, slice 1 is 250 to 499, and at i=2 the remaining 100 is not over 250, so
        ' slice 2 is the last 100 characters and the loop exits. Text of exactly 250 characters
        ' stays in slice 0. Empty text gives an empty slice 0. Characters beyond 1000 are not
        ' stored.
        For i As Integer = 0 To 3
            If (TextBox9.Text.Length - (250 * i)) > 250 Then
                vettorenote(i) = TextBox9.Text.Substring((250 * i), 250)
            Else
                vettorenote(i) = TextBox9.Text.Substring((250 * i), TextBox9.Text.Length - (250 * i))
                Exit For
            End If
        Next

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        ' The birth date is sent as a date, so no culture reads its day and month the wrong way.
        Dim Datanascita As Date = DateTimePicker1.Value.Date
        ' OLE DB binds "?" placeholders by position, not by name, so the AddWithValue calls below
        ' must stay in exactly the order of the SET list.
        userSearch = "UPDATE Anagrafica " & _
                    "SET Cognome=?," & _
                        "Nome=?," & _
                        "DomCitta=?," & _
                         "DataNascita=?," & _
                         "Tel2=?," & _
                         "Cell1=?," & _
                         "CodiceFiscale=?," & _
                        "Nota1=?," & _
                        "Nota2=?," & _
                        "Nota3=?," & _
                        "Nota4=?," & _
                         "DomVia=?," & _
                         "DomN=?" & _
                      " WHERE ID=" & Me.ID & ""
        objCommand = New OleDbCommand(userSearch, objConnection)
        objCommand.Parameters.AddWithValue("?", TextBox1.Text)
        objCommand.Parameters.AddWithValue("?", TextBox2.Text)
        objCommand.Parameters.AddWithValue("?", TextBox3.Text)
        objCommand.Parameters.AddWithValue("?", Datanascita)
        objCommand.Parameters.AddWithValue("?", TextBox5.Text)
        objCommand.Parameters.AddWithValue("?", TextBox6.Text)
        objCommand.Parameters.AddWithValue("?", TextBox7.Text)
        objCommand.Parameters.AddWithValue("?", vettorenote(0))
        objCommand.Parameters.AddWithValue("?", vettorenote(1))
        objCommand.Parameters.AddWithValue("?", vettorenote(2))
        objCommand.Parameters.AddWithValue("?", vettorenote(3))
        objCommand.Parameters.AddWithValue("?", TextBox51.Text)
        objCommand.Parameters.AddWithValue("?", TextBox54.Text)
        ' ExecuteScalar on an UPDATE returns no row, so the adapter variable receives Nothing. The
        ' call is used only to run the statement.
        objAdapter = objCommand.ExecuteScalar()
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        'SALVO OPERAZIONE
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        ' The user name for the log entry is read from the main form.
        Dim utente As String = Principale.TextBox6.Text

        userSearch = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        objCommand1 = New OleDbCommand(userSearch, objConnection)
        ' Data is stored as the culture-formatted text of today's date. Ora is hour and minute
        ' without zero padding, so 9:05 is logged as "9:5".
        objCommand1.Parameters.AddWithValue("?", CStr(Now.Date))
        objCommand1.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
        objCommand1.Parameters.AddWithValue("?", "Modificati, da scheda, i dati del Paziente: " & TextBox1.Text & " " & TextBox2.Text)
        objCommand1.Parameters.AddWithValue("?", utente)
        objAdapter1 = objCommand1.ExecuteScalar()
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        MsgBox("I dati del Paziente sono stati modificati.")
    End Sub

    ''' <summary>
    ''' If the consent box is already checked, a notice is printed only on confirmation and nothing
    ''' is saved. Otherwise the notice is always printed, and the consent row is saved only if the
    ''' user answers Yes.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Principale.Audio("Click")
        If CheckBox11.Checked Then
            If MsgBox("Il Cliente ha già avuto il consenso informativo." & vbCr & "Stampare un nuovo consenso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'FUNZIONE DI STAMPA DEL CONSENSO INFORMATIVO
                stampapraivacy()
            End If
        Else
            'FUNZIONE DI STAMPA DEL CONSENSO INFORMATIVO
            stampapraivacy()
            'FUNZIONE PER LA SCELTA PER IL SALVATAGGIO O MENO DEL CONSENSO INFORMATIVO
            If MsgBox("Consenso privacy prestato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                salvaprivacy()
            Else
                MsgBox("Non è stato salvato nessun dato relativo alla privacy.", MsgBoxStyle.Information)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Warns when DatiFatture has no header row, then opens a print preview whose rendering runs
    ''' PrintDocument1_PrintPage.
    ''' </summary>
    Private Sub stampapraivacy()
        ' On Error Resume Next lets any failing step continue to the next statement, so the
        ' preview is still reached after a database error.
        On Error Resume Next
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim objCommand1 As New OleDbCommand
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim Num As Integer
        objCommand1.Connection = objConnection
        Dim userSearch As String = "SELECT count(*) FROM DatiFatture"
        objCommand = New OleDbCommand(userSearch, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Num = CInt(objReader.Item(0))
        objReader.Close()
        If Num = 0 Then
            MsgBox("Non sono ancora stati inseriti" & vbCr & "i propri dati di intestazione!" & vbCr & vbCr & "La stampa non riporterà l'intestazione.", MsgBoxStyle.Exclamation)
        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        ' A new preview dialog is created on each call. The printer name is set only when the main
        ' form supplies one; otherwise the document keeps its current printer.
        Me.PrintPreviewDialog1 = New PrintPreviewDialog
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        Me.PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Colours the consent box green and checks it when at least one Privacy row exists for this
    ''' patient. Otherwise it unchecks the box and colours it red.
    ''' </summary>
    Private Sub cotrolloprivacy()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim userSearch As String = "SELECT Count(*) FROM Privacy WHERE Cliente=" & ID & ""
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim num As Integer
        objCommand = New OleDbCommand(userSearch, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        num = CInt((objReader.Item(0)))
        objReader.Close()
        If num > 0 Then
            CheckBox11.Checked = True
            CheckBox11.BackColor = Color.Green
        Else
            CheckBox11.Checked = False
            CheckBox11.BackColor = Color.Red
        End If
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
    End Sub

    ''' <summary>
    ''' Inserts a Privacy row dated today and checks the consent box. The colour is not changed
    ''' here.
    ''' </summary>
    Private Sub salvaprivacy()
        Dim objCommand As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim userSearch As String
        Dim data As Date = Today.Date
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        ' The date is written as unpadded day/month/year text inside quotes. For example, day 5 of
        ' month 3 becomes '5/3/' followed by the year, so how the database reads it depends on its
        ' date parsing.
        userSearch = "INSERT INTO Privacy (Cliente,Data) Values (" & ID & ",'" & data.Day & "/" & data.Month & "/" & data.Year & "')"
        objCommand = New OleDbCommand(userSearch, objConnection)
        objAdapter = objCommand.ExecuteScalar()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        CheckBox11.Checked = True
    End Sub

    ''' <summary>
    ''' Draws the consent notice. First comes a full-page background image. Next is the header from
    ''' the first DatiFatture row, then the patient's name twice, then the notice title with a date
    ''' at y=550. The date is today's date when no consent exists, otherwise the stored consent
    ''' date.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim testo As New Font("Arial", 10)
        Dim testo1 As String

        Dim objCommand1 As New OleDbCommand

        testo1 = "Informativa e consenso al trattamento dei dati personali"
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        objCommand1.Connection = objConnection

        ' The background is stretched to 800 by 1000 page units from the origin, so it lies under
        ' everything drawn after it.
        e.Graphics.DrawImage(ArcImg.PictureBox4.Image, 0, 0, 800, 1000)


        Dim userSearch2 As String

        Dim linea As String = ""
        Dim font As New Font("Arial", 9, FontStyle.Bold)
        Dim fontale As New Font("Arial", 9, FontStyle.Bold)

        userSearch2 = "Select * FROM DatiFatture"
        Dim objCommand As New OleDbCommand(userSearch2, objConnection)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader
        If objReader.Read() Then

            ' Column 10 holds a logo file path. When the file exists, the logo takes the space
            ' from x=60 to 260 and the header text moves right to x=270. Otherwise the same text
            ' starts at x=60.
            Dim logo As String = objReader(10)
            If IO.File.Exists(logo) Then
                e.Graphics.DrawImage(Image.FromFile(logo), 60, 20, 200, 100)

                linea = objReader(1).ToString
                e.Graphics.DrawString(linea, font, Brushes.Black, 270, 20)

                linea = objReader(2).ToString & "   N° " & objReader(3).ToString
                e.Graphics.DrawString(linea, font, Brushes.Black, 270, 40)

                linea = "CAP " & objReader(4).ToString & " - " & objReader(5).ToString & " - " & objReader(6).ToString
                e.Graphics.DrawString(linea, font, Brushes.Black, 270, 60)
                linea = "Piva " & objReader(7).ToString & " - CF " & objReader(8).ToString
                e.Graphics.DrawString(linea, font, Brushes.Black, 270, 80)
                ' The health-registration line at y=100 is drawn only when column 9 is not empty.
                ' The other header lines sit 20 units apart from y=20.
                If (objReader(9).ToString <> "") Then
                    linea = "Reg. Sanità N° " & objReader(9).ToString
                    e.Graphics.DrawString(linea, font, Brushes.Black, 270, 100)
                End If
            Else

                linea = objReader(1).ToString
                e.Graphics.DrawString(linea, fontale, Brushes.Black, 60, 20)

                linea = objReader(2).ToString & "   N° " & objReader(3).ToString
                e.Graphics.DrawString(linea, fontale, Brushes.Black, 60, 40)

                linea = "CAP " & objReader(4).ToString & " - " & objReader(5).ToString & " - " & objReader(6).ToString
                e.Graphics.DrawString(linea, fontale, Brushes.Black, 60, 60)
                linea = "Piva " & objReader(7).ToString & " - CF " & objReader(8).ToString
                e.Graphics.DrawString(linea, fontale, Brushes.Black, 60, 80)
                If (objReader(9).ToString <> "") Then
                    linea = "Reg. Sanità N° " & objReader(9).ToString
                    e.Graphics.DrawString(linea, fontale, Brushes.Black, 60, 100)
                End If
            End If
        End If
        objReader.Close()

        ' Names are printed surname-box second, first-box last: TextBox2 then TextBox1, the
        ' reverse of the order used in the log messages.
        e.Graphics.DrawString("Sig. " & Me.TextBox2.Text & " " & Me.TextBox1.Text, testo, Brushes.Black, 540, 120)
        e.Graphics.DrawString("Egr. Sig. " & Me.TextBox2.Text & " " & Me.TextBox1.Text, testo, Brushes.Black, 60, 210)


        ' CONDIZIONI CONSENSO PRIVACY
        userSearch2 = "SELECT Count(*) FROM Privacy WHERE Cliente=" & ID & ""
        Dim objCommand2 As OleDbCommand = New OleDbCommand(userSearch2, objConnection)
        Dim objReader2 As OleDbDataReader = objCommand2.ExecuteReader()
        objReader2.Read()
        Dim num As Integer = CInt((objReader2.Item(0)))
        objReader2.Close()


        If num = 0 Then

            ' With no recorded consent, the line carries today's date as unpadded day/month/year.
            e.Graphics.DrawString(testo1 & " " & Today.Date.Today.Day & "/" & Today.Date.Today.Month & "/" & Today.Date.Today.Year, testo, Brushes.Black, 60, 550)

        Else
            userSearch2 = "SELECT Data FROM Privacy WHERE Cliente=" & ID & ""
            Dim objCommand3 As OleDbCommand = New OleDbCommand(userSearch2, objConnection)
            Dim objReader3 As OleDbDataReader = objCommand3.ExecuteReader()
            objReader3.Read()
            ' Only the first Privacy row read is used. Its date text is cut to its first 10
            ' characters, which keeps the date and drops the time when the value renders as a
            ' two-digit day, two-digit month and four-digit year.
            e.Graphics.DrawString(testo1 & " " & objReader3.Item(0).ToString.Substring(0, 10), testo, Brushes.Black, 60, 550)
            objReader3.Close()
        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, chooses between updating and inserting this patient's anamnesis by
    ''' counting OC_Anamnesi rows, then logs the action with the patient's name.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If MsgBox("Salvare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            Dim objCommand As OleDbCommand
            Dim CountFile As Integer
            Dim objReader As OleDbDataReader
            Dim userSearch1 As Object = "SELECT Count(*) FROM OC_Anamnesi WHERE IDCliente=" & Me.ID & ""
            objCommand = New OleDbCommand(userSearch1, objConnection)
            objReader = objCommand.ExecuteReader()
            objReader.Read()
            CountFile = CInt((objReader.Item(0)))
            objReader.Close()

            ' Any existing row, even more than one, leads to the update path. Only a count of zero
            ' inserts a new row.
            If (CountFile > 0) Then
                'Modifica
                ModificaAnamnesi()
                SaveOperazioni(Me.TextBox1.Text & " " & Me.TextBox2.Text & " - Anamnesi Modificata.")
                MsgBox("Anamnesi Modificata", MsgBoxStyle.Information)
            Else
                'Salva Nuova
                SalvaAnamnesi()
                SaveOperazioni(Me.TextBox1.Text & " " & Me.TextBox2.Text & " - Anamnesi Salvata.")
                MsgBox("Anamnesi Salvata", MsgBoxStyle.Information)
            End If
            ' SalvaAnamnesi closes the connection itself, so this close is guarded by the state
            ' check.
            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Inserts one OC_Anamnesi row. The patient ID is part of the SQL text, and the five anamnesis
    ''' boxes are bound positionally in the same order as the column list.
    ''' </summary>
    Private Sub SalvaAnamnesi()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim userSearch As Object
        userSearch = "INSERT INTO OC_Anamnesi (IDCliente,"
        userSearch = userSearch & " Familiare,Remota,Prossima,"
        userSearch = userSearch & "Allergie,Farmaci)"
        userSearch = userSearch & " VALUES (" & ID & ","
        userSearch = userSearch & "?,?,?,"
        userSearch = userSearch & "?,?)"
        Dim objCommand As New OleDbCommand(userSearch, objConnection)
        objCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Familiare.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Remota.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Prossima.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Allergie.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Farmaci.Text)
        ' ExecuteScalar on an INSERT returns Nothing. The statement is run only for its effect.
        Dim objAdapter As OleDbDataAdapter = objCommand.ExecuteScalar()
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub

End Class
