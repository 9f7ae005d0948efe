' Supports a receipt entry form: it proposes the next receipt number for the current year, fills
' the combo boxes for material codes, VAT rates and customers, copies the chosen customer's
' details into the form, and sets up print previews. Each database routine opens the shared
' objConnection only if it is closed and closes it again before returning. The customer list and
' the CLIENTE array are filled together, index for index, so riempicomboclienti must run before
' riempidaticlienti can turn a ComboBox1 selection into a customer ID. Errors are shown in a
' message box and appended to Error.log in the application's startup folder.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts into TextBox1 one more than the highest receipt number stored for the current calendar
    ''' year, or 1 when that year has no receipts.
    ''' </summary>
    Private Sub numerofattura()

        ' Any runtime error below jumps to ErrorHandler, which reports it with a message box and
        ' appends a line with date, hour:minute, error number and description to Error.log.
        On Error GoTo ErrorHandler

        Dim cmd2 As MySqlCommand
        Dim myReader2 As MySqlDataReader
        Dim SQLString2 As String
        Dim request As MySqlCommand
        Dim reader As MySqlDataReader
        Dim AnnoAttuale As Integer
        Dim NFattura As Integer
        Dim Check As Object

        AnnoAttuale = Date.Now.Date.Year

        request = New MySqlCommand()
        ' Opening only when closed lets this run whether or not an earlier routine left the shared
        ' connection open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        request.Connection = objConnection

        SQLString2 = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=" & AnnoAttuale & ""
        cmd2 = New MySqlCommand(SQLString2, objConnection)
        myReader2 = cmd2.ExecuteReader()
        myReader2.Read()
        Check = myReader2(0)
        myReader2.Close()

        ' The row count is checked first so that max(numero) is only read when the year has at
        ' least one row, and a year with no rows counts from zero.
        If Check = 0 Then
            NFattura = Check
        Else
            SQLString2 = "SELECT max(numero) FROM RicevuteFiscali WHERE Anno=" & AnnoAttuale & ""

            request = New MySqlCommand(SQLString2, objConnection)

            reader = request.ExecuteReader()
            reader.Read()
            NFattura = reader(0)
            reader.Close()
        End If

        ' The connection is closed here so the next routine finds it closed and opens it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' For example, with receipts numbered 1 to 5 this year the maximum is 5 and TextBox1 shows
        ' 6. With none it shows 1.
        TextBox1.Text = NFattura + 1

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\" & "Error.log"
            Dim messaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(filepath, messaggio)
            Exit Sub
        End If

        Exit Sub
