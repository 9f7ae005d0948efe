' Manages the print preview, combo box loading, amount entry and line insertion for a form that
' builds a list of items with totals. Before a preview opens, Button7 sets page counters such as
' NumPagine and NumeroRighe, which the print handlers of PrintDocument1 or PrintDocument2 then
' read. riempiMisura and riempiPagamento fill the lists from the Misura and Pagamento tables
' through the shared objConnection, opening it only when needed and closing it again. The amount
' boxes accept digits plus a single comma as the decimal separator. When a line is added,
' InserimentoRiga runs inserisciriga, then aggiornatotali, then sistemadecimali, which pads the
' new line and the totals grids to two decimals.
Imports System.Data.OleDb
Imports System.IO
Imports System.Math
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the page counters the print handlers read, then opens a fresh preview. If
    ''' TextBox11.MaxLength is 36, PrintDocument2 is used with 20 grid rows per page. Any other
    ''' value uses PrintDocument1, whose rows can wrap over several printed lines.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Int(1 + n/20 - 0.01) acts as a ceiling: 20 rows give Int(1.99) = 1 page and 21
                ' rows give Int(2.04) = 2. The fractional part of n/20 is a multiple of 0.05, so
                ' the 0.01 offset only pulls exact multiples down.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If

            ' The previous dialog is disposed before a new one is built, so each click starts a
            ' preview with no leftover state.
            If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            ' A printer name in the main form's TextBox8 replaces the default printer; if that
            ' text is empty, the default is kept.
            If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            PrintPreviewDialog1.ShowDialog()

        Else

            ' The counters used while printing PrintDocument1 are reset so a new preview starts
            ' from the first row.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                For m = 0 To DataGridView1.Rows.Count - 1
                    ' Each row takes one printed line per started 35 characters of column 3, so 34
                    ' characters give 1 line, 35 give 1 and 70 give 2. Column 3 must hold a value
                    ' in every row, since ToString is called on it.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(m).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next

                ' Equal counts mean no row wraps, so 20 lines fit on each page; once any row
                ' wraps, only 14 lines are allotted per page.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else : RigheAssegnatePerPagina = 14
                End If

                ' This uses the same ceiling as above: 30 lines at 14 per page give Int(1 + 2.14 -
                ' 0.01) = 3 pages. The fractional part of n/14 is at least 1/14 when it is not
                ' zero, so the offset never drops a partial page.
                NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            End If

            If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            PrintPreviewDialog1.ShowDialog()
        End If

    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Every key press is discarded, so ComboBox3 can only be set by picking from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ModCliente.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Button6 is enabled only when the grid has at least one line and a payment method is
        ' chosen in ComboBox4. InserimentoRiga applies the same payment rule.
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True

        Else
            Button6.Enabled = False

        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    Private Sub riempiMisura()

        ' Any failure jumps to Gestione, which closes the reader and the connection, shows the
        ' error number and appends a line to Error.log in the startup folder.
        On Error GoTo Gestione

        Dim i As Integer

        ComboBox2.Items.Clear()
        ' The connection is opened only if it is closed, and it is closed both at the end and in
        ' Gestione. So it is left closed whatever state it had on entry.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim esistenza As Integer
        Dim sql As String
        Dim objCommand As OleDb.OleDbCommand
        Dim objReader As OleDb.OleDbDataReader

        ' The row count is read first and fixes how many names are then read. If the second query
        ' returns fewer rows, Read yields False, reading the item throws, and control moves to
        ' Gestione.
        sql = "SELECT count(*) FROM Misura "
        objCommand = New OleDb.OleDbCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader

        objReader.Read()

        esistenza = objReader.Item(0)
        objReader.Close()

        If esistenza > 0 Then
Ottieni:
            ' The query has no ORDER BY, so names are added in whatever order the database returns
            ' them.
            sql = "SELECT Nome FROM Misura "
            objCommand = New OleDb.OleDbCommand(sql, objConnection)
            objReader = objCommand.ExecuteReader
            For i = 0 To esistenza - 1
                objReader.Read()
                ComboBox2.Items.Add(objReader.Item(0))
            Next
            objReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        Exit Sub

