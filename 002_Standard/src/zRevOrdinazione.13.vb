' Manages the order-line grid on this form: the entry controls feed inserisciriga, which appends a
' row to DataGridView1 and computes its amounts. aggiornatotali then adds that row's amounts into
' the rate row of DataGridView2 and the single totals row of DataGridView3. sistemadecimali pads
' the comma-decimal text in those same cells. The last row of DataGridView1 is the state they
' share, so aggiornatotali and sistemadecimali only give correct results after inserisciriga has
' added the row. Clicking a row copies it back into the entry controls, and cancellariga empties
' them.
Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads comma-decimal text to two decimals in columns 4, 5, 7 and 8 of the newest DataGridView1
    ''' row, in DataGridView2 rows 0 to 3, and in DataGridView3 row 0. The same padding test is
    ''' repeated for each cell.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim sDec As Object = ""
        Dim sVal As String
        sVal = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' Exactly one comma means the value already has a decimal part. "12,5" ends one character
        ' after the comma and gets "0", giving "12,50". "12," gets "00". "12,345" is left
        ' unchanged. A value with no comma, such as "12", gets ",00".
        If UBound(Split(sVal, ",", , CompareMethod.Binary)) = 1 Then
            If sVal.LastIndexOf(",") = sVal.Length - 2 Then
                sDec = "0"
            ElseIf sVal.LastIndexOf(",") = sVal.Length - 1 Then
                sDec = "00"
            Else
                sDec = ""
            End If
        Else
            sDec = ",00"
        End If
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value = sVal & sDec
        sVal = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value
        sDec = ""

        If UBound(Split(sVal, ",", , CompareMethod.Binary)) = 1 Then
            If sVal.LastIndexOf(",") = sVal.Length - 2 Then
                sDec = "0"
            ElseIf sVal.LastIndexOf(",") = sVal.Length - 1 Then
                sDec = "00"
            Else
                sDec = ""
            End If
        Else
            sDec = ",00"
        End If
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value = sVal & sDec
        sVal = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value
        sDec = ""

        If UBound(Split(sVal, ",", , CompareMethod.Binary)) = 1 Then
            If sVal.LastIndexOf(",") = sVal.Length - 2 Then
                sDec = "0"
            ElseIf sVal.LastIndexOf(",") = sVal.Length - 1 Then
                sDec = "00"
            Else
                sDec = ""
            End If
        Else
            sDec = ",00"
        End If
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value = sVal & sDec
        sVal = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value
        sDec = ""

        If UBound(Split(sVal, ",", , CompareMethod.Binary)) = 1 Then
            If sVal.LastIndexOf(",") = sVal.Length - 2 Then
                sDec = "0"
            ElseIf sVal.LastIndexOf(",") = sVal.Length - 1 Then
                sDec = "00"
            Else
                sDec = ""
            End If
        Else
            sDec = ",00"
        End If
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value = sVal & sDec
        sVal = ""
        Dim r As Integer = 0
        Dim c As Integer = 0
        ' Column 1 is skipped, so only columns 0, 2 and 3 of the four rate rows are padded. These
        ' are the columns aggiornatotali adds into.
        For r = 0 To 3
            For c = 0 To 3
                If c <> 1 Then
                    sVal = DataGridView2.Rows.Item(r).Cells(c).Value
                    sDec = ""
                    If UBound(Split(sVal, ",", , CompareMethod.Binary)) = 1 Then
                        If sVal.LastIndexOf(",") = sVal.Length - 2 Then
                            sDec = "0"
                        ElseIf sVal.LastIndexOf(",") = sVal.Length - 1 Then
                            sDec = "00"
                        Else
                            sDec = ""
                        End If
                    Else
                        sDec = ",00"
                    End If
                    DataGridView2.Rows.Item(r).Cells(c).Value = sVal & sDec
                End If
            Next
        Next
        sVal = ""
        Dim c1 As Integer = 0
        ' Both cells of the single totals row in DataGridView3 get the same padding.
        For c1 = 0 To 1
            sVal = DataGridView3.Rows.Item(0).Cells(c1).Value
            sDec = ""

            If UBound(Split(sVal, ",", , CompareMethod.Binary)) = 1 Then
                If sVal.LastIndexOf(",") = sVal.Length - 2 Then
                    sDec = "0"
                ElseIf sVal.LastIndexOf(",") = sVal.Length - 1 Then
                    sDec = "00"
                Else
                    sDec = ""
                End If
            Else
                sDec = ",00"
            End If
            DataGridView3.Rows.Item(0).Cells(c1).Value = sVal & sDec
        Next
    End Sub
    ''' <summary>
    ''' Adds the newest DataGridView1 row into the running totals. Column 5 goes to column 0 of the
    ''' rate row, column 7 to column 2, and column 8 to column 3. Columns 7 and 8 also go into the
    ''' two cells of DataGridView3 row 0.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo ERR_aggiornatotali
        Dim iRow As Integer
        Dim aliquota As Integer
        Dim scelta As String
        Dim Err_No As Integer
        Dim Err_Desc As String
        iRow = 0
        scelta = ComboBox3.Text
        ' The row is chosen by matching the ComboBox3 text against FIVA1 to FIVA4. If nothing
        ' matches, iRow keeps its starting value 0, and the amounts go into the first rate row.
        Select Case scelta
            Case FIVA1 : iRow = 0 : aliquota = FIVA1
            Case FIVA2 : iRow = 1 : aliquota = FIVA2
            Case FIVA3 : iRow = 2 : aliquota = FIVA3
            Case FIVA4 : iRow = 3 : aliquota = FIVA4
        End Select

        ' The source cell holds text. Multiplying it by 1 turns it into a number, so + adds
        ' instead of joining two strings. Reading "12,50" as 12.5 depends on the current culture
        ' using a comma as its decimal separator.
        DataGridView2.Rows.Item(iRow).Cells(0).Value = (DataGridView2.Rows.Item(iRow).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value * 1)
        DataGridView2.Rows.Item(iRow).Cells(2).Value = DataGridView2.Rows.Item(iRow).Cells(2).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows.Item(iRow).Cells(3).Value = (DataGridView2.Rows.Item(iRow).Cells(3).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        If Err.Number <> 0 Then
            Err_No = Err.Number
            Err_Desc = Err.Description
            MsgBox("Unexpected error" & Err_No & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogPath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(LogPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

' Shows a message and appends the error number, Err.Erl and description to Error.log in the
' startup folder. The date and time are written without zero padding. The error is then cleared,
' so the caller gets no exception, and any totals already added stay in place.
ERR_aggiornatotali:
        If Err.Number <> 0 Then
            Err_No = Err.Number
            Err_Desc = Err.Description
            MsgBox("Unexpected error" & Err_No & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogPath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(LogPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Appends one row to DataGridView1 from the entry controls. Column 4 holds the price rounded
    ''' to 2 decimals and column 9 the price rounded to 3 decimals. Column 5 is quantity times
    ''' price, and column 8 is the amount that includes the rate.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ERR_aggiungiriga
        Dim costounitario As Double
        Dim costounitarioscontato As Double
        Dim percentualeiva As Integer
        Dim montoscontoriga As Double
        Dim montoivariga As Double
        Dim scontoriga
        Dim prezzolordoivato, prezzolordo, prezzoscontato, montotrasportoriga As Double
        Dim numero_decimale As Object = ""
        DataGridView1.Rows.Add(1)
        ' No suffix is added when the typed price already has one comma. Otherwise ",00" is added,
        ' so a whole price such as 12 becomes "12,00".
        If UBound(Split(TextBox12.Text, ",", , CompareMethod.Binary)) = 1 Then
            numero_decimale = ""
        Else
            numero_decimale = ",00"
        End If

        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        ' If parsing fails, costounitario is 0, so columns 4 and 9 start with "0".
        Double.TryParse(TextBox12.Text, costounitario)

        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value = (Math.Round(costounitario, 2, MidpointRounding.AwayFromZero).ToString & numero_decimale)
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value = (Math.Round(costounitario, 3, MidpointRounding.AwayFromZero).ToString & numero_decimale)
        ' A rate of "0" writes a numeric 0, sets ARTIVA to 1 and disables ComboBox6. Any other
        ' text is copied into column 6 as it stands.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",", , CompareMethod.Binary)) = 1 Then
            numero_decimale = ""
        Else
            numero_decimale = ",00"
        End If

        ' CDbl throws on empty or non-numeric text. The handler then runs, and the row already
        ' added stays partly filled.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value = ((CDbl(TextBox14.Text) * 1) & numero_decimale)

        ' Column 1 is the quantity: 2 times "10,00" gives 20.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value)
        prezzoscontato = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any non-zero value, including one below 1 such as 0,5, takes the first branch.
        If (CDbl(TextBox14.Text) <> 0) Then
            ' From here costounitario holds the quantity from column 1, not the price.
            prezzolordo = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value
            montotrasportoriga = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value
            costounitario = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value
            percentualeiva = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value
            montoscontoriga = Math.Round(prezzolordo * costounitario - montotrasportoriga, 2, MidpointRounding.AwayFromZero)
            montoivariga = Math.Round(montoscontoriga * percentualeiva / 100, 2, MidpointRounding.AwayFromZero)
            ' This simplifies to (price × quantity − column 7) × (1 + rate/100). With price 10,
            ' quantity 2, column 7 equal to 4 and rate 22, the result is (20 − 4) × 1.22 = 19.52.
            scontoriga = Math.Round(((prezzolordo + (prezzolordo - (montotrasportoriga / costounitario)) * percentualeiva / 100) * costounitario - montotrasportoriga), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value = scontoriga

        Else
            ' With column 7 at zero, the price plus its rate is rounded to 2 decimals per unit
            ' before it is multiplied by the quantity. With price 10, rate 22 and quantity 3, the
            ' per-unit amount is 12.2, so column 8 becomes 36.6.
            Double.TryParse(TextBox12.Text, costounitario)
            costounitario = (Math.Round(costounitario, 3, MidpointRounding.AwayFromZero).ToString)
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(((costounitario + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

        If Err.Number <> 0 Then
            Dim Err_No, Err_Desc As String
            Err_No = Err.Number
            Err_Desc = Err.Description
            MsgBox("Unexpected error" & Err_No & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogPath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(LogPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

' Does the same as the aggiornatotali handler: it shows the message, appends to Error.log, clears
' the error and returns normally.
ERR_aggiungiriga:
        If Err.Number <> 0 Then
            Dim Err_No, Err_Desc As String
            Err_No = Err.Number
            Err_Desc = Err.Description
            MsgBox("Unexpected error" & Err_No & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogPath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(LogPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Empties the entry fields used by inserisciriga. ComboBox5 keeps its current value.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    ''' <summary>
    ''' Loads the clicked row back into the entry controls and shows Button2. It does nothing when
    ''' the grid has no rows.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If DataGridView1.RowCount = 0 Then Exit Sub
        ComboBox2.SelectedItem = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        ' The price field is filled from the 3-decimal column 9, not from the 2-decimal column 4.
        TextBox12.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        ComboBox3.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        Button2.Visible = True
    End Sub
End Class