ErrorHandler:
        ' The handler is turned off only after logging, so that Err still holds the error while
        ' it is reported.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\" & "Error.log"
            Dim messaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(filepath, messaggio)
        End If
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Reloads ComboBox5 with the CodInterno value of the Materiale rows, reading as many rows as
    ''' the count query reported.
    ''' </summary>
    Private Sub riempicodici()

        On Error GoTo ErrorHandler

        Dim cmd2 As MySqlCommand
        Dim myReader2 As MySqlDataReader
        Dim SQLString2 As String
        Dim sSQL As String
        Dim request As MySqlCommand
        Dim reader As MySqlDataReader
        Dim NumeroCodiciInterni As Integer

        ' Clearing first means calling this again replaces the list rather than adding duplicates.
        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        SQLString2 = "SELECT count(*) FROM Materiale"
        cmd2 = New MySqlCommand(SQLString2, objConnection)
        myReader2 = cmd2.ExecuteReader()
        myReader2.Read()
        NumeroCodiciInterni = myReader2(0)
        myReader2.Close()

        If NumeroCodiciInterni > 0 Then
            sSQL = "SELECT CodInterno FROM Materiale"
            request = New MySqlCommand(sSQL, objConnection)
            reader = request.ExecuteReader()
            Dim i As Integer
            ' The loop runs the counted number of times, one Read per code, so the count query
            ' must run before the code query.
            For i = 0 To NumeroCodiciInterni - 1
                reader.Read()
                ComboBox5.Items.Add(reader(0))
            Next
            reader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\" & "Error.log"
            Dim messaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(filepath, messaggio)
            Exit Sub
        End If
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\" & "Error.log"
            Dim messaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(filepath, messaggio)
        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Adds the four VAT rates shown in the main form's IVA1 to IVA4 text boxes to ComboBox3. The
    ''' list is not cleared, so every call adds four more items.
    ''' </summary>
    Private Sub riempiiva()

        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)

    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with one display line per Anagrafica row and stores each row's ID in CLIENTE
    ''' at the same index as its combo item.
    ''' </summary>
    Private Sub riempicomboclienti()

        On Error GoTo ErrorHandler

        Dim cmd2 As MySqlCommand
        Dim myReader2 As MySqlDataReader
        Dim SQLString2 As String
        Dim sSQL As String
        Dim request As MySqlCommand
        Dim reader As MySqlDataReader
        Dim NumeroCliente As Integer

        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        SQLString2 = "SELECT count(*) FROM Anagrafica"
        cmd2 = New MySqlCommand(SQLString2, objConnection)
        myReader2 = cmd2.ExecuteReader()
        myReader2.Read()
        NumeroCliente = myReader2(0)
        myReader2.Close()

        If NumeroCliente > 0 Then
            ' The order by company name, surname and first name fixes both the order of the combo
            ' items and the order of the IDs in CLIENTE.
            sSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            request = New MySqlCommand(sSQL, objConnection)
            reader = request.ExecuteReader()
            Dim i As Integer
            For i = 0 To NumeroCliente - 1
                reader.Read()
                ' A row with a company name shows as "RagioneSociale (Cognome Nome)". A row
                ' without one shows only "Cognome Nome".
                If reader(1).ToString <> "" Then
                    ComboBox1.Items.Add(reader(1) & " (" & reader(2) & " " & reader(3) & ")")
                Else
                    ComboBox1.Items.Add(reader(2) & " " & reader(3))
                End If
                ' CLIENTE(i) holds the ID for combo item i, which riempidaticlienti later reads
                ' through ComboBox1.SelectedIndex.
                CLIENTE(i) = reader(0)
            Next
            reader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\" & "Error.log"
            Dim messaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(filepath, messaggio)
            Exit Sub
        End If
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\" & "Error.log"
            Dim messaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(filepath, messaggio)
        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Looks up the customer selected in ComboBox1 by its ID in CLIENTE, copies its fields into the
    ''' text boxes, and shows or hides the controls for choosing between the two radio options.
    ''' </summary>
    Private Sub riempidaticlienti()

        On Error GoTo ErrorHandler

        Dim cmd As MySqlCommand
        Dim myReader As MySqlDataReader

        Dim SQLString As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The ID comes from CLIENTE at the combo's selected index, so the combo and CLIENTE must
        ' have been filled together by riempicomboclienti.
        SQLString = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""
        cmd = New MySqlCommand(SQLString, objConnection)
        myReader = cmd.ExecuteReader()
        myReader.Read()
        ' Columns are read by position, not by name, so a change to the column order of Anagrafica
        ' moves data into the wrong text boxes.
        TextBox20.Text = myReader(1).ToString()
        TextBox19.Text = myReader(2).ToString
        TextBox21.Text = myReader(3).ToString
        TextBox3.Text = myReader(7).ToString
        TextBox4.Text = myReader(8).ToString
        TextBox5.Text = myReader(9).ToString
        TextBox7.Text = myReader(10).ToString
        TextBox18.Text = myReader(11).ToString
        TextBox8.Text = myReader(17).ToString
        TextBox9.Text = myReader(4).ToString
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = myReader(31).ToString
        myReader.Close()

        ' When column 1 and both columns 2 and 3 have text, the picture, label and both radio
        ' buttons are shown and the user picks one.
        If TextBox20.Text <> "" And (TextBox19.Text <> "" And TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\" & "Error.log"
            Dim messaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(filepath, messaggio)
            Exit Sub
        End If
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\" & "Error.log"
            Dim messaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(filepath, messaggio)
        End If
        On Error GoTo 0
        ' After an error the reader and connection may still be open mid-read, so both are closed
        ' here before leaving.
        If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then
            myReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Works out how many pages the grid rows need and opens a print preview, using PrintDocument2
    ''' when TextBox11's MaxLength is 36 and PrintDocument1 otherwise.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' In this layout each grid row counts as one printed line and a page holds 20 lines.
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 stops an exact multiple from adding a page. 20 rows give
                ' Int(1.99) = 1 page, 21 rows give Int(2.04) = 2 and 40 rows give Int(2.99) = 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument2
            ' A printer name set in the main form's TextBox8 is used. When that box is empty the
            ' preview keeps the default printer.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
            Exit Sub
        End If

        ' These counters are set back to zero before each preview so values from an earlier
        ' preview do not carry over.
        STARTC = 0
        ENDC = 0
        RIGHEfatte = 0
        RigaI = 0

        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = 0
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' A description takes (length - 1) \ 35 + 1 printed lines. For example, 34 characters
                ' take 1 line and 70 characters take Int(2) + 1 = 3 lines.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next i
            ' The totals match only when every description fits on one line. Then a page takes 20
            ' lines, and if any description wraps it takes 14.
            If NumeroRighe = DataGridView1.Rows.Count Then
                RigheAssegnatePerPagina = 20
            Else
                RigheAssegnatePerPagina = 14
            End If
            ' For example, 30 single-line rows give Int(1 + 1.5 - 0.01) = 2 pages. 30 lines with
            ' some wrapping give Int(1 + 2.14 - 0.01) = 3 pages.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
        End If

        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()

    End Sub 'Button7_Click


    ''' <summary>
    ''' Marking every key press as handled stops typing in ComboBox3, so a VAT rate can only be
    ''' picked from the list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

End Class