Gestione:
        ' A failure in the middle of a read can leave the reader open, so it is closed before the
        ' connection.
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Day, month, hour and minute are concatenated without padding, so single-digit values
            ' are written without a leading zero.
            File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), String.Concat(Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf))
        End If

        Exit Sub

        On Error GoTo 0
    End Sub


    ''' <summary>
    ''' Fills ComboBox4 with payment names from the Pagamento table. It uses the same
    ''' count-then-read steps and error handling as riempiMisura.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo Gestione

        Dim i As Integer

        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim esistenza As Integer
        Dim sql As String
        Dim objCommand As OleDb.OleDbCommand
        Dim objReader As OleDb.OleDbDataReader

        sql = "SELECT count(*) FROM Pagamento "
        objCommand = New OleDb.OleDbCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader

        objReader.Read()

        esistenza = objReader.Item(0)
        objReader.Close()

        If esistenza > 0 Then
Ottieni:
            sql = "SELECT Nome FROM Pagamento "
            objCommand = New OleDb.OleDbCommand(sql, objConnection)
            objReader = objCommand.ExecuteReader
            For i = 0 To esistenza - 1
                objReader.Read()
                ComboBox4.Items.Add(objReader.Item(0))
            Next
            objReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        Exit Sub

Gestione:
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), String.Concat(Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf))
        End If

        Exit Sub

        On Error GoTo 0
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Only digits, backspace (code 8) and the comma (code 44), which serves as the decimal
        ' separator, get through; every other key is dropped.
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strArr() As String
        Dim numArrElements As Integer

        If TextBox10.Text = "" Then TextBox10.Text = ""
        ' Split returns one more element than there are commas, so a UBound above 1 means two or
        ' more commas. For example, "1,5" passes but "1,5,2" is cleared.
        strArr = Split(TextBox10.Text, ",")
        numArrElements = UBound(strArr)
        If numArrElements > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not (IsNumeric(e.KeyChar)) And (Not (Asc(e.KeyChar) = 8)) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim strArr() As String
        Dim numArrElements As Integer

        ' An empty amount falls back to "0,00" before the comma check.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        strArr = Split(TextBox12.Text, ",")
        numArrElements = UBound(strArr)
        If numArrElements > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking on the default "0,00" empties the box, so a new amount can be typed without
        ' deleting it first.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Uses the same key filter as TextBox12: digits, backspace and comma only.
        If Not (IsNumeric(e.KeyChar)) And (Not (Asc(e.KeyChar) = 8)) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim strArr() As String
        Dim numArrElements As Integer

        ' Applies the same "0,00" fallback and single-comma check as TextBox12.
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        strArr = Split(TextBox14.Text, ",")
        numArrElements = UBound(strArr)
        If numArrElements > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        InserimentoRiga()
    End Sub

    ''' <summary>
    ''' The order of the steps matters. inserisciriga adds the row and aggiornatotali recomputes the
    ''' totals. Only then can sistemadecimali format the new last row and the totals grids, so it
    ''' must run after both.
    ''' </summary>
    Sub InserimentoRiga()


        If ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else : Button6.Enabled = False
        End If

        inserisciriga()

        aggiornatotali()

        sistemadecimali()

        ' Button10 is hidden once a line has been added.
        Button10.Visible = False


    End Sub

    ''' <summary>
    ''' Pads amounts to two decimals after a comma. It covers cells 4, 5, 7 and 8 of the last
    ''' DataGridView1 row, columns 0, 2 and 3 of the first four DataGridView2 rows, and both cells
    ''' of the first DataGridView3 row. Each cell value is read as a String.
    ''' </summary>
    Private Sub sistemadecimali()

        Dim strArr() As String
        Dim aveva As Object
        aveva = ""
        Dim vvv As String

        ' DataGridView1 must hold at least one row here; with none, the row index becomes -1 and
        ' the access fails.
        vvv = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        strArr = Split(vvv, ",")
        ' With exactly one comma, its position decides the padding: "12,5" has it at Length-2 and
        ' gets "0", giving "12,50"; "12," has it at Length-1 and gets "00"; "12,345" is left
        ' unchanged. With no comma, ",00" is appended, so "12" becomes "12,00".
        If UBound(strArr) = 1 Then
            If vvv.LastIndexOf(",") = vvv.Length - 2 Then
                aveva = "0"
            ElseIf vvv.LastIndexOf(",") = vvv.Length - 1 Then
                aveva = "00"
            Else
                aveva = "" ' non fare nulla perche ho due caratteri dopo la virgola
            End If
        Else : aveva = ",00" ' perchè non ci sono decimali inseriti
        End If


        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = vvv & aveva

        vvv = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        aveva = ""
        strArr = Split(vvv, ",")
        If UBound(strArr) = 1 Then
            If vvv.LastIndexOf(",") = vvv.Length - 2 Then
                aveva = "0"
            ElseIf vvv.LastIndexOf(",") = vvv.Length - 1 Then
                aveva = "00"
            Else
                aveva = "" ' non fare nulla perche ho due caratteri dopo la virgola
            End If
        Else : aveva = ",00" ' perchè non ci sono decimali inseriti
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = vvv & aveva


        vvv = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        aveva = ""
        strArr = Split(vvv, ",")
        If UBound(strArr) = 1 Then
            If vvv.LastIndexOf(",") = vvv.Length - 2 Then
                aveva = "0"
            ElseIf vvv.LastIndexOf(",") = vvv.Length - 1 Then
                aveva = "00"
            Else
                aveva = "" ' non fare nulla perche ho due caratteri dopo la virgola
            End If
        Else : aveva = ",00" ' perchè non ci sono decimali inseriti
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = vvv & aveva

        vvv = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        aveva = ""
        strArr = Split(vvv, ",")
        If UBound(strArr) = 1 Then
            If vvv.LastIndexOf(",") = vvv.Length - 2 Then
                aveva = "0"
            ElseIf vvv.LastIndexOf(",") = vvv.Length - 1 Then
                aveva = "00"
            Else
                aveva = "" ' non fare nulla perche ho due caratteri dopo la virgola
            End If
        Else : aveva = ",00" ' perchè non ci sono decimali inseriti
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = vvv & aveva


        vvv = ""
        ' Rows 0 to 3 of DataGridView2 must exist. Column 1 is skipped and keeps its value as it
        ' is.
        For w = 0 To 3
            For c = 0 To 3
                If c <> 1 Then
                    vvv = DataGridView2.Rows(w).Cells(c).Value
                    aveva = ""
                    strArr = Split(vvv, ",")

                    If UBound(strArr) = 1 Then
                        If vvv.LastIndexOf(",") = vvv.Length - 2 Then
                            aveva = "0"
                        ElseIf vvv.LastIndexOf(",") = vvv.Length - 1 Then
                            aveva = "00"
                        Else
                            aveva = "" ' non fare nulla perche ho due caratteri dopo la virgola
                        End If
                    Else : aveva = ",00" ' perchè non ci sono decimali inseriti
                    End If

                    DataGridView2.Rows(w).Cells(c).Value = vvv & aveva
                End If

            Next

        Next

        vvv = ""
        ' Only the first row of DataGridView3 is formatted, in columns 0 and 1, using the same
        ' padding rules.
        For c = 0 To 1
            vvv = DataGridView3.Rows(0).Cells(c).Value
            aveva = ""
            strArr = Split(vvv, ",")

            If UBound(strArr) = 1 Then
                If vvv.LastIndexOf(",") = vvv.Length - 2 Then
                    aveva = "0"
                ElseIf vvv.LastIndexOf(",") = vvv.Length - 1 Then
                    aveva = "00"
                Else
                    aveva = "" ' non fare nulla perche ho due caratteri dopo la virgola
                End If
            Else : aveva = ",00" ' perchè non ci sono decimali inseriti
            End If

            DataGridView3.Rows(0).Cells(c).Value = vvv & aveva

        Next

    End Sub

End Class
