' These form routines fill the form's combo boxes from a MySQL database through the shared
' objConnection: VAT codes from ARTIVA, receipt years from RicevuteFiscali, internal codes from
' Materiale and customer names from Anagrafica, while riempiiva loads four values passed in by the
' caller. Each database routine opens the connection if it is closed and runs a count(*) query. It
' then reads exactly that many rows from a second query and closes the connection at the end, so
' callers cannot expect it to stay open. riempianni, riempicodici and riempicomboclienti catch
' errors with On Error GoTo, show a message box and append a line to Error.log in the startup
' folder. riempicomboclienti also stores each customer ID in CLIENTE at the same index as its
' combo entry.
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Appends ARTIVA values to ComboBox6 without clearing it, so each call adds the rows again.
    ''' There is no error handler, so a database error reaches the caller.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmdSelect As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim ARTIVA1 As String
        Dim nrecord As Integer
        Dim objReader1 As MySqlDataReader
        Dim cmdSelect1 As MySqlCommand
        Dim sSQL
        ' The count fixes how many times the loop below calls Read. Rows inserted between the two
        ' queries are not read.
        sSQL = "SELECT count(*) FROM ARTIVA "
        cmdSelect1 = New MySqlCommand(sSQL, objConnection)
        objReader1 = cmdSelect1.ExecuteReader
        objReader1.Read()
        nrecord = objReader1.Item(0)
        objReader1.Close()

        sSQL = "SELECT ARTIVA FROM ARTIVA "
        cmdSelect = New MySqlCommand(sSQL, objConnection)
        objReader = cmdSelect.ExecuteReader
        If nrecord > 0 Then
            For i = 0 To nrecord - 1
                objReader.Read()
                ARTIVA1 = objReader.Item(0).ToString()
                ComboBox6.Items.Add(ARTIVA1)
            Next
            objReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Delegates to riempianni, which fills ComboBox1 with years.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    ''' <summary>
    ''' Fills ComboBox1 with the distinct Anno values of RicevuteFiscali. For example, receipts in
    ''' years A, A and B give a count of 2 and two entries, A and B.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo Err_
        Dim cmdSelect As MySqlCommand
        Dim cmdSelect1 As MySqlCommand
        Dim cmdSelect2 As MySqlCommand
        Dim objReader1 As MySqlDataReader
        Dim objReader2 As MySqlDataReader
        Dim sSQL As String
        cmdSelect1 = New MySqlCommand
        Dim nrecord As Integer
        Dim objReader As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmdSelect1.Connection = objConnection
        sSQL = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) as T1"
        cmdSelect = New MySqlCommand(sSQL, objConnection)
        objReader = cmdSelect.ExecuteReader
        objReader.Read()
        nrecord = objReader.Item(0)
        objReader.Close()
        ' The list is cleared before the count is checked, so years from an earlier call are gone
        ' even when nothing is found.
        Me.ComboBox1.Items.Clear()
        ' With no receipts, the combo shows a placeholder text and is disabled, so no year can be
        ' picked.
        If nrecord <> 0 Then
            sSQL = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) as T1"
            cmdSelect2 = New MySqlCommand(sSQL, objConnection)
            objReader2 = cmdSelect2.ExecuteReader
            For i = 0 To nrecord - 1
                objReader2.Read()
                Me.ComboBox1.Items.Add(objReader2.Item(0))
            Next
            objReader2.Close()
            Me.ComboBox1.Text = "Selezionare un Anno."
            Me.ComboBox1.Enabled = True
        Else
            Me.ComboBox1.Text = "Nessuna ric. fisc. emessa"
            Me.ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' On the normal path this logs the same way as the handler below, if Err.Number is still
        ' set.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\" & "Error.log"
            ' Each log line is day/month/year, then "Ora:" with hour:minute, then the error
            ' number, Erl, form name and description. Hour and minute are not zero-padded, so 9:05
            ' is written as 9:5.
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
' An error jumps past the normal close, so the handler closes the connection itself before
' reporting.
Err_:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clears ComboBox5 and loads every CodInterno from Materiale, in whatever order the server
    ''' returns them.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Err_
        Dim objReader As MySqlDataReader
        Dim cmdSelect As MySqlCommand
        Me.ComboBox5.Items.Clear()
        Dim sSQL As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim nrecord As Integer
        sSQL = "SELECT count(*) FROM Materiale"
        cmdSelect = New MySqlCommand(sSQL, objConnection)
        objReader = cmdSelect.ExecuteReader
        objReader.Read()
        nrecord = objReader.Item(0)
        objReader.Close()
        Dim objReader1 As MySqlDataReader
        Dim cmdSelect1 As MySqlCommand
        ' The second query runs only when the count is positive. An empty table leaves ComboBox5
        ' empty.
        If nrecord > 0 Then
            sSQL = "SELECT CodInterno FROM Materiale"
            cmdSelect1 = New MySqlCommand(sSQL, objConnection)
            objReader1 = cmdSelect1.ExecuteReader()
            For i = 0 To nrecord - 1
                objReader1.Read()
                Me.ComboBox5.Items.Add(objReader1.Item(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
' Same handling as in riempianni: close the connection, show a message, append to Error.log,
' leave.
Err_:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The parameters are untyped, so any value is accepted and added as given. Combo positions 0
    ''' to 3 match FIVA1 to FIVA4, which other code can read back.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        Me.ComboBox3.Items.Clear()
        Me.ComboBox3.Items.Add(iva1)
        Me.ComboBox3.Items.Add(iva2)
        Me.ComboBox3.Items.Add(iva3)
        Me.ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox8 from Anagrafica and keeps CLIENTE parallel to it, so a selected combo
    ''' index maps to a customer ID.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Err_
        Dim objReader As MySqlDataReader
        Dim sSQL As String
        Dim cmdSelect As MySqlCommand
        Me.ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim nrecord As Integer
        sSQL = "SELECT count(*) FROM Anagrafica"
        cmdSelect = New MySqlCommand(sSQL, objConnection)
        objReader = cmdSelect.ExecuteReader
        objReader.Read()
        nrecord = objReader.Item(0)
        objReader.Close()
        Dim objReader1 As MySqlDataReader
        Dim cmdSelect1 As MySqlCommand
        If nrecord > 0 Then
            ' The ORDER BY fixes the order of the combo entries. Because CLIENTE is filled in the
            ' same loop, its indexes follow the same order.
            sSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            cmdSelect1 = New MySqlCommand(sSQL, objConnection)
            objReader1 = cmdSelect1.ExecuteReader()
            For i = 0 To nrecord - 1
                objReader1.Read()
                ' Display rule: with both RagioneSociale and Cognome set, it shows "RagioneSociale
                ' (Cognome Nome)". With RagioneSociale empty and Cognome set, it shows "Cognome
                ' Nome". Otherwise it shows RagioneSociale alone, which may be empty. For example,
                ' "", "R", "N" gives "R N".
                If objReader1.Item(1).ToString() <> "" And objReader1.Item(2).ToString() <> "" Then
                    Me.ComboBox8.Items.Add((objReader1.Item(1).ToString() & " (" & objReader1.Item(2).ToString() & " " & objReader1.Item(3).ToString()) & ")")
                ElseIf objReader1.Item(1).ToString() = "" And objReader1.Item(2).ToString() <> "" Then
                    Me.ComboBox8.Items.Add((objReader1.Item(2).ToString() & " " & objReader1.Item(3).ToString()))
                Else
                    Me.ComboBox8.Items.Add(objReader1.Item(1).ToString())
                End If
                ' CLIENTE needs at least nrecord slots. An index out of range raises an error that
                ' jumps to Err_, leaving the combo partly filled.
                CLIENTE(i) = objReader1.Item(0)
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
' Same handling as in the other routines: close the connection, show a message, append to
' Error.log, leave.
Err_:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
End Class
