' Loads lookup lists from a MySQL database into the form's combo boxes: the distinct years of
' Preventivi, internal material codes and clients. It then shows the chosen client's details and
' opens the print preview. Each loader opens the shared objConnection if it is closed, counts rows
' first, reads exactly that many rows from a second query, and closes the connection again.
' riempicomboclienti builds the CLIENTE array that maps each combo item to its client ID, so it
' must run before riempidaticlienti. Errors jump through On Error GoTo to a handler that shows a
' message and appends a line to Error.log in the startup folder.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.Math

Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox1 with each distinct year found in Preventivi; when there is none it disables
    ''' the combo and shows a message as its text instead.
    ''' </summary>
    Private Sub riempianni()

        On Error GoTo errore1

        Dim Sql As String
        Dim objCmd As MySqlCommand
        Dim objDr As MySqlDataReader
        Dim num As Integer
        Dim cn As MySqlCommand
        Dim objCmd1 As MySqlCommand
        Dim objDr1 As MySqlDataReader
        Dim i As Integer

        cn = New MySqlCommand
        ' Opens the shared connection only when it is closed; the block after the fill closes it
        ' again, so it does not stay open between loaders.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cn.Connection = objConnection

        ' Measures the number of year in the preventivi table
        sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi) AS t"
        objCmd = New MySqlCommand(sql, objConnection)
        objDr = objCmd.ExecuteReader
        objDr.Read()
        ' num drives the loop below, which calls Read once per counted year: two distinct years
        ' give num = 2 and two reads.
        num = objDr.Item(0)
        objDr.Close()
        ComboBox1.Items.Clear()
        ' If there is at least one preventivo, fill the Combobox with the year of preventivo
        If num <> 0 Then
            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi) AS t"
            objCmd1 = New MySqlCommand(sql, objConnection)
            objDr1 = objCmd1.ExecuteReader
            For i = 0 To num - 1
                objDr1.Read()
                ComboBox1.Items.Add((objDr1.Item(0)))
            Next
            objDr1.Close()
            ' The prompt is only display text, not an item, so picking it is not possible and the
            ' item list holds years only.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuno preventivo emesso"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' This label is reached on normal completion too; Err.Number is 0 then, so the message and log
