' Lets the user pick a stored receipt by year and month, then loads its header, VAT rates,
' customer and other related data into the form's controls over the OLE DB connection
' objConnection, which the whole class shares. Choosing a month in ComboBox9 runs riempinumeri,
' which lists in ComboBox7 the receipt numbers for the year in ComboBox1 and that month. Choosing
' a number runs caricadatifattura, which calls riempifattura and then counts pages. riempifattura
' finds the receipt's ID from its number and year and uses that ID as the key for each later
' query, handing parts of the work to RiempicomboIVA and other loaders. The loaders shown open the
' connection when they find it closed, and the On Error handlers close it and append a line to
' Error.log in the application's startup folder.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set False at the start of riempifattura and True only after its last query succeeds, so
    ''' caricadatifattura can tell a full load from one cut short by the error handler.
    ''' </summary>
    Private riempifatturaRiuscita As Boolean

    ''' <summary>
    ''' Fills ComboBox7 with the receipt numbers whose Anno matches ComboBox1 and whose Mese matches
    ''' ComboBox9, in two passes: a count first, then a reader advanced that many times.
    ''' </summary>
    Private Sub riempinumeri()
        ' Any runtime error, including CInt failing on non-numeric combo text, jumps to Errore,
        ' which closes any open readers and the connection before logging.
        On Error GoTo Errore
        Dim objCommandNum As OleDbCommand
        Dim TotFatture As Integer
        Dim objDataReader1 As OleDbDataReader
        Dim objCommand As New OleDbCommand
        Dim strsql As String
        Dim objCommand1 As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim i As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ' OLE DB parameters are positional, so the AddWithValue calls must match the order of the
        ' question marks: year first, then month.
        strsql = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=? AND Mese=?"
        objCommandNum = New OleDbCommand(strsql, objConnection)
        objCommandNum.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommandNum.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
        objDataReader1 = objCommandNum.ExecuteReader
        objDataReader1.Read()

        TotFatture = objDataReader1(0)


        objDataReader1.Close()
        ' The list is cleared before either branch, so numbers from a previously chosen month
        ' never remain.
        ComboBox7.Items.Clear()

        ' With a count of zero the list query is skipped, and the box is disabled and shows a
        ' message instead of a prompt.
        If TotFatture <> 0 Then

            strsql = "SELECT Numero FROM RicevuteFiscali WHERE Anno=? AND Mese=?"

            objCommand1 = New OleDbCommand(strsql, objConnection)
            objCommand1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            objCommand1.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
            objDataReader = objCommand1.ExecuteReader

            ' A count of 3 adds three Numero values, in whatever order the reader returns them,
            ' since the query has no ORDER BY.
            For i = 0 To TotFatture - 1
                objDataReader.Read()
                ComboBox7.Items.Add(objDataReader(0))
            Next
            objDataReader.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True

        Else

            ComboBox7.Text = "Nessuna Ricevuta Fiscale"
            ComboBox7.Enabled = False

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Reached only through On Error; each reader is checked for Nothing and IsClosed because the error
' can happen before it was opened or after it was closed.
Errore:
        If objDataReader1 IsNot Nothing AndAlso Not objDataReader1.IsClosed Then objDataReader1.Close()
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line starts with day/month/year and hour:minute, then gives the error
            ' number, Err.Erl, the form name and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Clearing the error means the caller sees no pending error once this handler has
            ' reported it.
            Err.Clear()
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Only a real month triggers a reload, so the "Selezionare" placeholder in ComboBox9 is never
    ''' handed to CInt by riempinumeri; cancellafattura runs after the number list is rebuilt.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged

        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If

    End Sub

    ''' <summary>
    ''' Every change of the selected receipt number reloads the whole receipt.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        caricadatifattura()

    End Sub

    ''' <summary>
    ''' Runs riempifattura, then uses the success flag to decide whether Button6 is enabled; on
    ''' success it also records the grid's row count and the number of 20-row pages.
    ''' </summary>
    Private Sub caricadatifattura()

        riempifattura()
        If Not riempifatturaRiuscita Then
            Button6.Enabled = False
            Exit Sub
        End If
        NumeroRighe = DataGridView1.RowCount
        ' Subtracting 0.01 before Int keeps exact multiples of 20 from gaining a page: 20 rows
        ' give Int(1.99) = 1, 21 rows give Int(2.04) = 2, 40 rows give Int(2.99) = 2, and an empty
        ' grid gives Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the four VAT rates saved for receipt IDF in column 1 of the first four rows of
    ''' DataGridView2, each followed by "%", and passes the same four values to riempiiva.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)


        ' The connection is left open here; riempifattura, the caller, closes it at the end of its
        ' own work.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objDataReader As OleDbDataReader = Nothing
        Try
            Dim objCommand As OleDbCommand
            Dim strSQL

            ' IDF is an Integer, so it is joined into the SQL unquoted and compared as a number.
            strSQL = "SELECT iva1,iva2,iva3,iva4 FROM IvaRicFisc WHERE IDfattura=" & IDF & ""
            objCommand = New OleDbCommand(strSQL, objConnection)
            objDataReader = objCommand.ExecuteReader

            ' If no IvaRicFisc row exists, Read returns False and reading a column throws, which
            ' moves control to the Catch block and its defaults.
            objDataReader.Read()

            DataGridView2.Rows(0).Cells(1).Value = (objDataReader(0) & "%")
            DataGridView2.Rows(1).Cells(1).Value = (objDataReader(1) & "%")
            DataGridView2.Rows(2).Cells(1).Value = (objDataReader(2) & "%")
            DataGridView2.Rows(3).Cells(1).Value = (objDataReader(3) & "%")

            riempiiva(objDataReader(0), objDataReader(1), objDataReader(2), objDataReader(3))
            objDataReader.Close()


        Catch ex As Exception

            ' The fallback fills the same cells and calls riempiiva with FIVA1 to FIVA4, so the
            ' grid shows four rates whether or not the receipt has its own row.
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            DataGridView2.Rows(0).Cells(1).Value = (CStr(FIVA1) & "%")
            DataGridView2.Rows(1).Cells(1).Value = (CStr(FIVA2) & "%")
            DataGridView2.Rows(2).Cells(1).Value = (CStr(FIVA3) & "%")
            DataGridView2.Rows(3).Cells(1).Value = (CStr(FIVA4) & "%")
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

        End Try

    End Sub

    ''' <summary>
    ''' Loads one receipt into the form, keyed by the ID found from the chosen number and year, and
    ''' calls the customer and row loaders along the way.
    ''' </summary>
    Private Sub riempifattura()

        On Error GoTo Errore
        ' Cleared first, so any exit through Errore leaves the flag False.
        riempifatturaRiuscita = False

        Dim objDataReader4 As OleDbDataReader
        Dim objCommand4 As OleDbCommand
        Dim objCommand2 As OleDbCommand
        Dim objcommand3 As OleDbCommand
        Dim objDataReader1 As OleDbDataReader
        Dim objDataReader3 As OleDbDataReader
        Dim strsql1 As String
        Dim strsql As String
        Dim objDataReader As OleDbDataReader
        Dim objCommand As OleDbCommand
        Dim strsql3 As String
        Dim strsql4 As String
        Dim IDF As Integer

        cancellafattura()

        Dim ARTIVA As Object

        Dim objCommandNum As OleDbCommand
        Dim TotFatture As Integer
        Dim objDataReader12 As OleDbDataReader
        Dim objCommandIVA As OleDbCommand


        Dim objCommand1 As New OleDbCommand
        Dim strsqlNUM As String


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand1.Connection = objConnection

        ' The first row matching number and year is used; the month chosen in ComboBox9 plays no
        ' part here.
        strsqlNUM = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"

        objCommandNum = New OleDbCommand(strsqlNUM, objConnection)
        objCommandNum.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommandNum.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objDataReader12 = objCommandNum.ExecuteReader
        objDataReader12.Read()
        ComboBox4.Text = objDataReader12(0)
        TextBox15.Text = objDataReader12(1)
        TextBox16.Text = objDataReader12(2)
        TextBox17.Text = objDataReader12(3)
        ' Turning the value into a string makes a Null column empty text, and that text later
        ' decides whether the extra fields are shown.
        ARTIVA = (objDataReader12(4)).ToString
        objDataReader12.Close()


        ' A second query on the same keys fetches the ID, which every later lookup uses as the
        ' receipt's key.
        strsqlNUM = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"

        objCommandNum = New OleDbCommand(strsqlNUM, objConnection)
        objCommandNum.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommandNum.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objDataReader12 = objCommandNum.ExecuteReader
        objDataReader12.Read()
        IDF = objDataReader12(0)
        objDataReader12.Close()

        RiempicomboIVA(IDF)

        ' When ARTIVA is empty, ComboBox6 and TextBox13 are left as they were; they are made
        ' visible and filled only when it has text.
        If (ARTIVA <> "") Then

            ' Here the ID is compared as a quoted text literal, so ID 15 is matched against Codice
            ' as '15'.
            strsqlNUM = "SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" & IDF & "'"
            objCommandIVA = New OleDbCommand(strsqlNUM, objConnection)
            objDataReader12 = objCommandIVA.ExecuteReader
            objDataReader12.Read()

            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = objDataReader12(1).ToString
            ComboBox6.Text = objDataReader12(0).ToString

            objDataReader12.Close()

        End If

        ' Reopening guards against a called loader having closed the shared connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strsqlNUM = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"

        objCommand1 = New OleDbCommand(strsqlNUM, objConnection)
        objCommand1.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objDataReader12 = objCommand1.ExecuteReader
        objDataReader12.Read()
        ' GIORNO is not declared in this sub, so the day read here remains available to the rest
        ' of the form.
        GIORNO = objDataReader12(0)
        objDataReader12.Close()

        Dim IsThereRag As Integer = 0

        strsql = "SELECT RagSociale,Cognome,Nome FROM ClienteRicevutaFiscale WHERE Fattura=" & IDF & ""
        objCommand = New OleDbCommand(strsql, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()

        ' Builds the text to select in ComboBox8: with RagSociale "A", Cognome "B" and Nome "C" it
        ' is "A (B C)"; with RagSociale empty it is "B C"; when Cognome is empty it is just "A".
        If objDataReader(0).ToString <> "" And objDataReader(1).ToString <> "" Then
            ComboBox8.SelectedItem = objDataReader(0).ToString & " (" & objDataReader(1).ToString & " " & objDataReader(2).ToString & ")"
        Else
            If objDataReader(0).ToString = "" And objDataReader(1).ToString <> "" Then
                ComboBox8.SelectedItem = objDataReader(1).ToString & " " & objDataReader(2).ToString
            Else
                ComboBox8.SelectedItem = objDataReader(0).ToString
            End If
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The column order in this SELECT drives the mapping below; for example column 5 (CAP)
        ' goes to TextBox3 and column 3 (Via) to TextBox5, so reordering the columns means
        ' remapping the boxes.
        strsql1 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & IDF & ""
        objCommand2 = New OleDbCommand(strsql1, objConnection)
        objDataReader1 = objCommand2.ExecuteReader()

        objDataReader1.Read()
        TextBox20.Text = objDataReader1(0).ToString
        TextBox19.Text = objDataReader1(1).ToString
        TextBox21.Text = objDataReader1(2).ToString
        TextBox3.Text = objDataReader1(5).ToString
        TextBox4.Text = objDataReader1(4).ToString
        TextBox5.Text = objDataReader1(3).ToString
        TextBox7.Text = objDataReader1(6).ToString
        TextBox18.Text = objDataReader1(7).ToString
        TextBox8.Text = objDataReader1(8).ToString
        TextBox9.Text = objDataReader1(9).ToString
        TextBox22.Text = objDataReader1(10).ToString

        objDataReader1.Close()
        ' IsThereRag becomes 1 once the customer row has been read, which is the condition for
        ' calling riempicampicliente.
        IsThereRag = 1

        objDataReader.Close()

        If IsThereRag = 1 Then
            riempicampicliente()
        End If

        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' count(CampoA8) counts only rows whose CampoA8 is not Null, and CampoA7 is matched
        ' against the ID as quoted text.
        strsql3 = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & IDF & "'"

        objcommand3 = New OleDbCommand(strsql3, objConnection)
        objDataReader3 = objcommand3.ExecuteReader()

        objDataReader3.Read()
        TotFatture = objDataReader3(0)

        objDataReader3.Close()


        ' Only the first matching CampoA8 goes to TextBox23; with a count of 0 this sub does not
        ' write TextBox23.
        If TotFatture > 0 Then
            strsql4 = "SELECT CampoA8 FROM Table01 WHERE CampoA7='" & IDF & "'"

            objCommand4 = New OleDbCommand(strsql4, objConnection)
            objDataReader4 = objCommand4.ExecuteReader()

            objDataReader4.Read()
            TextBox23.Text = objDataReader4(0).ToString

            objDataReader4.Close()
        End If
        ' Reached only after every query above has succeeded; caricadatifattura reads the flag to
        ' enable Button6.
        riempifatturaRiuscita = True


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Closes each reader still open and the connection, then clears the error; riempifatturaRiuscita
' stays False because the assignment to True was never reached.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objDataReader12 IsNot Nothing AndAlso Not objDataReader12.IsClosed Then objDataReader12.Close()
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objDataReader1 IsNot Nothing AndAlso Not objDataReader1.IsClosed Then objDataReader1.Close()
            If objDataReader3 IsNot Nothing AndAlso Not objDataReader3.IsClosed Then objDataReader3.Close()
            If objDataReader4 IsNot Nothing AndAlso Not objDataReader4.IsClosed Then objDataReader4.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Err.Clear()
            Exit Sub
        End If

    End Sub


End Class
