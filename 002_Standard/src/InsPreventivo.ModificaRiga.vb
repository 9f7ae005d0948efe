' Edits the selected line of the DataGridView1 grid and keeps the summary grids in step, and also
' prints the grid and fills TextBox13 from a table lookup. Button10's handler runs the edit in a
' fixed order: modificariga, then aggiornatotaliMOD, then sistemadecimaliMOD. modificariga first
' takes the old line's amounts out of the per-rate totals in DataGridView2 and the summary in
' DataGridView3. It then overwrites the row from the entry controls and recomputes the line
' amounts. Amounts are stored in the grids as strings with a comma as the decimal separator, and
' sistemadecimaliMOD pads them to two decimals at the end.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

#Region " Stampa "
    ''' <summary>
    ''' Printing happens only on Yes; the page and row counters NumPagine and NumeroRighe are set
    ''' here for the print handler to use.
    ''' </summary>
    Private Sub richiedistampa()
        Dim test As MsgBoxResult = MsgBox("Si desidera stampare 2 copie del preventivo appena emesso?", MsgBoxStyle.YesNo)
        If test = MsgBoxResult.Yes Then
            'eseguo processo altrimenti esco senza fare nulla.
            If DataGridView1.Rows.Count = 0 Then
                ' An empty grid still counts as one page.
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Pages hold 20 rows, and subtracting 0.01 stops an exact multiple from adding an
                ' extra page: 20 rows gives Int(1.99) = 1 and 21 rows gives Int(2.04) = 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If

            PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
            ' Each Print call sends one copy, so two calls give the two copies asked about; the
            ' preview dialog itself is never shown.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' And binds tighter than Or and neither short-circuits, so Button6 is enabled when Button3
        ' is enabled with ComboBox4 filled, or TextBox20 is filled, or both TextBox21 and
        ' TextBox19 are filled.
        If Button3.Enabled And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The order matters because modificariga rewrites the row and backs out its old amounts,
        ' aggiornatotaliMOD runs on the rewritten row, and the padding of the resulting strings
        ' comes last.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads each amount string to two decimals by looking at where its comma sits: "12,5" becomes
    ''' "12,50", "12," and "12" become "12,00", and "12,345" is left as it is. This covers row cells
    ''' 4, 5, 7 and 8, DataGridView2 rows 0–3 in columns 0, 2 and 3, and DataGridView3 row 0 in
    ''' columns 0 and 1.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim appoggio, parz() As String, cifredec
        cifredec = ""
        appoggio = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        parz = Split(appoggio, ",")
        ' With exactly one comma the padding depends on how many digits follow it; a value with no
        ' comma or with several commas gets ",00" appended.
        If UBound(parz) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                cifredec = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                cifredec = "00"
            Else
                cifredec = ""
            End If
        Else
            cifredec = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = appoggio & cifredec

        appoggio = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        cifredec = ""
        parz = Split(appoggio, ",")
        If UBound(parz) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                cifredec = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                cifredec = "00"
            Else
                cifredec = ""
            End If
        Else
            cifredec = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = appoggio & cifredec

        appoggio = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        cifredec = ""
        parz = Split(appoggio, ",")
        If UBound(parz) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                cifredec = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                cifredec = "00"
            Else
                cifredec = ""
            End If
        Else
            cifredec = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = appoggio & cifredec

        appoggio = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        cifredec = ""
        parz = Split(appoggio, ",")
        If UBound(parz) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                cifredec = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                cifredec = "00"
            Else
                cifredec = ""
            End If
        Else
            cifredec = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = appoggio & cifredec
        'tabella sotto
        appoggio = ""
        ' Column 1 is skipped, and DataGridView2 needs at least four rows.
        For r = 0 To 3
            For c = 0 To 3
                If c <> 1 Then
                    appoggio = DataGridView2.Rows(r).Cells(c).Value
                    cifredec = ""
                    parz = Split(appoggio, ",")
                    If UBound(parz) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            cifredec = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            cifredec = "00"
                        Else
                            cifredec = ""
                        End If
                    Else
                        cifredec = ",00"
                    End If
                    DataGridView2.Rows(r).Cells(c).Value = appoggio & cifredec
                End If
            Next
        Next
        appoggio = ""
        For r = 0 To 1
            appoggio = DataGridView3.Rows(0).Cells(r).Value
            cifredec = ""
            parz = Split(appoggio, ",")
            If UBound(parz) = 1 Then
                If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                    cifredec = "0"
                ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                    cifredec = "00"
                Else
                    cifredec = ""
                End If
            Else
                cifredec = ",00"
            End If
            DataGridView3.Rows(0).Cells(r).Value = appoggio & cifredec
        Next
    End Sub
    ''' <summary>
    ''' Replaces the current row with the values from the entry controls and recomputes its taxable
    ''' amount (cell 5) and total (cell 8), after first removing the old values from the summary
    ''' grids.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo errorhandler
        Dim cifredec
        ' The old rate in cell 6 is matched against Principale.IVA1–IVA4 to choose the
        ' DataGridView2 row (0–3) for that rate; if nothing matches, colspez stays 0.
        Dim appoggioguida As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        Dim coloreeffettivo As Integer
        Dim colspez As Integer = 0
        If appoggioguida = Principale.IVA1.Text Then
            colspez = 0
            coloreeffettivo = Principale.IVA1.Text
        ElseIf appoggioguida = Principale.IVA2.Text Then
            colspez = 1
            coloreeffettivo = Principale.IVA2.Text
        ElseIf appoggioguida = Principale.IVA3.Text Then
            colspez = 2
            coloreeffettivo = Principale.IVA3.Text
        ElseIf appoggioguida = Principale.IVA4.Text Then
            colspez = 3
            coloreeffettivo = Principale.IVA4.Text
        End If
        ' The old taxable amount, discount and total are subtracted from that rate's row and from
        ' DataGridView3 before the cells are overwritten, because the old values are gone
        ' afterwards; each result is rounded to cents.
        DataGridView2.Rows(colspez).Cells(0).Value = Math.Round((DataGridView2.Rows(colspez).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(colspez).Cells(2).Value = Math.Round((DataGridView2.Rows(colspez).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(colspez).Cells(3).Value = Math.Round((DataGridView2.Rows(colspez).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        'tabella sconto
        DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        'tabella sotto sez inferiore
        DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        controlloartiva()
        ' ",00" is appended only when the typed price has no single comma: "12" is stored as
        ' "12,00", while "12,5" stays "12,5" until sistemadecimaliMOD pads it.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            cifredec = ""
        Else
            cifredec = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Dim prezzounitario As Double
        Double.TryParse(TextBox12.Text, prezzounitario)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round((prezzounitario), 2, MidpointRounding.AwayFromZero).ToString & cifredec
        ' Cell 9 keeps the price at three decimals and cell 4 at two, so "12,3456" gives "12,346"
        ' here and "12,35" in cell 4.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round((prezzounitario), 3, MidpointRounding.AwayFromZero).ToString & cifredec
        ' A rate of "0" stores 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            cifredec = ""
        Else
            cifredec = ",00"
        End If
        ' Multiplying by 1 turns the discount text into a number before it is concatenated, so
        ' "05" is stored as "5,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & cifredec
        ' The taxable amount is quantity (cell 1) times the unit price (cell 4).
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim ImportonettoS As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim PrezzoV, SCONT, prezzou As Double
            Dim scontimesi As Integer
            prezzou = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            SCONT = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            PrezzoV = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            ' scontimesi is an Integer, so the rate read from cell 6 becomes a whole number.
            scontimesi = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value


            Dim articolotemp = Math.Round(prezzou * PrezzoV - SCONT, 2, MidpointRounding.AwayFromZero)
            Dim scintemp = Math.Round(articolotemp * scontimesi / 100, 2, MidpointRounding.AwayFromZero)
            ' This equals (p·q − S)·(1 + r/100), meaning the discount is taken off the whole line
            ' before the rate is added, with rounding only at the end. For example, p=10, q=3, S=6
            ' and r=22 give (10 + 8·0,22)·3 − 6 = 29,28, which is 24·1,22.
            Dim importonet = Math.Round(((prezzou + (prezzou - SCONT / PrezzoV) * scontimesi / 100) * PrezzoV - SCONT), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = importonet
        Else
            Double.TryParse(TextBox12.Text, prezzounitario)
            Dim prezzottmp As Double = Math.Round(prezzounitario, 3, MidpointRounding.AwayFromZero)
            ' With no discount, the unit price plus rate is rounded to cents first and then
            ' multiplied by the quantity: price 10, rate 22 and quantity 3 give round(12,2)·3 =
            ' 36,6. The base uses the three-decimal price, while the rate part uses the
            ' two-decimal cell 4.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(prezzottmp + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
' This label is also reached on success, when Err.Number is 0 and nothing happens. After an error,
' steps already done are not undone, so the totals may already have had the old amounts removed.
errorhandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Errors are appended to Error.log in the application's startup folder, stamped with
            ' day/month/year and hour:minute.
            Dim sLogFile As String = Application.StartupPath + "\Error.log"
            Call File.AppendAllText(sLogFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + CStr(Date.Now.Hour) + ":" + CStr(Date.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Looks up CONTENUTO in the ARTIVA table for the selected text and shows the first row's value
    ''' in TextBox13. OleDb parameters bind by position, so the "?" name simply fills the single
    ''' placeholder. The connection is closed at the end even if it was already open on entry.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comando1 As OleDbCommand
        Dim reader1 As OleDbDataReader
        Dim DESCRIZIONEARTIVA As String = ComboBox6.Text
        Dim query1 = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        comando1 = New OleDbCommand(query1, objConnection)
        comando1.Parameters.AddWithValue("?", DESCRIZIONEARTIVA)
        reader1 = comando1.ExecuteReader()
        reader1.Read()
        TextBox13.Text = reader1.Item(0).ToString
        reader1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the grid only shows a hint, and only when the grid has no rows.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If
    End Sub
End Class
