' Lets the user pick a stored record from the Preventivi table by year, month and number, and
' loads it into the form. riempimesi lists the months that have records for the year in ComboBox1
' into ComboBox9. Choosing a month runs riempinumeri, which lists that month's numbers into
' ComboBox7. Choosing a number runs caricadatifattura, which calls riempifattura to read the
' record and its VAT rates, customer and extra text from several tables, then derives row and page
' counts. All methods share the form-level objConnection, opening it when closed; riempimesi,
' riempinumeri and riempifattura close it again when they finish normally.
Imports System.IO
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    '******************************************************************************************
    'Questo Evento riempie la ComboBox9 con i Mesi in cui si hanno preventivi nell'anno selezionato
    '******************************************************************************************
    Private Sub riempimesi()
        ' Any runtime error jumps to Errore; a normal run also falls through to that label, where
        ' Err.Number is 0, so nothing is reported.
        On Error GoTo Errore
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ' The distinct months are counted first so that the loop below knows how many rows to
        ' read.
        Dim stringasql As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@Anno) AS T"
        Dim command02 As New MySqlCommand(stringasql, objConnection)
        command02.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim readerd02 As MySqlDataReader = command02.ExecuteReader
        readerd02.Read()
        Dim numerorecord As Integer = readerd02(0)
        readerd02.Close()
        ' The list is cleared before either branch, so a year with no records does not keep the
        ' previous year's months.
        ComboBox9.Items.Clear()
        If numerorecord <> 0 Then
            stringasql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@Anno) AS T"
            Dim command021 As New MySqlCommand(stringasql, objConnection)
            command021.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim reader021 As MySqlDataReader = command021.ExecuteReader
            ' The loop reads exactly the counted number of rows, so both queries must see the same
            ' rows; if fewer arrive, reading the column after a failed Read raises an error that
            ' goes to the handler.
            For i As Integer = 0 To numerorecord - 1
                reader021.Read()
                ComboBox9.Items.Add(reader021(0))
            Next
            reader021.Close()
            ' The placeholder text is skipped by ComboBox9_SelectedIndexChanged, so showing it
            ' does not trigger a lookup.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessun Preventivo"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore:
        ' Reports the error in a message box and appends one line to Error.log in the application
        ' folder, with day/month/year and hour:minute unpadded (minute 7 is written as "7"), the
        ' error number, Err.Erl and the description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    '***************************************************************************************
    'Questo evento ha lo scopo di riempire la ComboBox7 con i numeri dei preventivi emessi nel mese/anno selezionato
    '***************************************************************************************
    Private Sub riempinumeri()
        On Error GoTo Errore
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        ' Uses the same count-then-read pattern as riempimesi; the month is the text of ComboBox9,
        ' so it must match the stored Mese value exactly.
        Dim stringasql As String = "SELECT count(*) FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
        Dim command02 As New MySqlCommand(stringasql, objConnection)
        command02.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        command02.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Dim readerd02 As MySqlDataReader = command02.ExecuteReader
        readerd02.Read()
        Dim numerorecord As Integer = readerd02(0)
        readerd02.Close()
        ' Cleared in both branches so numbers from a previously chosen month never remain.
        ComboBox7.Items.Clear()
        If numerorecord <> 0 Then
            stringasql = "SELECT Numero FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
            Dim command021 As New MySqlCommand(stringasql, objConnection)
            command021.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            command021.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim reader021 As MySqlDataReader = command021.ExecuteReader
            ' As in riempimesi, the loop relies on the count query and this query seeing the same
            ' rows.
            For i As Integer = 0 To numerorecord - 1
                reader021.Read()
                ComboBox7.Items.Add(reader021(0))
            Next
            reader021.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun Preventivo"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    'Questo Evento riempie la ComboBox7 con i numeri dei preventivi emessi nel mese e anno scelto
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' Ignores the placeholder text; for a real month it refills the number list first and then
        ' calls cancellafattura.
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' SelectedIndex is -1 when no item is selected, for example after riempinumeri clears the
        ' list, so no load runs then.
        If ComboBox7.SelectedIndex <> -1 Then
            caricadatifattura()
        End If
    End Sub
    Private Sub caricadatifattura()
        'questa procedura chiama le funzioni atte a riempire il datagrid con le voci di preventivo, la combo delle aliquote IVA e le textbox con i dati del cliente
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows, rounded up by the -0.01 and Int: 20 rows gives Int(1.99)=1, 21 rows
        ' gives Int(2.04)=2, 40 rows gives 2, and 0 rows gives 0.
        NumPagine = Int((1 + (DataGridView1.RowCount / 20 - 0.01)))
        Button6.Enabled = True
    End Sub
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Reader3 As MySqlDataReader = Nothing
        Try
            Dim stringasql As Object
            Dim objCommand3 As MySqlCommand
            ' IDF is an Integer, so concatenating it into the SQL yields a plain number.
            stringasql = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            objCommand3 = New MySqlCommand(stringasql, objConnection)
            Reader3 = objCommand3.ExecuteReader
            ' If no row exists, Read returns False and Reader3(0) throws, which sends control to
            ' the Catch branch.
            Reader3.Read()
            DataGridView2.Rows(0).Cells(1).Value = Reader3(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = Reader3(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = Reader3(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = Reader3(3) & "%"
            riempiiva(Reader3(0), Reader3(1), Reader3(2), Reader3(3))
            Reader3.Close()
        Catch ex As Exception
            If Reader3 IsNot Nothing AndAlso Not Reader3.IsClosed Then
                Reader3.Close()
            End If
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
    Private Sub riempifattura()
        On Error GoTo Errore
        'dichiarazione delle Variabili
        Dim objCommand As MySqlCommand
        Dim objCommand1 As MySqlCommand
        Dim objCommand2 As MySqlCommand
        Dim objCommand3 As MySqlCommand
        Dim objCommand4 As MySqlCommand
        Dim objCommand5 As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim Reader1 As MySqlDataReader
        Dim Reader2 As MySqlDataReader
        Dim Reader3 As MySqlDataReader
        Dim Reader4 As MySqlDataReader
        Dim Reader5 As MySqlDataReader
        Dim fattura As Integer
        Dim conta As Integer
        Dim StringaSQl As String
        Dim objCommand00 As MySqlCommand
        Dim Reader00 As MySqlDataReader
        Dim numerorecord As Integer
        Dim CODICE As Object
        ' cancellafattura runs before any query, so it happens even if a later query fails.
        cancellafattura()
        Dim objCommand0 As New MySqlCommand
        'verifica della connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand0.Connection = objConnection
        'definizione e lancio comando sql
        StringaSQl = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand1 = New MySqlCommand(StringaSQl, objConnection)
        objCommand1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Reader1 = objCommand1.ExecuteReader
        Reader1.Read()
        ComboBox4.Text = Reader1(0)
        TextBox15.Text = Reader1(1)
        TextBox16.Text = Reader1(2)
        TextBox17.Text = Reader1(3)
        ' CODICE keeps the ARTIVA column as text.
        CODICE = Reader1(4).ToString
        Reader1.Close()
        StringaSQl = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand5 = New MySqlCommand(StringaSQl, objConnection)
        objCommand5.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand5.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Reader5 = objCommand5.ExecuteReader
        Reader5.Read()
        fattura = Reader5(0)
        Reader5.Close()
        ' The record's ID found above is the key for the VAT rates, customer rows and Table01
        ' lookup that follow.
        RiempicomboIVA(fattura)
        If CODICE <> "" Then
        End If
        ' The connection state is checked again before each later group of queries, so they run
        ' whether or not the called procedures left it open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        StringaSQl = "SELECT Giorno FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand2 = New MySqlCommand(StringaSQl, objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Reader2 = objCommand2.ExecuteReader
        Reader2.Read()
        GIORNO = Reader2(0)
        Reader2.Close()
        conta = 0
        StringaSQl = "SELECT RagSociale,Cognome,Nome FROM ClientePreventivo WHERE Fattura=" & fattura & ""
        objCommand = New MySqlCommand(StringaSQl, objConnection)
        Reader = objCommand.ExecuteReader
        Reader.Read()
        ' Builds the ComboBox8 entry from the customer names: RagSociale "X", Cognome "Y", Nome
        ' "Z" gives "X (Y Z)"; an empty RagSociale with Cognome "Y" gives "Y Z"; otherwise only
        ' RagSociale is used.
        If (Reader(0).ToString <> "") And (Reader(1).ToString <> "") Then
            ComboBox8.SelectedItem = Reader(0).ToString & " (" & Reader(1).ToString & " " & Reader(2).ToString & ")"
        Else
            If (Reader(0).ToString = "") And (Reader(1).ToString <> "") Then
                ComboBox8.SelectedItem = Reader(1).ToString & " " & Reader(2).ToString
            Else
                ComboBox8.SelectedItem = Reader(0).ToString
            End If
        End If
        Reader.Close()
        'Recupero dei dati della testa di fattura
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Columns do not map to text boxes in order: index 3 (Via) goes to TextBox5, 4 (N) to
        ' TextBox4 and 5 (CAP) to TextBox3.
        StringaSQl = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & fattura & ""
        objCommand0 = New MySqlCommand(StringaSQl, objConnection)
        Reader3 = objCommand0.ExecuteReader
        Reader3.Read()
        TextBox20.Text = Reader3(0).ToString
        TextBox19.Text = Reader3(1).ToString
        TextBox21.Text = Reader3(2).ToString
        TextBox3.Text = Reader3(5).ToString
        TextBox4.Text = Reader3(4).ToString
        TextBox5.Text = Reader3(3).ToString
        TextBox7.Text = Reader3(6).ToString
        TextBox18.Text = Reader3(7).ToString
        TextBox8.Text = Reader3(8).ToString
        TextBox9.Text = Reader3(9).ToString
        TextBox22.Text = Reader3(10).ToString
        Reader3.Close()
        conta = 1
        ' riempicampicliente runs only after all header text boxes are filled, and
        ' riempirighefattura follows it.
        If conta = 1 Then
            riempicampicliente()
        End If

        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' fattura is compared as quoted text here; counting first ensures TextBox23 is only
        ' changed when a row exists, and then only the first CampoA6 value is shown.
        StringaSQl = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & fattura & "'"
        objCommand00 = New MySqlCommand(StringaSQl, objConnection)
        Reader00 = objCommand00.ExecuteReader
        Reader00.Read()
        numerorecord = Reader00(0)
        Reader00.Close()
        If numerorecord > 0 Then
            StringaSQl = "SELECT CampoA6 FROM Table01 WHERE CampoA5='" & fattura & "'"
            objCommand00 = New MySqlCommand(StringaSQl, objConnection)
            Reader00 = objCommand00.ExecuteReader
            Reader00.Read()
            TextBox23.Text = Reader00(0).ToString
            Reader00.Close()
        End If
        ' Normal completion closes the connection; the handler below closes it as well when an
        ' error occurred.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore:
        ' On error the connection is closed before the report, and Exit Sub ends the procedure
        ' after logging.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
End Class
