' Fills the quote form's combo boxes from an OLE DB database: years that have quotes, internal
' material codes, VAT rates and clients. It also loads the selected client's details into the text
' boxes. Each database routine opens the shared objConnection if it is closed, counts the rows,
' reads exactly that many rows and closes the connection. Errors jump to a handler that shows a
' message and appends a line to Error.log in the startup folder. The client list fills ComboBox8
' in step with the CLIENTE array, so riempidaticlienti can turn a combo index into an Anagrafica
' ID. The print preview sizes its page count at 20 grid rows per page.
Imports System.IO
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports excel = Microsoft.Office.Interop.Excel
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox1 with the distinct years in Preventivi. When there are no years, the combo is
    ''' disabled and shows a message instead of a prompt.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo gestione
        Dim objCommand As OleDbCommand
        Dim iCount As Integer
        Dim objReader As OleDbDataReader
        Dim objCommand2 As New OleDbCommand
        Dim Query As String
        Dim Query2 As OleDbCommand
        Dim objReader2 As OleDbDataReader
        Dim i, j, k As Integer
        ' The connection is opened only when closed, but the method always closes it at the end,
        ' so it leaves the connection closed even if the caller had it open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'inizializzo l'objCommand2
        objCommand2.Connection = objConnection
        'verifica che non ci siano records
        Query = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi)"
        objCommand = New OleDbCommand(Query, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' count(*) returns a single row, so one Read is enough; the value in Item(0) is converted
        ' to Integer on assignment.
        iCount = objReader.Item(0)
        objReader.Close()
        'tolgo tutte le righe della combobox per svuotarla
        ComboBox1.Items.Clear()
        ' se ci sono elementi nella tabella completo la combobox
        If iCount <> 0 Then
            Query = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi)"
            Query2 = New OleDbCommand(Query, objConnection)
            objReader2 = Query2.ExecuteReader
            ' The loop runs exactly iCount times and does not check Read's return value, so it
            ' depends on the second query returning as many rows as the count.
            For i = 0 To iCount - 1
                objReader2.Read()
                ComboBox1.Items.Add(objReader2.Item(0))
            Next i
            objReader2.Close()
            ' Sets placeholder text that is not one of the added items, to prompt the user to pick
            ' a year.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuno preventivo emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub  ' In order to skip the error handler routine  
gestione:
        ' Unexpected error. Log it and inform the user  
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCr & vbLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line is built by hand as day/month/year Ora:hour:minute, with no zero
            ' padding, so 9:05 is written as 9:5.
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & _
            System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & _
            System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        End If

    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with the CodInterno of every Materiale row, in no set order, using the same
    ''' count-then-read pattern; with zero rows the combo just stays empty.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo gestione
        Dim iCount As Integer
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim objCommand2 As New OleDbCommand
        Dim Query As String
        Dim Query2 As OleDbCommand
        Dim objReader2 As OleDbDataReader
        Dim i, j, k As Integer

        'tolgo tutte le righe della combobox per svuotarla
        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'verifica che non ci siano records
        Query = "SELECT count(*) FROM Materiale"
        objCommand = New OleDbCommand(Query, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        iCount = objReader.Item(0)
        objReader.Close()

        ' se ci sono elementi nelle tabelle completo le rispettive combobox
        If iCount > 0 Then
            Query = "SELECT CodInterno FROM Materiale"
            Query2 = New OleDbCommand(Query, objConnection)
            objReader2 = Query2.ExecuteReader
            For i = 0 To iCount - 1
                objReader2.Read()
                ComboBox5.Items.Add(objReader2.Item(0))
            Next i
            objReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub  ' In order to skip the error handler routine  
gestione:
        ' Unexpected error. Log it and inform the user  
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCr & vbLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & _
            System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & _
            System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        End If

    End Sub

    ''' <summary>
    ''' The parameters are untyped, so any value is accepted and added as it is. Items are added in
    ''' order, so index 0 of ComboBox3 is iva1, and so on.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        'riempie la combobox con le 4 aliquote iva presenti nella tabella configurazione
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        'recupero i valori delle aliquote per poi confrontarle con il valore dell'imponibile della fattura.  
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4

    End Sub

    ''' <summary>
    ''' Fills ComboBox8 with one label per Anagrafica row, sorted by company name, surname and first
    ''' name. The matching ID is stored at the same position in CLIENTE.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo gestione
        Dim iCount As Integer
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim objCommand2 As New OleDbCommand
        Dim Query As String
        Dim Query2 As OleDbCommand
        Dim objReader2 As OleDbDataReader
        Dim i, j As Integer

        'tolgo tutte le righe della combobox per svuotarla
        ComboBox8.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'verifica che non ci siano records
        Query = "SELECT count(*) FROM Anagrafica"
        objCommand = New OleDbCommand(Query, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        iCount = objReader.Item(0)
        objReader.Close()

        ' se ci sono elementi nelle tabelle completo le rispettive combobox
        If iCount > 0 Then
            Query = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Query2 = New OleDbCommand(Query, objConnection)
            objReader2 = Query2.ExecuteReader
            For i = 0 To iCount - 1
                objReader2.Read()
                'combino il comobox client con ragione sociale, nome e cognome se la ragione sociale non è vuota
                If objReader2.Item(1).ToString <> "" And objReader2.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objReader2.Item(1).ToString & " (" & objReader2.Item(2).ToString & " " & objReader2.Item(3).ToString & ")")
                    ' se la ragione sociale è vuota combino con quello che c'è , ovvero cognome, nome
                ElseIf objReader2.Item(1).ToString = "" And objReader2.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objReader2.Item(2).ToString & " " & objReader2.Item(3).ToString)
                Else
                    ComboBox8.Items.Add(objReader2.Item(1).ToString)
                End If
                ' Keeps CLIENTE parallel to the combo items, so CLIENTE(SelectedIndex) is the
                ' selected client's ID. CLIENTE must hold at least iCount elements; otherwise the
                ' error handler runs.
                CLIENTE(i) = objReader2.Item(0)
            Next i
            objReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub  ' In order to skip the error handler routine  
