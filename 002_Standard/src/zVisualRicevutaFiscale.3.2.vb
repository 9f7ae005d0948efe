Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' A MaxLength of 36 picks the PrintDocument2 layout with a fixed 20 rows per page; any
        ' other value uses PrintDocument1 and counts wrapped lines.
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                'qua abbiamo calcolare il numero delle pagine nel caso che i codici siano uguali perchè di 18 cifre caratteri (divide per 20 righe)
                NumeroRighe = DataGridView1.Rows.Count
                ' Same rounding with 20 rows per page: 20 rows give Int(1.99) = 1 page, 21 rows
                ' give Int(2.04) = 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            If Principale.TextBox8.Text <> "" Then
                ' Without a name on the main form, the document keeps the system's default
                ' printer.
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text	'selezione la stampante associata att. al form principale (txtstampante)
            End If
            PrintPreviewDialog1.ShowDialog()
        Else
            ' These counters are form fields, so they are zeroed on every click; otherwise a
            ' second preview would carry over the previous run's values.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                'qua abbiamo calcolare il numero delle pagine sulla base del numero delle righe che l'utente ha deciso di fare 
                'rispetto ad ogni singola riga (3 se minore di 36 cifre ); non è detto che ad ogni riga corrisponda una pagina ( divide per le righe che vuole l'utente)
                NumeroRighe = 0
                For I As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Each description in cell 3 counts as (length - 1) \ 35 + 1 print lines, so 35
                    ' characters give 1 line, 36 give 2 and 71 give 3. A row whose cell 3
                    ' is Nothing raises an exception, and this Sub has no error handler.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows.Item(I).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next
                ' 20 rows fit on a page only while no description wraps; one wrapped row drops the
                ' whole receipt to 14 rows per page.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If
                ' Subtracting 0.01 before Int rounds up any partial page. For example, 6 lines at
                ' 14 per page give Int(1 + 0.43 - 0.01) = 1 page, and 15 lines give Int(1 + 1.07 -
                ' 0.01) = 2 pages.
                NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text	'selezione la stampante associata att. al form principale (txtstampante)
            End If
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Typing is blocked so the rate can only come from the list, which keeps the Select Case in
    ''' aggiornatotali matching.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        'non permette la digitazione
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'non permette la digitazione
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show() 'cliente sempre effettivo 
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()	'carica i dati del cliente nella form

        ' Button6 is enabled only with at least one line on the receipt and a payment method
        ' chosen.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()	'carica i dati del cliente nella form
    End Sub

    Private Sub riempiMisura()
        On Error GoTo gestErr

        ComboBox2.Items.Clear()

        ' Opens only if closed, so an already open connection is reused; it is closed again on the
        ' normal exit.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim num As Integer
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Misura "
        Dim objCmd1 As New MySqlCommand(strSQL, objConnection)
        Dim objReader As MySqlDataReader = objCmd1.ExecuteReader()
        objReader.Read()
        num = objReader.Item(0)
        ' The first reader must be closed before the second command runs, because Connector/NET
        ' allows one open reader per connection.
        objReader.Close()


        If num > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            Dim myCommand As New MySqlCommand(strSQL, objConnection)
            Dim reader As MySqlDataReader = myCommand.ExecuteReader()
            ' Reads exactly the number of rows counted by the first query.
            For I As Integer = 0 To num - 1
                reader.Read()
                ComboBox2.Items.Add(reader.Item(0))
            Next
            reader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
gestErr:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The True argument appends to Error.log in the program folder instead of overwriting
            ' it.
            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & "\Error.log", True)
            objWriter.Write(DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            objWriter.Close()
            Exit Sub
        End If
    End Sub

    Private Sub riempiPagamento()
        On Error GoTo gestErr

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim num As Integer
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Pagamento "
        Dim objCmd1 As New MySqlCommand(strSQL, objConnection)
        Dim objReader As MySqlDataReader = objCmd1.ExecuteReader()
        objReader.Read()
        num = objReader.Item(0)
        objReader.Close()


        If num > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            Dim myCommand As New MySqlCommand(strSQL, objConnection)
            Dim reader As MySqlDataReader = myCommand.ExecuteReader()
            For I As Integer = 0 To num - 1
                reader.Read()
                ComboBox4.Items.Add(reader.Item(0))
            Next
            reader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
gestErr:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & "\Error.log", True)
            objWriter.Write(DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            objWriter.Close()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, backspace (8) and comma (44) get through; the comma is the decimal
        ' separator checked on Leave.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            'se il carattere non è un numero ovvero è una combinazione di tasti
            'prevista(come freccine direzionali o backsapace)non gestito permette la digitazione
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        'qui controlliamo la validità del testo
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim LEFTT As String()
        Dim x As Integer
        LEFTT = Split(TextBox10.Text, ",")
        '<------ Spezza Valore in parti usando la virgola come separatore
        x = UBound(LEFTT)
        ' UBound is the number of commas. "1,5" gives 1 and is kept, "1,2,3" gives 2 and is
        ' cleared. Empty text splits into one element, so it passes and stays empty.
        If x > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            'se il carattere non è un numero ovvero è una combinazione di tasti
            'prevista(come freccine direzionali o backsapace)non gestito permette la digitazione
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        'qui controlliamo la validità del testo
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim LEFTT As String()
        Dim x As Integer
        LEFTT = Split(TextBox12.Text, ",")
        '<------ Spezza Valore in parti usando la virgola come separatore
        x = UBound(LEFTT)
        ' Unlike the quantity field, an empty or rejected amount falls back to "0,00".
        If x > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking clears the "0,00" placeholder so typing starts from empty; Leave puts it back
        ' if nothing was entered.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
            Exit Sub
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            'se il carattere non è un numero ovvero è una combinazione di tasti
            'prevista(come freccine direzionali o backsapace)non gestito permette la digitazione
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        'qui controlliamo la validità del testo
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim LEFTT As String()
        Dim x As Integer
        LEFTT = Split(TextBox14.Text, ",")
        '<------ Spezza Valore in parti usando la virgola come separatore
        x = UBound(LEFTT)
        If x > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
            Exit Sub
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'qua si controlla che tutti i dati siano presenti prima di inserirli
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' Must follow inserisciriga, because aggiornatotali reads the row just added; a line it
        ' could not add is not counted.
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    Private Sub aggiornatotali()
        'qui si aggiornano le due griglie con i totali
        On Error GoTo gestErr

        Dim i As Integer
        Dim cas As Integer
        ' The VAT rate text picks the row of DataGridView2: Esente 0, 4 row 1, 10 row 2, 20 row 3.
        ' Text matching none of these leaves cas at 0, so the amounts land on the exempt row.
        Select Case ComboBox3.Text
            Case Is = "Esente"
                cas = 0
                i = 0
            Case Is = "4"
                cas = 1
                i = 4
            Case Is = "10"
                cas = 2
                i = 10
            Case Is = "20"
                cas = 3
                i = 20
        End Select


        ' Only the last row of DataGridView1 is added, so this must run once per inserted row and
        ' right after it. On an empty grid the index is -1, which raises an error that goes to
        ' gestErr.
        DataGridView2.Rows.Item(cas).Cells(0).Value = (DataGridView2.Rows.Item(cas).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying by 1 turns the cell value into a number before the sum.
        DataGridView2.Rows.Item(cas).Cells(2).Value = DataGridView2.Rows.Item(cas).Cells(2).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows.Item(cas).Cells(3).Value = (DataGridView2.Rows.Item(cas).Cells(3).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' Row 0 of DataGridView3 holds the totals across all rates: cell 0 sums cell 7, cell 1
        ' sums cell 8. Totals are only ever increased here.
        DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        Exit Sub
gestErr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & "\Error.log", True)
            objWriter.Write(DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            objWriter.Close()
            Exit Sub
        End If
    End Sub

End Class
