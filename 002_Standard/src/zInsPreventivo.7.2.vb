' Handles a form that edits line rows of a priced document: it strips VAT from an entered price,
' computes a discount amount, rewrites the selected row of DataGridView1, keeps per-VAT-rate
' totals in DataGridView2 and grand totals in DataGridView3, prints two copies, and looks up text
' for a VAT article in MySQL. Button10 drives the edit: modificariga first subtracts the row's old
' amounts from the summary grids and rewrites the row, then aggiornatotaliMOD runs, and
' sistemadecimaliMOD last pads every touched cell to two decimals. Amounts live in grid cells as
' comma-decimal strings and are turned back into numbers by late-bound arithmetic. VAT rates come
' from the four Principale.IVA1 to IVA4 text boxes.
Imports System.IO

Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the VAT-inclusive price in TextBox12 into the net price, for example 122 at rate 22
    ''' gives 122 / 1.22 = 100. The button disables itself so the same price cannot be stripped of
    ''' VAT twice.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim PrezzoTotaleSENZAIva, PrezzoTotaleCONIva As Double
        Dim Iva As Integer

        PrezzoTotaleCONIva = CType(TextBox12.Text, Double)
        ' ComboBox3 is matched against the four configured rate texts. If none matches, Iva stays
        ' 0 and the price is written back unchanged.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                Iva = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                Iva = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                Iva = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                Iva = CInt(Principale.IVA4.Text)
        End Select
        PrezzoTotaleSENZAIva = (PrezzoTotaleCONIva) / (1 + Iva / 100)
        Math.Round((PrezzoTotaleSENZAIva), 2, MidpointRounding.AwayFromZero)
        ' The net price is shown with three decimals, so later two-decimal rounding in
        ' modificariga works from a more precise value.
        TextBox12.Text = CType(Math.Round((PrezzoTotaleSENZAIva), 3, MidpointRounding.AwayFromZero), String)

        Button4.Enabled = False

    End Sub

    ''' <summary>
    ''' Computes a discount amount as TextBox12 * TextBox10 / 100 * TextBox14 and overwrites
    ''' TextBox14 with it. For example 10, 5 and 20 give 10. It then enables Button5 only when that
    ''' amount plus VAT does not exceed TextBox12 * TextBox10.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim iva As Integer
        Dim ValunitarioSENZAIva As Double
        Dim PrezzoTotaleCONIva As Double
        Dim Qta As Double = CType(TextBox14.Text, Double)

        Dim PrezzoSENZAIva As Double
        Dim PercSconto As Double = CType(TextBox10.Text, Double)
        PrezzoSENZAIva = CType(TextBox12.Text, Double)
        Dim PrezzoScontato As Double
        PrezzoScontato = PrezzoSENZAIva * PercSconto / 100 * Qta
        PrezzoScontato = Math.Round(PrezzoScontato, 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = CType(PrezzoScontato, String)
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                iva = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                iva = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                iva = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                iva = CInt(Principale.IVA4.Text)
        End Select
        ' Multiplying the text by 1 forces a late-bound string-to-number conversion. With rate 22,
        ' an amount of 10 becomes 10 + 10 / 100 * 22 = 12.2.
        ValunitarioSENZAIva = CDbl(TextBox14.Text * 1 + ((TextBox14.Text * 1 / 100) * iva))
        PrezzoTotaleCONIva = CDbl(TextBox12.Text * 1) * (CType(TextBox10.Text, Double))
        ' The Or clause adds nothing beyond Not (>). In the example, 12.2 against 10 * 5 = 50
        ' enables Button5.
        If Not ValunitarioSENZAIva > PrezzoTotaleCONIva Or ValunitarioSENZAIva = PrezzoTotaleCONIva Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Button9.Enabled = False
    End Sub

    ''' <summary>
    ''' Asks for confirmation, sets the page and row counts, then prints PrintDocument1 twice
    ''' directly. The preview dialog is never shown; it only carries the document.
    ''' </summary>
    Private Sub richiedistampa()
        If MsgBox("Si desidera stampare 2 copie del preventivo appena emesso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Allows twenty rows per page, and the 0.01 keeps exact multiples from gaining a
                ' page. With 20 rows, Int(1.99) = 1; with 21 rows, Int(2.04) = 2; with 40 rows,
                ' Int(2.99) = 2. An empty grid is handled above as one page.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If
            Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
            Me.PrintPreviewDialog1.Document = Me.PrintDocument1
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub

    ''' <summary>
    ''' And binds tighter than Or here, so Button6 is enabled when TextBox20 is filled even if
    ''' TextBox19 is empty. The three calls must stay in this order so padding sees the final
    ''' values.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals: "12,5" becomes "12,50", "12," becomes "12,00",
    ''' "12" or an empty cell becomes "12,00" or ",00", and "12,345" is left alone. A string with
    ''' two commas also gets ",00" appended. It runs on cells 4, 5, 7 and 8 of the current
    ''' DataGridView1 row, on every column except 1 of DataGridView2 rows 0 to 3, and on both cells
    ''' of DataGridView3 row 0.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim tempo As Object = ""
        Dim valore As String
        'relativo alla riga data grid 1 
        valore = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)
        ' Split yields upper bound 1 only when there is exactly one comma. The position of that
        ' comma then says how many decimal digits follow.
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                tempo = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                tempo = "00"
            Else
                tempo = ""
            End If
        Else
            tempo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = valore & tempo

        valore = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value)
        tempo = ""
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                tempo = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                tempo = "00"
            Else
                tempo = ""
            End If
        Else
            tempo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = valore & tempo


        valore = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
        tempo = ""
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                tempo = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                tempo = "00"
            Else
                tempo = ""
            End If
        Else
            tempo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = valore & tempo

        valore = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value)
        tempo = ""
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                tempo = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                tempo = "00"
            Else
                tempo = ""
            End If
        Else
            tempo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = valore & tempo

        Dim valoredatagridview2 As String = ""
        Dim valoreRiga2 As Integer = 0
        Dim colonna As Integer
        ' Do…Loop Until runs the body before testing, so DataGridView2 must have at least four
        ' rows with four cells each. Column 1 is skipped and never padded.
        Do
            colonna = 0
            Do

                If colonna <> 1 Then
                    valoredatagridview2 = CStr(DataGridView2.Rows(valoreRiga2).Cells(colonna).Value)
                    tempo = ""
                    If UBound(Split(valoredatagridview2, ",")) = 1 Then
                        If valoredatagridview2.LastIndexOf(",") = valoredatagridview2.Length - 2 Then
                            tempo = "0"
                        ElseIf valoredatagridview2.LastIndexOf(",") = valoredatagridview2.Length - 1 Then
                            tempo = "00"
                        Else
                            tempo = ""
                        End If
                    Else
                        tempo = ",00"
                    End If
                    DataGridView2.Rows(valoreRiga2).Cells(colonna).Value = valoredatagridview2 & tempo

                End If

                colonna += 1
            Loop Until colonna = 4


            valoreRiga2 += 1
        Loop Until valoreRiga2 = 4
        valoredatagridview2 = ""
        colonna = 0

        Do
            valoredatagridview2 = CStr(DataGridView3.Rows(0).Cells(colonna).Value)
            tempo = ""
            If UBound(Split(valoredatagridview2, ",")) = 1 Then
                If valoredatagridview2.LastIndexOf(",") = valoredatagridview2.Length - 2 Then
                    tempo = "0"
                ElseIf valoredatagridview2.LastIndexOf(",") = valoredatagridview2.Length - 1 Then
                    tempo = "00"
                Else
                    tempo = ""
                End If
            Else
                tempo = ",00"
            End If
            DataGridView3.Rows(0).Cells(colonna).Value = valoredatagridview2 & tempo

            colonna += 1
        Loop Until colonna = 2

    End Sub

    ''' <summary>
    ''' Updates the selected row from the input fields and keeps the summary grids consistent. It
    ''' first subtracts the row's old amounts from its VAT-rate row in DataGridView2 and from
    ''' DataGridView3, then rewrites the row and recomputes its total with VAT. The totals have to
    ''' be re-added afterwards by the caller's next steps.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo Err_Handler
        Dim Iva As Integer
        Dim iva1 As Integer = 0
        Dim PercentUtile As Integer
        Dim Qta As Double
        Dim TotaleScontatoCONIva As Object
        Dim FrazioneeURO As Double
        Dim tempo As Object = ""
        Dim stringa As String
        
        stringa = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6)).Value.ToString
        ' The row's stored rate picks the DataGridView2 row, 0 to 3. If the rate matches none of
        ' the four, iva1 stays 0 and the old amounts are subtracted from the first rate row.
        If stringa = Principale.IVA1.Text Then
            iva1 = 0
            Iva = CInt(Principale.IVA1.Text)
        ElseIf stringa = Principale.IVA2.Text Then
            iva1 = 1
            Iva = CInt(Principale.IVA2.Text)
        ElseIf stringa = Principale.IVA3.Text Then
            iva1 = 2
            Iva = CInt(Principale.IVA3.Text)
        ElseIf stringa = Principale.IVA4.Text Then
            iva1 = 3
            Iva = CInt(Principale.IVA4.Text)
        End If
        ' Cells 5, 7 and 8 of the row are taxable amount, discount and total with VAT. They go
        ' into columns 0, 2 and 3 of the rate row; columns 7 and 8 also go into the grand totals.
        DataGridView2.Rows(iva1).Cells(0).Value = Math.Round(DataGridView2.Rows(iva1).Cells(0).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5)).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(iva1).Cells(2).Value = Math.Round(DataGridView2.Rows(iva1).Cells(2).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(iva1).Cells(3).Value = Math.Round(DataGridView2.Rows(iva1).Cells(3).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        controlloartiva()
        ' The suffix is decided from the raw TextBox12 text. Math.Round(...).ToString uses the
        ' current culture, so the comma checks assume a comma decimal separator.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            tempo = ""
        Else
            tempo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Dim Prezzounitario As Double
        ' TryParse leaves 0 when the text is not a number, so a bad price is stored as 0 rather
        ' than raising an error. Cell 4 keeps two decimals and cell 9 keeps three.
        Double.TryParse(TextBox12.Text, Prezzounitario)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(Prezzounitario, 2, MidpointRounding.AwayFromZero).ToString & tempo
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(Prezzounitario, 3, MidpointRounding.AwayFromZero).ToString & tempo
        ' Rate "0" is stored as a number, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            tempo = ""
        Else
            tempo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * CDbl(TextBox14.Text)) & tempo
        ' Cell 5 is quantity times unit price, multiplied late-bound from the cell strings.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)


        FrazioneeURO = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)

        'stabilisce se il valore  è o meno scontabile
        If CDbl(TextBox14.Text) <> 0 Then

            'presenza di Sconti
            Dim PrezzoCONsconto, variazione As Double
            Dim valoreIVA, risultato As Double

            'fase 6.2 recupero elementi per i due nuovi calcoli
            PrezzoCONsconto = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)
            variazione = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            Qta = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
            PercentUtile = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)

            'fase 6.3 Calcolo del nuovo TOTALE SENZA IVA
            risultato = Math.Round((PrezzoCONsconto * Qta - variazione), 2, MidpointRounding.AwayFromZero)

            'fase 6.4 Calcolo del nuovo IVA
            valoreIVA = Math.Round(((risultato * PercentUtile) / 100), 2, MidpointRounding.AwayFromZero)
            'fase 6.6 calcolo totale senza iva della riga COMPRESO sconto utile e variazione d'importo
            TotaleScontatoCONIva = Math.Round((((PrezzoCONsconto + ((PrezzoCONsconto - (variazione / Qta)) * PercentUtile / 100)) * Qta) - variazione), 2, MidpointRounding.AwayFromZero)
            'fase 6.7
            'impacchettamento del risultato della vigliatura alla griglia senza rivolgersi all'event del cambiamento
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = TotaleScontatoCONIva
        Else
            'assenza di sconti
            'scelta dell'algoritmo adatto
            'fase 6.1 Si determina la realizzazione del dato con IVA 
            Double.TryParse(TextBox12.Text, Prezzounitario)
            Dim prezzotot As Double = Math.Round(Prezzounitario, 3, MidpointRounding.AwayFromZero)
            'fase 6.2 calcolo del nuovo TOTALE SCONTATO CON IVA in senso reverso
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(prezzotot + ((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value) * ((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value) / 100)) - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value), 2, MidpointRounding.AwayFromZero)
            'FINE OK

        End If

        If Err.Number <> 0 Then
            ' Shows the error number, then appends a line to Error.log in the startup folder with
            ' day/month/year, hour:minute, the error number and its description. AppendAllText
            ' creates the file if it does not exist.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRITTURA DEL LOG DEGLI ERRORI
            Dim strLog1 As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strLog1, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If

        Exit Sub

' Any runtime error after On Error GoTo jumps here. The row may then be left part-way updated,
' with the old amounts already subtracted from the totals.
Err_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRITTURA DEL LOG DEGLI ERRORI
            Dim strLog1 As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strLog1, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Looks up CONTENUTO for the selected ARTIVA code through a parameterized query and shows it
    ''' in TextBox13. The shared connection is opened only if closed and is closed again at the end.
    ''' A matching row is expected, since the first row is read without checking Read's result.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open() 'connessione globale
        End If
        Dim strselect As Object = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva"
        Dim mysqlcmdselect As New MySql.Data.MySqlClient.MySqlCommand(strselect, objConnection)
        mysqlcmdselect.Parameters.AddWithValue("@artiva", ComboBox6.Text)
        Dim mysqlrdrselect As MySql.Data.MySqlClient.MySqlDataReader
        mysqlrdrselect = mysqlcmdselect.ExecuteReader
        mysqlrdrselect.Read()
        TextBox13.Text = mysqlrdrselect(0).ToString
        mysqlrdrselect.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close() 'connessione globale
        End If
    End Sub
    ''' <summary>
    ''' Clicking an empty grid only explains that rows are added through the fields below and the
    ''' insert-row button.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If
    End Sub


End Class