gestione:
        ' Unexpected error. Log it and inform the user  
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCr & vbLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & _
            System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & _
            System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        End If

    End Sub
    ''' <summary>
    ''' Looks up the client whose ID is at the selected ComboBox8 index and copies fixed column
    ''' positions into the text boxes. It then finds the ID of the quote chosen in ComboBox7
    ''' (number) and ComboBox1 (year). Finally it reads that quote's Intestazione from
    ''' ClientePreventivo to set the radio buttons.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo gestione
        Dim objCommand, objCommand2, objCommand3 As OleDbCommand
        Dim objReader, objReader2, objReader3 As OleDbDataReader
        Dim CodCliente As Integer
        Dim Query As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' With no client selected, SelectedIndex is -1, indexing CLIENTE fails and the error
        ' handler runs.
        Query = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommand = New OleDbCommand(Query, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' The Item(n) values are column ordinals, so changing the column order of Anagrafica
        ' changes which field lands in each text box.
        TextBox20.Text = objReader.Item(1).ToString
        TextBox19.Text = objReader.Item(2).ToString
        TextBox21.Text = objReader.Item(3).ToString
        TextBox5.Text = objReader.Item(7).ToString
        TextBox4.Text = objReader.Item(8).ToString
        TextBox3.Text = objReader.Item(9).ToString
        TextBox7.Text = objReader.Item(10).ToString
        TextBox18.Text = objReader.Item(11).ToString
        TextBox8.Text = objReader.Item(17).ToString
        TextBox9.Text = objReader.Item(4).ToString
        ' TextBox6 shows the client's database ID rather than a column read from the row.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objReader.Item(31).ToString
        objReader.Close()
        ' temporaneamente memorizzo in codcliente il numero della fattura selezionata
        Query = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        objCommand2 = New OleDbCommand(Query, objConnection)
        ' OleDb binds ? placeholders by position, not by name, so Numero must be added before Anno
        ' to match the query.
        objCommand2.Parameters.AddWithValue("Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("Anno", ComboBox1.Text)
        objReader2 = objCommand2.ExecuteReader
        objReader2.Read()
        ' If no quote matches that number and year, Read returns False, reading Item(0) throws and
        ' the handler runs; the client fields filled above stay as they are.
        CodCliente = CInt(objReader2.Item(0))
        objReader2.Close()
        'vedo se è attivo il radiobutton con l'intestazione RID o Fiduciaria
        Query = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & CodCliente & ""
        objCommand3 = New OleDbCommand(Query, objConnection)
        objReader3 = objCommand3.ExecuteReader
        objReader3.Read()
        ' Only "R" checks RadioButton1; any other value, including an empty one, checks
        ' RadioButton2.
        If objReader3.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objReader3.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub  ' In order to skip the error handler routine  
gestione:
        ' Unexpected error. Log it and inform the user  
        If Err.Number <> 0 Then
            ' Closes the connection before reporting, so a failure partway through does not leave
            ' it open.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCr & vbLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & _
            System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & _
            System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        End If
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' With an empty grid, the preview still gets one page and zero rows to print.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Rounds up by subtracting 0.01 before truncating. For example, 20 rows gives Int(1 +
            ' 1 - 0.01) = 1 page, 21 rows gives Int(1 + 1.05 - 0.01) = 2 pages, and 40 rows gives
            ' 2 pages.
            NumPagine = Microsoft.VisualBasic.Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
        End If
        ' A new dialog is created on every click and disposed once ShowDialog returns, so no
        ' preview state carries over between clicks.
        PrintPreviewDialog1 = New PrintPreviewDialog()
        With PrintPreviewDialog1
            .Document = PrintDocument1
        End With
        ' The printer name comes from the main form's TextBox8 when it is filled in; otherwise the
        ' document's current printer is kept.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()

    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Discards every typed character, so the rate can only be chosen from the list.
        e.Handled = True
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reloads the client details for the current selection.
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 is enabled only when the grid has rows and ComboBox4 has text; And evaluates
        ' both sides.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Toggling the checkbox reloads the client details and the heading radio buttons for the
        ' current selections.
        riempidaticlienti()
    End Sub
End Class