' line are produced only after an error.
errore1:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with CodInterno of every Materiale row, using the same count-then-read
    ''' pattern; with an empty table the combo is just left cleared.
    ''' </summary>
    Private Sub riempicodici()

        On Error GoTo errore1

        Dim objCmd1 As MySqlCommand
        Dim objDr1 As MySqlDataReader
        Dim answ As Integer
        Dim sql As String
        Dim objCmd4 As MySqlCommand
        Dim objDr4 As MySqlDataReader
        Dim i As Integer

        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Conta gli elementi di materiale
        sql = "SELECT count(*) FROM Materiale"
        objCmd1 = New MySqlCommand(sql, objConnection)
        objDr1 = objCmd1.ExecuteReader
        objDr1.Read()
        answ = objDr1.Item(0)
        objDr1.Close()
        ' Se esiste almeno un elemento di materiale lo inserisce nel combobox
        If answ > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            objCmd4 = New MySqlCommand(sql, objConnection)
            objDr4 = objCmd4.ExecuteReader
            ' No ORDER BY is given, so the codes appear in the order the server returns them.
            For i = 0 To answ - 1
                objDr4.Read()
                ComboBox5.Items.Add((objDr4.Item(0)))
            Next
            objDr4.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore1:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Parameters are untyped, so any values are accepted; all four are added in order, even
    ''' duplicates, and copies are kept in the form fields FIVA1 to FIVA4. No database access and no
    ''' error handler here.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)

        'Svuota combo iva
        ComboBox3.Items.Clear()

        'Inietta i valori  passati della partita iva nel combobox
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)

        ' Valorizza le variabili locali (alla form)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4

    End Sub
    ''' <summary>
    ''' Fills ComboBox8 with one display label per Anagrafica row, sorted by RagioneSociale,
    ''' Cognome, Nome, and fills CLIENTE in the same loop so that CLIENTE(i) is the ID of combo item
    ''' i.
    ''' </summary>
    Private Sub riempicomboclienti()

        On Error GoTo errore1

        Dim objCmd As MySqlCommand
        Dim objDr As MySqlDataReader
        Dim answ As Integer
        Dim sql As String
        Dim i As Integer

        ComboBox8.Items.Clear()

        ' Fornisce il codice cliente e ragione sociale e li inserisce nel combobox
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sql = "SELECT count(*) FROM Anagrafica"
        objCmd = New MySqlCommand(sql, objConnection)
        objDr = objCmd.ExecuteReader
        objDr.Read()
        answ = objDr.Item(0)
        objDr.Close()

        'Se ci sono clienti   
        If answ > 0 Then
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            objCmd = New MySqlCommand(sql, objConnection)
            objDr = objCmd.ExecuteReader
            For i = 0 To answ - 1
                objDr.Read()
                ' Label rule: ragione sociale A with cognome B and nome C gives "A (B C)"; empty A
                ' with B gives "B C"; an empty B gives A alone, which may itself be empty.
                If objDr.Item(1).ToString <> "" And objDr.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objDr.Item(1).ToString & " (" & objDr.Item(2).ToString & " " & objDr.Item(3).ToString & ")")
                ElseIf objDr.Item(1).ToString = "" And objDr.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objDr.Item(2).ToString & " " & objDr.Item(3).ToString)
                Else
                    ComboBox8.Items.Add(objDr.Item(1).ToString)
                End If
                'Riempie codice cliente    
                CLIENTE(i) = objDr.Item(0)
            Next
            objDr.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore1:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Shows the details of the client selected in ComboBox8 and marks the radio buttons from the
    ''' heading stored for the preventivo chosen by number (ComboBox7) and year (ComboBox1).
    ''' </summary>
    Private Sub riempidaticlienti()

        On Error GoTo errore1

        Dim objCmd As MySqlCommand
        Dim objDr As MySqlDataReader
        Dim Sql As String
        Dim objCmd1 As MySqlCommand
        Dim objDr1 As MySqlDataReader
        Dim answ1 As Integer
        Dim objCmd2 As MySqlCommand
        Dim objDr2 As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Query the client info in DB and fill the appropriate TextBox
        Sql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""

        objCmd = New MySqlCommand(Sql, objConnection)
        objDr = objCmd.ExecuteReader
        ' If no row matches, the first Item access raises an error; the fields below are read by
        ' column position, so the Anagrafica column order must not change.
        objDr.Read()
        TextBox20.Text = (objDr.Item(1).ToString) ' RagioneSociale
        TextBox19.Text = (objDr.Item(2).ToString) ' Cognome
        TextBox21.Text = (objDr.Item(3).ToString) ' Nome
        TextBox5.Text = (objDr.Item(7).ToString) ' Indirizzo
        TextBox4.Text = (objDr.Item(8).ToString) ' Citta
        TextBox3.Text = (objDr.Item(9).ToString) ' CodPostale
        TextBox7.Text = (objDr.Item(10).ToString) ' Zona
        TextBox18.Text = (objDr.Item(11).ToString) ' P.IVA
        TextBox8.Text = (objDr.Item(17).ToString) ' CF
        TextBox9.Text = (objDr.Item(4).ToString) ' Cod Interno
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = (objDr.Item(31).ToString) '  IVA (Tipo 0 Attiva, 1 Esente, 2 Esportazione, 3 CEE, 4 Altro)

        objDr.Close()

        '******************************************************'
        '''' DICIAMO SE CLIENTE E' UNA FATTURA O UN RIEPILOGO'''
        '******************************************************'
        ' Mostra se preventivo è ad un privato o ad un'azienda
        ' Get the ID of the preventivo
        Sql = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCmd1 = New MySqlCommand(Sql, objConnection)
        objCmd1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objDr1 = objCmd1.ExecuteReader
        objDr1.Read()
        answ1 = objDr1.Item(0)
        objDr1.Close()

        Sql = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & answ1 & ""
        objCmd2 = New MySqlCommand(sql, objConnection)
        objDr2 = objCmd2.ExecuteReader
        objDr2.Read()
        ' An Intestazione of "R" checks RadioButton1; any other value checks RadioButton2.
        If objDr2.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objDr2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore1:
        If Err.Number <> 0 Then
            ' Before reporting, the open readers and the connection are closed, because the shared
            ' connection accepts only one open reader at a time and a later loader would otherwise
            ' fail.
            If objDr1 IsNot Nothing AndAlso Not objDr1.IsClosed Then objDr1.Close()
            If objDr2 IsNot Nothing AndAlso Not objDr2.IsClosed Then objDr2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Works out the page count for 20 grid rows per page and opens the print preview of
    ''' PrintDocument1.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click

        If DataGridView1.Rows.Count = 0 Then ' Se non c'e' almeno una pagina, la forza

            NumPagine = 1
            NumeroRighe = 0

        Else

            NumeroRighe = DataGridView1.Rows.Count
            ' Subtracting 0.01 stops exact multiples from adding a page: 20 rows give Int(1.99) =
            ' 1, 21 rows give Int(2.04) = 2, and 40 rows give Int(2.99) = 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

        End If

        ' A new dialog is created for each click and disposed once ShowDialog returns; the printer
        ' named in Principale.TextBox8 is used only when that text is not empty.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then 'Predefined Printer
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()

    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress

        ' Marking every key press as handled keeps typed characters out of ComboBox3, so its value
        ' comes only from the list.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Discards typed characters in the same way as ComboBox3_KeyPress.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        e.Handled = True

    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        e.Handled = True

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Show opens ModCliente without blocking this form.
        ModCliente.Show()

    End Sub
    ''' <summary>
    ''' Reloads the client details; Button6 is enabled only when the grid has rows and ComboBox4 has
    ''' text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Button3.Enabled = True

        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        ' Any change of CheckBox1 reloads the client details from the database.
        riempidaticlienti()

    End Sub

End Class
