' Drives a cascade of selectors for DDT records, where the year in ComboBox1 fills the months in
' ComboBox9, the chosen month fills the numbers in ComboBox7, and the chosen number loads that
' record's header, customer and Table02 fields into the form. Every data method opens the shared
' objConnection if it is closed, reads one MySqlDataReader at a time, and closes the connection on
' its normal path. A runtime error jumps to an ErrorHandler label that shows a message, appends a
' line to Error.log next to the executable and closes the connection. Loading a record also sets
' the form fields NumeroRighe, NumPagine and GIORNO, which other methods of the class read.
Imports MySql.Data.MySqlClient
Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have DDT rows for the year in ComboBox1. It
    ''' first counts them and then reads exactly that many rows. When there are none, the box shows
    ''' "Nessun DDT" and is disabled, which later makes riempinumeri leave ComboBox7 on its
    ''' placeholder.
    ''' </summary>
    Private Sub riempimesi()
        ' On success, execution falls through into ErrorHandler with Err.Number at 0, so the error
        ' branch there is skipped.
        On Error GoTo ErrorHandler
        Dim numRighe As Integer
        Dim objCOMMAND As New MySqlCommand
        Dim objSqlDataReader As MySqlDataReader
        Dim ObjCmd As MySqlCommand
        ' Only a closed connection is opened, so one that is already open is reused as is.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCOMMAND.Connection = objConnection
        Dim Stringa As String
        ' MySQL requires an alias on a derived table, hence "as T1".
        Stringa = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@Anno) as T1"
        ObjCmd = New MySqlCommand(Stringa, objConnection)
        ObjCmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objSqlDataReader = ObjCmd.ExecuteReader()
        objSqlDataReader.Read()
        ' count(*) always returns one row, so a single Read is enough.
        numRighe = CInt(objSqlDataReader.Item(0))
        objSqlDataReader.Close()
        ' Clearing happens before either branch, so months from a previously chosen year never
        ' stay in the list.
        ComboBox9.Items.Clear()
        If numRighe <> 0 Then

            Stringa = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@Anno) as T1"
            Dim ObjCmd1 As New MySqlCommand(Stringa, objConnection)
            ObjCmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim objSqlDataReader1 As MySqlDataReader
            objSqlDataReader1 = ObjCmd1.ExecuteReader()

            ' The loop is bounded by the earlier count instead of Read's result, so both queries
            ' must see the same set of months; an extra Read past the end would make Item raise
            ' and jump to the handler.
            For i As Integer = 0 To (numRighe - 1) Step 1
                objSqlDataReader1.Read()
                ComboBox9.Items.Add(objSqlDataReader1.Item(0))
            Next
            objSqlDataReader1.Close()
            ' ComboBox9_SelectedIndexChanged compares against this exact placeholder text to tell
            ' "no month chosen" apart from a real month.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True

        Else

            ComboBox9.Text = "Nessun DDT"
            ComboBox9.Enabled = False

        End If

        ' Closes on the success path; the handler below closes on the error path.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ErrorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file = Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are written without zero padding, so seven minutes past
            ' appears as ":7".
            System.IO.File.AppendAllText(file, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox7 with the DDT numbers for the chosen year and month using the same
    ''' count-then-read pattern as riempimesi.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo ErrorHandler
        Dim numRighe As Integer
        Dim objCOMMAND As New MySqlCommand
        Dim objSqlDataReader As MySqlDataReader
        Dim ObjCmd As MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCOMMAND.Connection = objConnection
        Dim Stringa As String
        Stringa = "SELECT count(*) FROM DDT WHERE Anno=@Anno AND Mese=@Mese"
        ObjCmd = New MySqlCommand(Stringa, objConnection)
        ObjCmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        ObjCmd.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        objSqlDataReader = ObjCmd.ExecuteReader()
        objSqlDataReader.Read()
        numRighe = CInt(objSqlDataReader.Item(0))
        objSqlDataReader.Close()
        ComboBox7.Items.Clear()
        If numRighe <> 0 Then

            ' Rows come back in whatever order MySQL returns, since there is no ORDER BY.
            Stringa = "SELECT Numero FROM DDT WHERE Anno=@Anno AND Mese=@Mese"
            Dim ObjCmd1 As New MySqlCommand(Stringa, objConnection)
            ObjCmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            ObjCmd1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim objSqlDataReader1 As MySqlDataReader
            objSqlDataReader1 = ObjCmd1.ExecuteReader()

            ' As in riempimesi, the count must match the rows this query returns.
            For i As Integer = 0 To (numRighe - 1) Step 1
                objSqlDataReader1.Read()
                ComboBox7.Items.Add(objSqlDataReader1.Item(0))
            Next
            objSqlDataReader1.Close()
            ' Items.Clear reset the index to -1, so setting it to 0 raises
            ' ComboBox7_SelectedIndexChanged and loads the first listed record straight away. The
            ' placeholder branch is reached only when riempimesi disabled ComboBox9.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ' Reached when the chosen month has no rows. ComboBox7 stays disabled so no number can
            ' be picked.
            ComboBox7.Text = "Nessun DDT"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ErrorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(file, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Marking every keystroke handled blocks typing, so the text changes only through list
    ''' selection or code.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' When ComboBox7 was already enabled and a real month is picked, cancellafattura runs twice
    ''' before the numbers are reloaded.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged

        If ComboBox7.Enabled = True Then cancellafattura()

        ' Picking nothing past the placeholder leaves ComboBox7 and its list untouched.
        If ComboBox9.Text <> "Selezionare" Then

            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Loads the record first so that ComboBox8 already has its selection when it is enabled and
    ''' controlloradiobutton runs.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Loads the record, then derives the line count and the number of 20-row pages from
    ''' DataGridView1 as filled during riempifattura.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Works out the number of 20-row pages. The -0.01 stops an exact multiple from spilling
        ' onto an extra page: 20 rows give Int(1.99) = 1, 21 give Int(2.04) = 2, 40 give Int(2.99)
        ' = 2, and 0 rows give 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        ' riempifattura's handler swallows errors and returns normally, so this line runs even
        ' after a failed load.
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads one record by Numero and Anno. It runs several single-row queries on DDT for the
    ''' header, the day and the ID, and the ID then keys the customer in ClienteDDT and the extra
    ''' fields in Table02.
    ''' </summary>
    Private Sub riempifattura()

        On Error GoTo ErrorHandler

        cancellafattura()
        Dim objCOMMAND As New MySqlCommand
        Dim LunghezzaLista As Integer
        Dim objSqlDataReader3 As MySqlDataReader
        Dim Objcmd3 As MySqlCommand
        Dim Stringa As String
        Dim da As MySqlDataAdapter

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCOMMAND.Connection = objConnection
        ComboBox1.Enabled = True
        ' The month is not part of the filter, so the first row matching Numero and Anno is used.
        ' If no row matches, Read returns False, Item raises, and the handler ends the load.
        Stringa = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        Objcmd3 = New MySqlCommand(Stringa, objConnection)
        Objcmd3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Objcmd3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objSqlDataReader3 = Objcmd3.ExecuteReader()
        objSqlDataReader3.Read()
        ' ToString turns a DBNull column into an empty string, so NULL fields appear as blank
        ' text.
        ComboBox4.Text = objSqlDataReader3.Item(0).ToString
        TextBox15.Text = objSqlDataReader3.Item(1).ToString
        TextBox16.Text = objSqlDataReader3.Item(2).ToString
        TextBox17.Text = objSqlDataReader3.Item(3).ToString
        ' TextBox23 can be overwritten further down by CampoA2 when Table02 has a row for this
        ' record.
        TextBox23.Text = objSqlDataReader3.Item(4).ToString
        objSqlDataReader3.Close()
        Stringa = "SELECT Giorno FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim Objcmd9 As New MySqlCommand(Stringa, objConnection)
        Objcmd9.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Objcmd9.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objSqlDataReader9 As MySqlDataReader
        objSqlDataReader9 = Objcmd9.ExecuteReader()
        objSqlDataReader9.Read()
        TextBox1.Text = objSqlDataReader9.Item(0).ToString
        objSqlDataReader9.Close()
        Dim IDDDT As Integer
        Stringa = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objcmd11 As New MySqlCommand(Stringa, objConnection)
        objcmd11.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmd11.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objSqldatareader11 As MySqlDataReader
        objSqldatareader11 = objcmd11.ExecuteReader()
        objSqldatareader11.Read()
        ' IDDDT is the key for every ClienteDDT and Table02 query below. It is an integer read
        ' from the database and is concatenated into their SQL.
        IDDDT = CInt(objSqldatareader11.Item(0))
        objSqldatareader11.Close()

        Stringa = "SELECT Giorno FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objcmd12 As New MySqlCommand(Stringa, objConnection)
        objcmd12.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmd12.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objSqldatareader12 As MySqlDataReader
        objSqldatareader12 = objcmd12.ExecuteReader()
        objSqldatareader12.Read()
        ' A NULL or non-numeric Giorno makes CInt raise, and the handler ends the load before the
        ' customer is read.
        GIORNO = CInt(objSqldatareader12.Item(0))
        objSqldatareader12.Close()
        Dim CliGiusto As Integer = 0

        Stringa = "SELECT count(*) FROM ClienteDDT WHERE Fattura = " & IDDDT & ""
        Dim objcmd1 As New MySqlCommand(Stringa, objConnection)
        Dim objSqldatareader1 As MySqlDataReader
        objSqldatareader1 = objcmd1.ExecuteReader()
        objSqldatareader1.Read()
        LunghezzaLista = CInt(objSqldatareader1.Item(0))
        objSqldatareader1.Close()

        ' When no customer row exists, a placeholder row is inserted so that the read after this
        ' If always finds one for IDDDT.
        If LunghezzaLista > 0 Then

            Stringa = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & IDDDT & ""
            Dim objCommand2 As New MySqlCommand(Stringa, objConnection)
            Dim objSqldatareader2 As MySqlDataReader
            objSqldatareader2 = objCommand2.ExecuteReader()
            objSqldatareader2.Read()

            ' The text built here must match an item in ComboBox8 exactly to be selected. The
            ' forms are "RagSociale (Cognome Nome)", "Cognome Nome", or RagSociale alone, which is
            ' also the case when both are empty.
            If objSqldatareader2.Item(0).ToString <> "" And objSqldatareader2.Item(1).ToString <> "" Then

                ComboBox8.SelectedItem = objSqldatareader2.Item(0).ToString & " (" & objSqldatareader2.Item(1).ToString & " " & objSqldatareader2.Item(2).ToString & ")"

            ElseIf objSqldatareader2.Item(0).ToString = "" And objSqldatareader2.Item(1).ToString <> "" Then

                ComboBox8.SelectedItem = objSqldatareader2.Item(1).ToString & " " & objSqldatareader2.Item(2).ToString

            Else

                ComboBox8.SelectedItem = objSqldatareader2.Item(0).ToString

            End If

            objSqldatareader2.Close()

        Else

            ' The placeholder has RagSociale "Nessun Dato" and Intestazione "R". ComboBox8 is not
            ' given a selection on this path.
            Stringa = "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & IDDDT & ",'Nessun Dato','','','','','','','','','','','R')"

            Dim ObjCmdInsert As New MySqlCommand(Stringa, objConnection)

            da = ObjCmdInsert.ExecuteScalar()

        End If

        ' Re-check so the reader below runs on an open connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Reads the same ClienteDDT row again, whether it existed or was just inserted. Columns
        ' map by index, so Città (6) goes to TextBox3, Stato (9) to TextBox18 and Provincia (10)
        ' to TextBox22, while Intestazione (11) is selected but not shown.
        Stringa = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & IDDDT & ""
        Dim objCommand3 As New MySqlCommand(Stringa, objConnection)
        Dim objsqldatareader As MySqlDataReader
        objsqldatareader = objCommand3.ExecuteReader()
        objsqldatareader.Read()
        TextBox20.Text = objsqldatareader.Item(0).ToString
        TextBox19.Text = objsqldatareader.Item(1).ToString
        TextBox21.Text = objsqldatareader.Item(2).ToString
        TextBox3.Text = objsqldatareader.Item(6).ToString
        TextBox4.Text = objsqldatareader.Item(3).ToString
        TextBox5.Text = objsqldatareader.Item(4).ToString
        TextBox7.Text = objsqldatareader.Item(5).ToString
        TextBox18.Text = objsqldatareader.Item(9).ToString
        TextBox8.Text = objsqldatareader.Item(7).ToString
        TextBox9.Text = objsqldatareader.Item(8).ToString
        TextBox22.Text = objsqldatareader.Item(10).ToString
        objsqldatareader.Close()
        ' The flag is set unconditionally, so riempicampicliente runs on every load that gets this
        ' far.
        CliGiusto = 1

        If CliGiusto = 1 Then

            riempicampicliente()

        End If

        riempirighefattura()

        ' The methods just called may leave the connection closed, and the Table02 queries need it
        ' open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The same count is run again before each Table02 column. Each field is filled only when a
        ' row exists for IDDDT, and CampoA1 is compared as quoted text. With no row, TextBox23
        ' keeps nota01, and the other fields keep whatever they held after cancellafattura.
        Stringa = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDDDT & "'"

        Dim objCommand4 As New MySqlCommand(Stringa, objConnection)
        Dim objSqlDataReader4 As MySqlDataReader
        objSqlDataReader4 = objCommand4.ExecuteReader()
        objSqlDataReader4.Read()

        Dim lunghezzalista4 As Integer = CInt(objSqlDataReader4.Item(0))
        objSqlDataReader4.Close()

        If lunghezzalista4 > 0 Then

            Stringa = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & IDDDT & "'"

            Dim ObjCmd5 As New MySqlCommand(Stringa, objConnection)
            Dim objSqlReaderA2 As MySqlDataReader

            objSqlReaderA2 = ObjCmd5.ExecuteReader()
            objSqlReaderA2.Read()

            ' Replaces the nota01 value written earlier from the DDT row.
            TextBox23.Text = objSqlReaderA2.Item(0).ToString

            objSqlReaderA2.Close()

        End If

        Stringa = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDDDT & "'"

        Dim objCommand1 As New MySqlCommand(Stringa, objConnection)
        Dim objSqlDataReader10 As MySqlDataReader
        objSqlDataReader10 = objCommand1.ExecuteReader()
        objSqlDataReader10.Read()

        Dim lunghezzalista1 As Integer = CInt(objSqlDataReader10.Item(0))
        objSqlDataReader10.Close()

        If lunghezzalista1 > 0 Then

            Stringa = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & IDDDT & "'"

            Dim ObjCmd2 As New MySqlCommand(Stringa, objConnection)
            Dim objSqlReaderA3 As MySqlDataReader

            objSqlReaderA3 = ObjCmd2.ExecuteReader()
            objSqlReaderA3.Read()

            TextBox26.Text = objSqlReaderA3.Item(0).ToString

            objSqlReaderA3.Close()

        End If

        Stringa = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDDDT & "'"

        Dim objCommand5 As New MySqlCommand(Stringa, objConnection)
        Dim objSqlDataReader5 As MySqlDataReader
        objSqlDataReader5 = objCommand5.ExecuteReader()
        objSqlDataReader5.Read()

        Dim lunghezzalista5 As Integer = CInt(objSqlDataReader5.Item(0))
        objSqlDataReader5.Close()

        If lunghezzalista5 > 0 Then

            Stringa = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & IDDDT & "'"

            Dim ObjCmd8 As New MySqlCommand(Stringa, objConnection)
            Dim objSqlReaderA4 As MySqlDataReader
            objSqlReaderA4 = ObjCmd8.ExecuteReader()
            objSqlReaderA4.Read()

            TextBox25.Text = objSqlReaderA4.Item(0).ToString

            objSqlReaderA4.Close()

        End If

        Stringa = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDDDT & "'"

        Dim objCommand6 As New MySqlCommand(Stringa, objConnection)
        Dim objSqlDataReader6 As MySqlDataReader
        objSqlDataReader6 = objCommand6.ExecuteReader()
        objSqlDataReader6.Read()

        Dim lunghezzalista6 As Integer = CInt(objSqlDataReader6.Item(0))
        objSqlDataReader6.Close()

        If lunghezzalista6 > 0 Then

            Stringa = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & IDDDT & "'"

            Dim ObjCmd6 As New MySqlCommand(Stringa, objConnection)
            Dim objSqlReaderA5 As MySqlDataReader
            objSqlReaderA5 = ObjCmd6.ExecuteReader()
            objSqlReaderA5.Read()

            TextBox24.Text = objSqlReaderA5.Item(0).ToString

            objSqlReaderA5.Close()

        End If

        Stringa = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDDDT & "'"

        Dim objCommand7 As New MySqlCommand(Stringa, objConnection)
        Dim objSqlDataReader7 As MySqlDataReader
        objSqlDataReader7 = objCommand7.ExecuteReader()
        objSqlDataReader7.Read()

        Dim lunghezzalista7 As Integer = CInt(objSqlDataReader7.Item(0))
        objSqlDataReader7.Close()

        If lunghezzalista7 > 0 Then
            ' Data01 is read as text and parsed with the current culture's date rules.
            Stringa = "SELECT Data01 FROM Table02 WHERE CampoA1='" & IDDDT & "'"

            Dim ObjCmd7 As New MySqlCommand(Stringa, objConnection)
            Dim objsqlreader100 As MySqlDataReader
            objsqlreader100 = ObjCmd7.ExecuteReader()
            objsqlreader100.Read()
            Dim Dataprova As String = objsqlreader100.Item(0).ToString
            Dim data1 As Date
            ' An empty or unparseable Data01 falls back to today's date, taken from Date.Today.
            If Date.TryParse(Dataprova, data1) Then
                data1 = CDate(Dataprova)
            Else
                data1 = Date.Today
            End If
            ' DateTimePicker1 changes only when Table02 has a row for this record; otherwise it
            ' keeps its previous value.
            DateTimePicker1.Value = data1
            objsqlreader100.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

ErrorHandler:
        ' Shared by every path: an error anywhere above lands here with a nonzero Err.Number, and
        ' the normal path arrives with 0.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(file, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
        End If

    End Sub

End Class
