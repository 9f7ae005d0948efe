' Fills the combo boxes and text fields of the zVisualDDT form from MySQL tables, using the shared
' objConnection. Most routines open the connection if it is closed, run a COUNT(*) query, read
' exactly that many rows from a second query, and then close the connection. riempicomboclienti
' fills ComboBox8 and the parallel CLIENTE array of IDs, and riempidaticlienti later indexes that
' array by the ComboBox8 selection. The routines that use On Error report failures in a message
' box and append a line to Error.log in the application's startup folder.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the row count of Fornitori, taken from the single COUNT(*) row. It opens
    ''' objConnection if it is closed and does not close it afterwards, so the caller finds the
    ''' connection open.
    ''' </summary>
    Function NumeroClienti()
        Dim objCommand As MySqlCommand
        Dim MyData As MySqlDataReader
        Dim NumRec As Integer = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As Object
        strSQL = "SELECT Count(*) FROM Fornitori"
        objCommand = New MySqlCommand(strSQL, objConnection)
        MyData = objCommand.ExecuteReader

        MyData.Read()
        NumRec = MyData(0)
        MyData.Close()
        Return NumRec
    End Function


#Region " FILTRO ANNO"
    ''' <summary>
    ''' Fills ComboBox10 with the distinct Anno values of DDT. When no DDT rows exist, the combo is
    ''' left untouched and nothing is selected.
    ''' </summary>
    Private Sub filtroanno()
        'COMBO DELL'ANNO
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objcommand As MySqlCommand
        Dim mydata As MySqlDataReader
        Dim RecCount As Integer
        Dim strSQL As Object
        ' Counting the rows of the distinct subquery gives the number of rows the next query
        ' returns. For example, three DDT rows holding two different Anno values give RecCount =
        ' 2.
        strSQL = "SELECT count(*) FROM (SELECT distinct(Anno) FROM DDT) as T1"
        objcommand = New MySqlCommand(strSQL, objConnection)
        mydata = objcommand.ExecuteReader
        mydata.Read()
        RecCount = mydata(0)
        mydata.Close()
        If RecCount <> 0 Then
            strSQL = "SELECT distinct(Anno) FROM DDT ORDER BY ANNO DESC" 'cerco l'anno più alto per essere in formato desc che lo mette in primo piano
            Dim objcommand2 As MySqlCommand
            Dim mydata2 As MySqlDataReader
            objcommand2 = New MySqlCommand(strSQL, objConnection)
            mydata2 = objcommand2.ExecuteReader
            Dim I As Integer
            ' Reads a fixed RecCount rows instead of looping while Read is True, so the count and
            ' the list must come from the same unchanged table.
            For I = 0 To RecCount - 1
                mydata2.Read()
                ComboBox10.Items.Add((mydata2(0)).ToString)
            Next I
            mydata2.Close()
            ' Because of the DESC order, index 0 is the highest Anno, which becomes the
            ' preselected year.
            ComboBox10.SelectedIndex = 0
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub

#Region " RIEMPIANNI "
    ''' <summary>
    ''' Rebuilds ComboBox1 from the distinct DDT years. The query has no ORDER BY, so the years
    ''' appear in the order the server returns them. With no years, the combo is disabled and shows
    ''' a message instead.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo err_control
        Dim mysqlcmd As MySqlCommand = New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        mysqlcmd.Connection = objConnection
        Dim StrSql As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT) as T1"
        Dim objCommand As MySqlCommand
        objCommand = New MySqlCommand(StrSql, objConnection)
        Dim myData As MySqlDataReader = objCommand.ExecuteReader
        myData.Read()
        Dim NumRec As Integer = myData(0)
        myData.Close()
        ' Clearing first keeps repeated calls from duplicating the years.
        ComboBox1.Items.Clear()

        If NumRec <> 0 Then
            StrSql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT) as T1"
            Dim objcommand2 As New MySqlCommand(StrSql, objConnection)
            Dim mydata2 As MySqlDataReader = objcommand2.ExecuteReader

            Dim I As Integer
            For I = 0 To NumRec - 1
                mydata2.Read()
                ComboBox1.Items.Add(mydata2(0))
            Next I

            mydata2.Close()
            ' This prompt becomes the combo text, and riempidaticlienti passes ComboBox1.Text as
            ' @Anno, so a year must be picked before that lookup finds a DDT.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Reached on any runtime error after On Error: it shows the error number and form name, then logs
' day/month/year, hour:minute, number, Erl and description.
err_control:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRIVO NEL LOG DEGLI ERRORI
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - Error Number: " & CStr(Err.Number()) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        End If

    End Sub
#End Region

#Region " RIEMPICODICI "
    ''' <summary>
    ''' Reloads ComboBox5 with the CodInterno of every Materiale row, using the same count-then-read
    ''' pattern. With an empty table the combo stays cleared.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo err_control
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objcommand As MySqlCommand
        Dim mydata As MySqlDataReader
        Dim RecCount As Integer
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Materiale"
        objcommand = New MySqlCommand(strSQL, objConnection)
        mydata = objcommand.ExecuteReader
        mydata.Read()
        RecCount = mydata(0)
        mydata.Close()
        If RecCount > 0 Then
            strSQL = "SELECT CodInterno FROM Materiale"
            Dim objcommand2 As MySqlCommand
            Dim mydata2 As MySqlDataReader
            objcommand2 = New MySqlCommand(strSQL, objConnection)
            mydata2 = objcommand2.ExecuteReader
            Dim I As Integer
            For I = 0 To RecCount - 1
                mydata2.Read()
                ComboBox5.Items.Add((mydata2(0)))
            Next I
            mydata2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_control:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRIVO NEL LOG DEGLI ERRORI
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - Error Number: " & CStr(Err.Number()) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The parameters are untyped, so they arrive as Object. ComboBox3 index 0 to 3 holds the same
    ''' values as FIVA1 to FIVA4, in that order.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

#Region " RIEMPICOMBOCLIENTI "
    ''' <summary>
    ''' Fills ComboBox8 with one display string per supplier, sorted by RagioneSociale, Cognome and
    ''' Nome. The same loop fills CLIENTE, so CLIENTE(i) is the ID behind combo item i.
    ''' </summary>
    Private Sub riempicomboclienti()
        'Riempio le combo dei fornitori
        On Error GoTo err_control
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objcommand As MySqlCommand
        Dim mydata As MySqlDataReader
        Dim RecCount As Integer
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Fornitori"
        objcommand = New MySqlCommand(strSQL, objConnection)
        mydata = objcommand.ExecuteReader
        mydata.Read()
        RecCount = mydata(0)
        mydata.Close()
        If RecCount > 0 Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim objcommand2 As MySqlCommand
            Dim mydata2 As MySqlDataReader
            objcommand2 = New MySqlCommand(strSQL, objConnection)
            mydata2 = objcommand2.ExecuteReader
            Dim I As Integer
            ' ReDim without Preserve discards previous IDs and sizes the array to the row count;
            ' for example, 3 rows give indices 0 to 2.
            ReDim CLIENTE(RecCount - 1)
            For I = 0 To RecCount - 1
                mydata2.Read()
                ' A NULL column converts to an empty string here, so it counts as empty. Fields
                ' "X", "Y", "Z" display as "X (Y Z)". An empty RagioneSociale gives "Y Z". An
                ' empty Cognome gives "X" alone.
                If (mydata2(1)).ToString <> "" And (mydata2(2)).ToString <> "" Then
                    ComboBox8.Items.Add((mydata2(1)).ToString & " (" & (mydata2(2)).ToString & " " & (mydata2(3)).ToString & ")")
                Else
                    If (mydata2(1)).ToString = "" And (mydata2(2)).ToString <> "" Then
                        ComboBox8.Items.Add((mydata2(2)).ToString & " " & (mydata2(3)).ToString)
                    Else
                        ComboBox8.Items.Add((mydata2(1)).ToString)
                    End If
                End If
                ' Stored after the Add, at the same index I, which keeps the array aligned with
                ' the combo items.
                CLIENTE(I) = mydata2(0)
            Next I
            mydata2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_control:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRIVO NEL LOG DEGLI ERRORI
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - Error Number: " & CStr(Err.Number()) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        End If
    End Sub
#End Region


#Region " RIEMPI DATI CLIENTE"
    ''' <summary>
    ''' Shows the supplier selected in ComboBox8 in the text boxes and sets the radio buttons from
    ''' the ClienteDDT row of the DDT named by ComboBox7 (number) and ComboBox1 (year). It needs
    ''' riempicomboclienti to have filled CLIENTE. A SelectedIndex of -1, or a DDT that is not
    ''' found, raises an error that ends in err_control.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo err_control
        Dim objcommand As MySqlCommand
        Dim mydata As MySqlDataReader
        Dim strSQL As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objcommand2, objcommand3 As MySqlCommand
        Dim mydata2, mydata3 As MySqlDataReader

        'GESTORE CLIENTI E FORNITORI
        Dim IDDDT As Integer

        ' The WHERE value is the ID from CLIENTE, so it matches the selected combo item.
        strSQL = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objcommand = New MySqlCommand(strSQL, objConnection)
        mydata = objcommand.ExecuteReader
        mydata.Read()
        ' Fields are read by column position from SELECT *, so reordering the Fornitori columns
        ' would put the wrong data in these boxes. TextBox6 gets the ID itself.
        TextBox20.Text = (mydata(1)).ToString
        TextBox19.Text = (mydata(2)).ToString
        TextBox21.Text = (mydata(3)).ToString
        TextBox3.Text = (mydata(7)).ToString
        TextBox4.Text = (mydata(8)).ToString
        TextBox5.Text = (mydata(9)).ToString
        TextBox7.Text = (mydata(10)).ToString
        TextBox18.Text = (mydata(11)).ToString
        TextBox8.Text = (mydata(17)).ToString
        TextBox9.Text = (mydata(4)).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = (mydata(31)).ToString
        mydata.Close()

        'RICAVO INTESTAZIONE PER LA FATTURA
        'mette quale radio va selezionato
        strSQL = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        objcommand2 = New MySqlCommand(strSQL, objConnection)
        objcommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        mydata2 = objcommand2.ExecuteReader
        mydata2.Read()
        IDDDT = mydata2(0)
        mydata2.Close()

        strSQL = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & IDDDT & ""
        objcommand3 = New MySqlCommand(strSQL, objConnection)
        mydata3 = objcommand3.ExecuteReader
        mydata3.Read()
        ' Only "R" selects RadioButton1. Any other value, including NULL, selects RadioButton2.
        If (mydata3(0)).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        mydata3.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_control:
        ' A connection can serve one open reader at a time, so any reader left open by the failing
        ' step is closed first. The connection is then closed so the next routine can open it.
        If mydata IsNot Nothing AndAlso Not mydata.IsClosed Then mydata.Close()
        If mydata2 IsNot Nothing AndAlso Not mydata2.IsClosed Then mydata2.Close()
        If mydata3 IsNot Nothing AndAlso Not mydata3.IsClosed Then mydata3.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRIVO NEL LOG DEGLI ERRORI
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - Error Number: " & CStr(Err.Number()) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        End If
    End Sub
#End Region

End Class
