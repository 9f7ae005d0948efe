' Fills a form in cascading steps from an OleDb database: the year in ComboBox1 and the value in
' ComboBox10 list the distinct DDT months in ComboBox9, a month lists the DDT numbers in
' ComboBox7, and a number loads that DDT row, its ClienteDDT record and its Table02 row into the
' text boxes, ComboBox8 and DateTimePicker1. All three loading routines share objConnection, open
' it only when it is closed and close it when they finish. They trap errors with On Error GoTo
' into the same L0 block, which shows a message box and appends one line to Error.log in the
' startup folder. Key presses on ComboBox9 and ComboBox7 are discarded, so their values come only
' from the lists filled here.
Imports System.IO
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have a DDT for the chosen year and numbering.
    ''' It counts the months first, then reads exactly that many rows from a second query.
    ''' ComboBox1.Text must convert to an Integer, or CInt raises an error that jumps to L0.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo L0
        Dim objCommand As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ' The count query wraps the DISTINCT select, so it returns the number of different months,
        ' not the number of DDT rows.
        Dim Commando As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=? AND Numerazione=?)"
        Dim objCommand2 As New OleDb.OleDbCommand(Commando, objConnection)
        ' OleDb binds the ? markers by position, not by name, so the parameters must be added in
        ' the same order as the markers: Anno first, then Numerazione.
        objCommand2.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        objCommand2.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim reader As OleDb.OleDbDataReader = objCommand2.ExecuteReader
        reader.Read()
        Dim n As Integer = reader.Item(0)
        reader.Close()
        ' Items are cleared before the count is checked, so a year with no DDT leaves the box
        ' empty instead of showing the months of the previous year.
        ComboBox9.Items.Clear()
        If (n <> 0) Then
            Dim I As Integer
            Commando = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=? AND Numerazione=?)"
            Dim objCommand1 As New OleDb.OleDbCommand(Commando, objConnection)
            objCommand1.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
            objCommand1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            Dim reader1 As OleDb.OleDbDataReader = objCommand1.ExecuteReader
            ' The loop reads n rows and does not test the result of Read. With a count of 3, rows
            ' 0 to 2 are added. This relies on both queries seeing the same rows.
            For I = 0 To n - 1
                reader1.Read()
                ComboBox9.Items.Add(reader1.Item(0))
            Next
            reader1.Close()
            ' "Selezionare" is the placeholder text that ComboBox9_SelectedIndexChanged tests for
            ' before it loads numbers.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' With no months, the box is disabled. riempinumeri reads this Enabled state to decide
            ' whether to pick the first number on its own.
            ComboBox9.Text = "Nessun DDT"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        ' L0 is also reached on normal completion. Err.Number is 0 then, so only real errors are
        ' shown and logged. On error the Close above is skipped, so the connection is closed here.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso = Application.StartupPath & "\Error.log"
            Dim testo As String = System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString _
            & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " _
            & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(percorso, testo)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            ' nessun errore
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox7 with the DDT numbers for the chosen year, month and numbering, using the
    ''' same count-then-read pattern as riempimesi. ComboBox9.Text must convert to an Integer.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo L0
        Dim objCommand As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim Commando As String = "SELECT count(*) FROM DDT WHERE Anno=? AND Mese=? AND Numerazione=?"
        Dim objCommand2 As New OleDb.OleDbCommand(Commando, objConnection)
        objCommand2.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        objCommand2.Parameters.AddWithValue("@Mese", CInt(ComboBox9.Text))
        objCommand2.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim reader As OleDb.OleDbDataReader = objCommand2.ExecuteReader
        reader.Read()
        Dim n As Integer = reader.Item(0)
        reader.Close()
        ComboBox7.Items.Clear()
        If (n <> 0) Then
            Dim I As Integer
            Commando = "SELECT Numero FROM DDT WHERE Anno=? AND Mese=? AND Numerazione=?"
            Dim objCommand1 As New OleDb.OleDbCommand(Commando, objConnection)
            objCommand1.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
            objCommand1.Parameters.AddWithValue("@Mese", CInt(ComboBox9.Text))
            objCommand1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            Dim reader1 As OleDb.OleDbDataReader = objCommand1.ExecuteReader
            For I = 0 To n - 1
                reader1.Read()
                ComboBox7.Items.Add(reader1.Item(0))
            Next
            reader1.Close()
            ' When the month box is enabled, SelectedIndex = 0 selects the first number. That
            ' raises ComboBox7_SelectedIndexChanged, which loads that DDT at once. Otherwise only
            ' the placeholder text is set, and nothing is loaded.
            If ComboBox9.Enabled Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun DDT"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso = Application.StartupPath & "\Error.log"
            Dim testo As String = System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString _
            & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " _
            & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(percorso, testo)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            ' nessun errore
        End If
    End Sub

    ''' <summary>
    ''' Marking every key as handled stops typing, so Text can only change by choosing an item from
    ''' the list or from code.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Any DDT already shown is cleared first. A real month then enables ComboBox7 and refills its
    ''' numbers. The placeholder text skips the refill, so the number list is left as it was.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled Then cancellafattura()
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Choosing a number loads the whole DDT, then enables ComboBox8 and runs controlloradiobutton
    ''' after the fields are filled.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' NumeroRighe and NumPagine are read from DataGridView1 after riempifattura has filled its
    ''' rows.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' This gives pages of 20 rows, rounded up. 20 rows: Int(1 + 1 - 0.01) = Int(1.99) = 1. 21
        ' rows: Int(1 + 1.05 - 0.01) = Int(2.04) = 2. 0 rows: Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads the DDT picked by Numero, Anno and Numerazione. It reads the header fields, the day
    ''' and the ID, then the ClienteDDT row whose Fattura equals that ID. It then fills the rows and
    ''' finally the Table02 fields whose CampoA1 equals the ID. If no row matches, Read returns
    ''' False and the next Item call raises an error, which goes to L0.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo L0
        ' The form is cleared first, so fields that the queries below do not fill are not left
        ' with values from the previous DDT.
        cancellafattura()
        Dim objCommand As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        ComboBox1.Enabled = True
        Dim Commando As String
        Dim objCommand00 As OleDb.OleDbCommand
        Dim reader00 As OleDb.OleDbDataReader
        Commando = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommand00 = New OleDb.OleDbCommand(Commando, objConnection)
        objCommand00.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        objCommand00.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        objCommand00.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        reader00 = objCommand00.ExecuteReader
        reader00.Read()
        ' TextBox23 gets nota01 here. It is overwritten below with CampoA2 when a Table02 row
        ' exists.
        ComboBox4.Text = reader00.Item(0).ToString
        TextBox15.Text = reader00.Item(1).ToString
        TextBox16.Text = reader00.Item(2).ToString
        TextBox17.Text = reader00.Item(3).ToString
        TextBox23.Text = reader00.Item(4).ToString
        reader00.Close()

        Dim objCommand90 As OleDb.OleDbCommand
        Dim reader90 As OleDb.OleDbDataReader
        Commando = "SELECT Giorno FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommand90 = New OleDb.OleDbCommand(Commando, objConnection)
        objCommand90.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        objCommand90.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        objCommand90.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        reader90 = objCommand90.ExecuteReader
        reader90.Read()
        ' Giorno is read twice: here as text for TextBox1, and again below into the form-level
        ' GIORNO.
        TextBox1.Text = reader90.Item(0).ToString
        reader90.Close()

        Dim objCommand99 As OleDb.OleDbCommand
        Dim reader99 As OleDb.OleDbDataReader
        Commando = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommand99 = New OleDb.OleDbCommand(Commando, objConnection)
        objCommand99.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        objCommand99.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        objCommand99.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        reader99 = objCommand99.ExecuteReader
        reader99.Read()
        ' The DDT's ID is the key for the client and Table02 queries. It is an Integer, so only
        ' digits are added to the SQL text.
        Dim NUMEROFATTURA As Integer = reader99.Item(0)
        reader99.Close()

        Dim objCommand100 As OleDb.OleDbCommand
        Dim reader100 As OleDb.OleDbDataReader
        Commando = "SELECT Giorno FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommand100 = New OleDb.OleDbCommand(Commando, objConnection)
        objCommand100.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        objCommand100.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        objCommand100.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        reader100 = objCommand100.ExecuteReader
        reader100.Read()
        ' The value is assigned to GIORNO without ToString, so a null Giorno raises a conversion
        ' error and goes to L0.
        GIORNO = reader100.Item(0)
        reader100.Close()

        Dim objCommand0 As OleDb.OleDbCommand
        Dim reader0 As OleDb.OleDbDataReader
        Dim ClienteCerco As Integer
        ClienteCerco = 0
        ' This reader is used only to choose the ComboBox8 item. It stays open until after the
        ' second ClienteDDT query.
        Commando = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & NUMEROFATTURA & ""
        objCommand0 = New OleDb.OleDbCommand(Commando, objConnection)
        reader0 = objCommand0.ExecuteReader
        reader0.Read()
        ' With RagSociale "R", Nome "N" and Cognome "C" the text is "R (C N)". With no RagSociale
        ' it is "C N", and with no Cognome it is "R" alone. SelectedItem only selects an item
        ' equal to this string, so the format must match ComboBox8's items.
        If (reader0.Item(0).ToString <> "") And (reader0.Item(1).ToString <> "") Then
            ComboBox8.SelectedItem = reader0.Item(0).ToString & " (" & reader0.Item(1).ToString & " " & reader0.Item(2).ToString & ")"
        ElseIf (reader0.Item(0).ToString = "") And (reader0.Item(1).ToString <> "") Then
            ComboBox8.SelectedItem = reader0.Item(1).ToString & " " & reader0.Item(2).ToString
        Else
            ComboBox8.SelectedItem = reader0.Item(0).ToString
        End If

        ' The connection is still open at this point, so this check does nothing. The same query
        ' is run again to fill the text boxes.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand18 As OleDb.OleDbCommand
        Dim reader18 As OleDb.OleDbDataReader
        Commando = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & NUMEROFATTURA & ""
        objCommand18 = New OleDb.OleDbCommand(Commando, objConnection)
        reader18 = objCommand18.ExecuteReader
        reader18.Read()
        ' Column order: 0 RagSociale, 1 Cognome, 2 Nome, 3 Via, 4 N, 5 CAP, 6 Città, 7 Piva, 8 CF,
        ' 9 Stato, 10 Provincia. They go into TextBox20, 19, 21, 4, 5, 7, 3, 8, 9, 18 and 22.
        TextBox20.Text = reader18.Item(0).ToString
        TextBox19.Text = reader18.Item(1).ToString
        TextBox21.Text = reader18.Item(2).ToString
        TextBox3.Text = reader18.Item(6).ToString
        TextBox4.Text = reader18.Item(3).ToString
        TextBox5.Text = reader18.Item(4).ToString
        TextBox7.Text = reader18.Item(5).ToString
        TextBox18.Text = reader18.Item(9).ToString
        TextBox8.Text = reader18.Item(7).ToString
        TextBox9.Text = reader18.Item(8).ToString
        TextBox22.Text = reader18.Item(10).ToString
        reader18.Close()
        ClienteCerco = 1

        reader0.Close()
        If ClienteCerco = 1 Then
            ' riempicampicliente runs after the client text boxes have been filled above.
            riempicampicliente()
        End If

        ' riempirighefattura fills DataGridView1. caricadatifattura counts its rows after this
        ' method returns.
        riempirighefattura()


        ' The connection is reopened here in case it was closed during the calls above, because
        ' the Table02 queries below need it open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand20 As OleDb.OleDbCommand
        Dim reader20 As OleDb.OleDbDataReader
        ' Here the ID is compared as a quoted string, not as a number like Fattura above. Each
        ' Table02 column is read only when the count is above zero. With no Table02 row, TextBox23
        ' keeps nota01 and the other fields keep their current values.
        Commando = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
        objCommand20 = New OleDb.OleDbCommand(Commando, objConnection)
        reader20 = objCommand20.ExecuteReader
        reader20.Read()
        Dim n As Integer = reader20.Item(0)
        reader20.Close()
        If n > 0 Then
            ' Only the first matching row is read. If several Table02 rows share the ID, the
            ' others are ignored.
            Commando = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
            Dim objCommand2 As New OleDb.OleDbCommand(Commando, objConnection)
            Dim reader2 As OleDb.OleDbDataReader = objCommand2.ExecuteReader
            reader2.Read()
            TextBox23.Text = reader2.Item(0).ToString
            reader2.Close()
        End If
        Dim objCommand21 As OleDb.OleDbCommand
        Dim reader21 As OleDb.OleDbDataReader
        Commando = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
        objCommand21 = New OleDb.OleDbCommand(Commando, objConnection)
        reader21 = objCommand21.ExecuteReader
        reader21.Read()
        Dim n1 As Integer = reader21.Item(0)
        reader21.Close()
        If n1 > 0 Then
            Commando = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
            Dim objCommand22 As New OleDb.OleDbCommand(Commando, objConnection)
            Dim reader22 As OleDb.OleDbDataReader = objCommand22.ExecuteReader
            reader22.Read()
            TextBox26.Text = reader22.Item(0).ToString
            reader22.Close()
        End If

        Dim objCommand23 As OleDb.OleDbCommand
        Dim reader23 As OleDb.OleDbDataReader
        Commando = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
        objCommand23 = New OleDb.OleDbCommand(Commando, objConnection)
        reader23 = objCommand23.ExecuteReader
        reader23.Read()
        Dim n2 As Integer = reader23.Item(0)
        reader23.Close()
        If n2 > 0 Then
            Commando = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
            Dim objCommand24 As New OleDb.OleDbCommand(Commando, objConnection)
            Dim reader24 As OleDb.OleDbDataReader = objCommand24.ExecuteReader
            reader24.Read()
            TextBox25.Text = reader24.Item(0).ToString
            reader24.Close()
        End If

        Dim objCommand25 As OleDb.OleDbCommand
        Dim reader25 As OleDb.OleDbDataReader
        Commando = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
        objCommand25 = New OleDb.OleDbCommand(Commando, objConnection)
        reader25 = objCommand25.ExecuteReader
        reader25.Read()
        Dim n4 As Integer = reader25.Item(0)
        reader25.Close()
        If n4 > 0 Then
            Commando = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
            Dim objCommand26 As New OleDb.OleDbCommand(Commando, objConnection)
            Dim reader26 As OleDb.OleDbDataReader = objCommand26.ExecuteReader
            reader26.Read()
            TextBox24.Text = reader26.Item(0).ToString
            reader26.Close()
        End If

        Dim objCommand28 As OleDb.OleDbCommand
        Dim reader28 As OleDb.OleDbDataReader
        Commando = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
        objCommand28 = New OleDb.OleDbCommand(Commando, objConnection)
        reader28 = objCommand28.ExecuteReader
        reader28.Read()
        Dim n5 As Integer = reader28.Item(0)
        reader28.Close()
        If n5 > 0 Then
            ' Data01 is read as text and parsed, so a null or empty value does not raise an error.
            ' DateTimePicker1 falls back to today's date instead.
            Commando = "SELECT Data01 FROM Table02 WHERE CampoA1='" & NUMEROFATTURA & "'"
            Dim objCommand27 As New OleDb.OleDbCommand(Commando, objConnection)
            Dim reader27 As OleDb.OleDbDataReader = objCommand27.ExecuteReader
            reader27.Read()
            Dim Data1 As String = CStr(reader27.Item(0).ToString)
            Dim DataPresa1 As Date
            If Date.TryParse(Data1, DataPresa1) Then
                DataPresa1 = CDate(Data1)
            Else
                ' The day/month/year string is turned back into a Date by implicit conversion
                ' under the current culture, giving today's date with no time part.
                DataPresa1 = System.DateTime.Today.Day.ToString & "/" _
                    & System.DateTime.Today.Month.ToString & "/" & System.DateTime.Today.Year.ToString
            End If
            DateTimePicker1.Value = DataPresa1
            reader27.Close()
        End If

        ' Closed here on success. On an error this line is skipped, and the L0 block closes the
        ' connection.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso = Application.StartupPath & "\Error.log"
            Dim testo As String = System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString _
            & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " _
            & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(percorso, testo)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            ' nessun errore
        End If
    End Sub


End Class
