' Loads the ModDDT form's combo boxes and detail fields from an OleDb database, and handles a few
' of its events. The database loaders (riempianni, riempicodici, riempicomboclienti and
' riempidaticlienti) share objConnection: each opens it if closed, runs its queries and closes it
' again. riempicomboclienti stores each supplier row's ID in CLIENTE at the same index as its
' ComboBox8 entry, and riempidaticlienti uses ComboBox8.SelectedIndex to fetch that record, so the
' list must be filled first. Any error shows a message box and is appended to Error.log in the
' application startup folder. Button7_Click works out the page count and opens a print preview.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop


Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox1 with the distinct Anno values found in DDT, or disables it when there are
    ''' none.
    ''' </summary>
    Private Sub riempianni()
        Dim objCommand As OleDbCommand
        Dim NumeroRecords As Integer
        Dim objDataReader As OleDbDataReader
        Dim tempvar As OleDbCommand
        Dim strSQL As String
        Dim objCommand1 As OleDbCommand
        Dim objDataReader1 As OleDbDataReader

        Try
            tempvar = New OleDbCommand
            'conessione al database
            If objConnection.State = ConnectionState.Closed Then
                ' Open is called only when the connection is closed, because opening an already
                ' open connection throws.
                objConnection.Open()
            Else
            End If

            tempvar.Connection = objConnection


            ' The inner SELECT DISTINCT gives one row per year, so the outer count is the number
            ' of distinct years, not the number of DDT rows.
            strSQL = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT)"
            objCommand = New OleDbCommand(strSQL, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            NumeroRecords = objDataReader.Item(0)
            objDataReader.Close()

            ' Clearing first keeps repeated calls from stacking duplicate years in the list.
            ComboBox1.Items.Clear()


            If NumeroRecords <> 0 Then 'controlla che ci sia almeno un DDT a magazzino
                strSQL = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT)"

                objCommand1 = New OleDbCommand(strSQL, objConnection)
                objDataReader1 = objCommand1.ExecuteReader
                Dim I As Integer
                ' Reads exactly NumeroRecords rows, so the list query must return as many rows as
                ' the count query did; a shorter result makes Read return False and Item throw,
                ' which lands in the Catch.
                For I = 0 To NumeroRecords - 1
                    objDataReader1.Read()
                    ComboBox1.Items.Add(objDataReader1.Item(0)) 'aggiunge un anno in elenco
                Next
                objDataReader1.Close()
                ' The prompt text is not one of the items, so SelectedIndex stays -1 until the
                ' user picks a year.
                ComboBox1.Text = "Selezionare un Anno."    'inizializza comboanni
                ComboBox1.Enabled = True
            Else
                ComboBox1.Text = "Nessun DDT emesso"    'inizializza comboanni
                ComboBox1.Enabled = False
            End If

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            Else
            End If


            ' Reports only when the Err object already carries a nonzero number at the end of the
            ' normal path.
            If Err.Number Then
                ' The log line writes day/month/year and hour:minute without zero padding, so
                ' minute 7 appears as ":7" rather than ":07".
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                'scrive nel file di log del programma il messaggio d'errore
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            ' In a Catch block the VB runtime fills Err from the caught exception, so the same
            ' message and log entry are produced whenever that number is nonzero.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                'scrive nel file di log del programma il messaggio d'errore
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills ComboBox5 with every CodInterno in Materiale, in the order the database returns them.
    ''' </summary>
    Private Sub riempicodici()
        Dim objCommand As OleDbCommand
        Dim NumeroRecords As Integer
        Dim objDataReader As OleDbDataReader
        Dim tempvar As OleDbCommand
        Dim strSQL As String
        Dim objCommand1 As OleDbCommand
        Dim objDataReader1 As OleDbDataReader

        Try
            'conessione al database

            ComboBox5.Items.Clear()


            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            Else
            End If

            strSQL = "SELECT count(*) FROM Materiale"
            objCommand = New OleDbCommand(strSQL, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            NumeroRecords = objDataReader.Item(0)
            objDataReader.Close()
            ' With an empty table the second query is skipped and the combo is left empty but
            ' enabled.
            If NumeroRecords > 0 Then
                strSQL = "SELECT CodInterno FROM Materiale"
                objCommand1 = New OleDbCommand(strSQL, objConnection)
                objDataReader1 = objCommand1.ExecuteReader
                Dim i As Integer
                ' Like the year loop, this assumes the list query returns exactly the counted
                ' number of rows.
                For i = 0 To NumeroRecords - 1
                    objDataReader1.Read()
                    ComboBox5.Items.Add(objDataReader1.Item(0))
                Next
                objDataReader1.Close()
            End If


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            Else
            End If

            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                'scrive nel file di log del programma il messaggio d'errore
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                'scrive nel file di log del programma il messaggio d'errore
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with a fixed list and selects "Esente". The list is not cleared, so each
    ''' call appends the four entries again.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
        ComboBox3.SelectedItem = "Esente"
    End Sub

    ''' <summary>
    ''' Fills ComboBox8 with one label per Fornitori row and records each row's ID in CLIENTE under
    ''' the same index. This is the mapping riempidaticlienti relies on.
    ''' </summary>
    Private Sub riempicomboclienti()
        Dim objCommand As OleDbCommand
        Dim NumeroRecords As Integer
        Dim objDataReader As OleDbDataReader
        Dim tempvar As OleDbCommand
        Dim strSQL As String
        Dim objCommand1 As OleDbCommand
        Dim objDataReader1 As OleDbDataReader

        Try
            'conessione al database

            ComboBox8.Items.Clear()


            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            Else
            End If

            strSQL = "SELECT count(*) FROM Fornitori"
            objCommand = New OleDbCommand(strSQL, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            NumeroRecords = objDataReader.Item(0)
            objDataReader.Close()
            If NumeroRecords > 0 Then
                ' The ORDER BY fixes the order of the combo entries, and with it the index each ID
                ' takes in CLIENTE.
                strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
                objCommand1 = New OleDbCommand(strSQL, objConnection)
                objDataReader1 = objCommand1.ExecuteReader
                Dim i As Integer
                For i = 0 To NumeroRecords - 1
                    objDataReader1.Read()
                    ' Label rules: RagioneSociale "X", Cognome "Y", Nome "Z" gives "X (Y Z)"; an
                    ' empty RagioneSociale gives "Y Z"; an empty Cognome gives just the
                    ' RagioneSociale.
                    If objDataReader1.Item(1).ToString <> "" And objDataReader1.Item(2).ToString <> "" Then
                        'il prevalente è la ragione sociale per i clienti attivi
                        ComboBox8.Items.Add(objDataReader1.Item(1).ToString & " (" & objDataReader1.Item(2).ToString & " " & objDataReader1.Item(3).ToString & ")")
                    ElseIf objDataReader1.Item(1).ToString = "" And objDataReader1.Item(2).ToString <> "" Then
                        'qui il prevalente è il cognome nome in mancanza di ragione sociale
                        ComboBox8.Items.Add(objDataReader1.Item(2).ToString & " " & objDataReader1.Item(3).ToString)
                    Else
                        ' When both RagioneSociale and Cognome are empty, an empty label is still
                        ' added, so the combo index stays aligned with CLIENTE.
                        ComboBox8.Items.Add(objDataReader1.Item(1).ToString)
                    End If

                    ' Written for every row, whichever label branch ran, so CLIENTE(i) is always
                    ' the ID behind ComboBox8 entry i.
                    CLIENTE(i) = objDataReader1.Item(0)

                Next
                objDataReader1.Close()
            End If


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            Else
            End If

            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                'scrive nel file di log del programma il messaggio d'errore
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                'scrive nel file di log del programma il messaggio d'errore
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected supplier's details, then sets the header choice from the ClienteDDT row
    ''' linked to the DDT chosen by number (ComboBox7) and year (ComboBox1).
    ''' </summary>
    Private Sub riempidaticlienti()
        Dim objCommand, objCommand1, objCommand2 As OleDbCommand
        Dim objDataReader, objDataReader1, objDataReader2 As OleDbDataReader
        Dim idclientddt As Integer

        Try
            'conessione al database

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            Else
            End If

            Dim strSQL As String
            ' With no selection, SelectedIndex is -1, so CLIENTE(-1) throws and the Catch reports
            ' it.
            strSQL = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            objCommand = New OleDbCommand(strSQL, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            ' SELECT * is read by column position, so these ordinals depend on the physical column
            ' order of Fornitori; inserting or moving a column shifts every field.
            TextBox20.Text = objDataReader.Item(1).ToString
            TextBox19.Text = objDataReader.Item(2).ToString
            TextBox21.Text = objDataReader.Item(3).ToString
            TextBox3.Text = objDataReader.Item(7).ToString
            TextBox4.Text = objDataReader.Item(8).ToString
            TextBox5.Text = objDataReader.Item(9).ToString
            TextBox7.Text = objDataReader.Item(10).ToString
            TextBox18.Text = objDataReader.Item(11).ToString
            TextBox8.Text = objDataReader.Item(17).ToString
            TextBox9.Text = objDataReader.Item(4).ToString
            ' Shows the record ID taken from CLIENTE rather than from the reader.
            TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
            TextBox22.Text = objDataReader.Item(31).ToString
            objDataReader.Close()

            ' OleDb binds ? placeholders by position and ignores parameter names, so the
            ' AddWithValue calls must stay in the order Numero, Anno.
            strSQL = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
            objCommand1 = New OleDbCommand(strSQL, objConnection)
            objCommand1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            objCommand1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objDataReader1 = objCommand1.ExecuteReader
            objDataReader1.Read()
            ' If no DDT matches the number and year, Read returns False and Item throws, so the
            ' method stops in the Catch and the radio buttons are left unchanged.
            idclientddt = objDataReader1.Item(0)
            objDataReader1.Close()

            strSQL = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & idclientddt & ""
            objCommand2 = New OleDbCommand(strSQL, objConnection)
            objDataReader2 = objCommand2.ExecuteReader
            objDataReader2.Read()
            ' A stored "R" selects RadioButton1; any other value, including an empty one, selects
            ' RadioButton2.
            If objDataReader2.Item(0).ToString = "R" Then
                RadioButton1.Checked = True
            Else
                RadioButton2.Checked = True
            End If
            objDataReader2.Close()

            ' The choice is offered only when TextBox20, TextBox19 and TextBox21 are all filled.
            ' Otherwise the controls are hidden and the stored value is overridden: RadioButton1
            ' when only TextBox20 is filled, RadioButton2 in all remaining cases.
            If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
                PictureBox3.Visible = True
                Label29.Visible = True
                RadioButton1.Visible = True
                RadioButton2.Visible = True
            ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
                PictureBox3.Visible = False
                Label29.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton1.Checked = True
            Else
                PictureBox3.Visible = False
                Label29.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton2.Checked = True
            End If

            ' The connection is closed here on success; the state check in Finally then skips a
            ' second Close.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            Else
            End If

            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                'scrive nel file di log del programma il messaggio d'errore
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                'scrive nel file di log del programma il messaggio d'errore
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Finally
            ' Finally also runs after Exit Sub in the Catch, so readers left open by a failed step
            ' are closed there along with the connection.
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objDataReader1 IsNot Nothing AndAlso Not objDataReader1.IsClosed Then objDataReader1.Close()
            If objDataReader2 IsNot Nothing AndAlso Not objDataReader2.IsClosed Then objDataReader2.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets NumeroRighe and NumPagine from the grid, then previews PrintDocument1.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Gives 20 rows per page rounded up: 20 rows give Int(1.99) = 1, 21 give Int(2.04) = 2
            ' and 40 give Int(2.99) = 2. The 0.01 offset stops exact multiples of 20 from adding a
            ' page, and row counts only move rows/20 in steps of 0.05, so the offset never causes
            ' a wrong result.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
        End If



        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty TextBox8 on Principale leaves the document's default printer in place.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        ' ShowDialog is modal, so the dialog is disposed only after the user closes the preview. A
        ' fresh one is created on each click.
        PrintPreviewDialog1.Dispose()
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Marking every key press handled discards typed characters, so the value can only be
        ' changed by picking from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reloads the supplier details for the new year, then enables Button6 only when the grid
        ' has rows and ComboBox4 is not empty.
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)
        ' Reloads the supplier details and header choice whenever the check box changes.
        riempidaticlienti()
    End Sub
End Class
