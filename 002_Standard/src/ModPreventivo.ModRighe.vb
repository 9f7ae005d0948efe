' Keeps a quote form's line grid (DataGridView1) in step with a four-row summary grid
' (DataGridView2, one row per rate FIVA1 to FIVA4) and a one-row totals grid (DataGridView3). Each
' line's columns 5, 7 and 8 are added into summary columns 0, 2 and 3, and its columns 7 and 8 are
' added into the two totals cells. The accumulators are adjusted by adding and subtracting single
' lines, never rebuilt from all rows. After the arithmetic, each affected cell is rewritten as a
' string padded to two comma decimals. Button2's click runs the line edit, the total update and
' the padding in that order, then re-evaluates which buttons are enabled.
Imports System.IO

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reassigns every line whose column 6 rate exceeds 19 to rate FIVA4. For each such line it
    ''' backs the line's old values out of summary row 3 and the totals, stores FIVA4 in column 6,
    ''' recomputes column 8, adds the values back, and re-pads the line and all summary cells. Lines
    ''' at or below 19 are left untouched.
    ''' </summary>
    Private Sub MODrighe()
        ' Any runtime error jumps to Errore and abandons the loop, and lines already processed
        ' keep their changes.
        On Error GoTo Errore:

        If DataGridView1.RowCount > 0 Then
            Dim rr As Integer
            For rr = 0 To DataGridView1.RowCount - 1
                ' Column 6 holds text, and comparing it with the number 19 under late binding
                ' converts it to Double. A non-numeric cell therefore raises an error that goes to
                ' the handler.
                If DataGridView1.Rows(rr).Cells(6).Value.ToString > 19 Then
                    'Eventuale/Certa
                    Dim rp, perciva, decimali As Integer
                    rp = 0
                    ' Summary row 3 is the row for FIVA4, matching the mapping in
                    ' aggiornatotaliMOD.
                    rp = 3
                    perciva = FIVA4
                    ' The line's current values are subtracted here and added back after
                    ' recomputation. For summary row 3 column 3 and the second totals cell, the
                    ' net effect is new column 8 minus old column 8.
                    DataGridView2.Rows(rp).Cells(0).Value = Math.Round(DataGridView2.Rows(rp).Cells(0).Value - DataGridView1.Rows(rr).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(rp).Cells(2).Value = Math.Round(DataGridView2.Rows(rp).Cells(2).Value - DataGridView1.Rows(rr).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(rp).Cells(3).Value = Math.Round(DataGridView2.Rows(rp).Cells(3).Value - DataGridView1.Rows(rr).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(rr).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(rr).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    Dim decimali5 As String
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        decimali5 = ""
                    Else
                        decimali5 = ",00"
                    End If
                    ' The rate is overwritten before column 8 is recomputed, so the zero-column-7
                    ' formula below reads FIVA4 from column 6.
                    DataGridView1.Rows(rr).Cells(6).Value = FIVA4
                    If DataGridView1.Rows(rr).Cells(7).Value <> 0 Then
                        Dim SA As Double
                        Dim SBA As Double
                        Dim SPUA As Double
                        Dim FA As Integer
                        Dim Fivato7 As Double
                        Dim PUA As Object
                        SA = DataGridView1.Rows(rr).Cells(4).Value
                        SBA = DataGridView1.Rows(rr).Cells(7).Value
                        SPUA = DataGridView1.Rows(rr).Cells(1).Value
                        FA = FIVA4
                        Fivato7 = Math.Round((SA * SPUA) - SBA, 2, MidpointRounding.AwayFromZero)
                        Dim Iva7 As Double
                        Iva7 = Math.Round((Fivato7 * FA) / 100, 2, MidpointRounding.AwayFromZero) 'calcolo Iva 
                        ' With column 1 non-zero the result is ((c4 + (c4 - c7/c1) * rate/100) *
                        ' c1) - c7. For example, c4=10, c1=2, c7=5 and rate 22 give (10 +
                        ' 7.5*0.22)*2 - 5 = 18.3. With column 1 zero the division is avoided and
                        ' the formula reduces to -c7*rate/100 - c7.
                        PUA = Math.Round(If(SPUA = 0, (SA * SPUA + (SA * SPUA - SBA) * FA / 100) - SBA, (((SA + (SA - (SBA / SPUA)) * FA / 100) * SPUA) - SBA)), 2, MidpointRounding.AwayFromZero) 'calcolo Iva
                        DataGridView1.Rows(rr).Cells(8).Value = PUA 'calcolo Iva
                    Else
                        ' Computes c4 * (1 + c6/100) minus c7, rounds it to cents, then multiplies
                        ' by column 1 with no further rounding. For example, c4=10, rate 22, c7=0
                        ' and c1=3 give 12.2 * 3 = 36.6.
                        DataGridView1.Rows(rr).Cells(8).Value = Math.Round(((DataGridView1.Rows(rr).Cells(4).Value + DataGridView1.Rows(rr).Cells(4).Value * (DataGridView1.Rows(rr).Cells(6).Value / 100)) - DataGridView1.Rows(rr).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(rr).Cells(1).Value
                    End If
                    DataGridView2.Rows(rp).Cells(0).Value = (DataGridView2.Rows(rp).Cells(0).Value + DataGridView1.Rows(rr).Cells(5).Value) * 1
                    ' Multiplying a cell by 1 converts it to a number under late binding, so the
                    ' addition is arithmetic. Adding two string cell values would concatenate them
                    ' instead.
                    DataGridView2.Rows(rp).Cells(2).Value = DataGridView2.Rows(rp).Cells(2).Value + (DataGridView1.Rows(rr).Cells(7).Value * 1)
                    DataGridView2.Rows(rp).Cells(3).Value = (DataGridView2.Rows(rp).Cells(3).Value + DataGridView1.Rows(rr).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(rr).Cells(7).Value * 1))
                    DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(rr).Cells(8).Value * 1))
                    Dim decimali3 As String
                    decimali3 = ""
                    Dim prezzoriga As String
                    prezzoriga = DataGridView1.Rows(rr).Cells(4).Value
                    ' This padding rule repeats for every cell below. With exactly one comma, a
                    ' single trailing decimal gets "0" ("12,5" becomes "12,50") and a bare
                    ' trailing comma gets "00" ("12," becomes "12,00"). With no comma or several
                    ' commas, ",00" is appended ("12" becomes "12,00"). Two or more decimals after
                    ' one comma are kept as they are.
                    If UBound(Split(prezzoriga, ",")) = 1 Then
                        'il prezzo contiene la virgola
                        If prezzoriga.LastIndexOf(",") = prezzoriga.Length - 2 Then
                            decimali3 = "0"
                        ElseIf prezzoriga.LastIndexOf(",") = prezzoriga.Length - 1 Then
                            decimali3 = "00"
                        Else
                            'nulla percheè il numero finisce 00 e non serve aggiungere nulla
                            decimali3 = ""
                        End If
                    Else
                        'il prezzo non contiene la virgola e quindi bisogna aggiungerci i decimali
                        decimali3 = ",00"
                    End If
                    ' From here the cell holds a string, and later arithmetic on it depends on
                    ' late-bound conversion back to a number.
                    DataGridView1.Rows(rr).Cells(4).Value = prezzoriga & decimali3
                    Dim quantita3 As String
                    quantita3 = DataGridView1.Rows(rr).Cells(5).Value
                    decimali3 = ""
                    If UBound(Split(quantita3, ",")) = 1 Then
                        'il prezzo contiene la virgola
                        If quantita3.LastIndexOf(",") = quantita3.Length - 2 Then
                            decimali3 = "0"
                        ElseIf quantita3.LastIndexOf(",") = quantita3.Length - 1 Then
                            decimali3 = "00"
                        Else
                            decimali3 = ""
                        End If
                    Else
                        decimali3 = ",00"
                    End If
                    DataGridView1.Rows(rr).Cells(5).Value = quantita3 & decimali3
                    'Imponibile
                    Dim imponibile3 As String
                    imponibile3 = DataGridView1.Rows(rr).Cells(7).Value
                    decimali3 = ""
                    If UBound(Split(imponibile3, ",")) = 1 Then
                        'il prezzo contiene la virgola
                        If imponibile3.LastIndexOf(",") = imponibile3.Length - 2 Then
                            decimali3 = "0"
                        ElseIf imponibile3.LastIndexOf(",") = imponibile3.Length - 1 Then
                            decimali3 = "00"
                        Else
                            decimali3 = ""
                        End If
                    Else
                        decimali3 = ",00"
                    End If
                    DataGridView1.Rows(rr).Cells(7).Value = imponibile3 & decimali3
                    Dim ivaAA As String
                    ivaAA = DataGridView1.Rows(rr).Cells(8).Value
                    decimali3 = ""
                    If UBound(Split(ivaAA, ",")) = 1 Then
                        'il prezzo contiene la virgola
                        If ivaAA.LastIndexOf(",") = ivaAA.Length - 2 Then
                            decimali3 = "0"
                        ElseIf ivaAA.LastIndexOf(",") = ivaAA.Length - 1 Then
                            decimali3 = "00"
                        Else
                            decimali3 = ""
                        End If
                    Else
                        decimali3 = ",00"
                    End If
                    DataGridView1.Rows(rr).Cells(8).Value = ivaAA & decimali3
                    'Qui devo ciclare anche i 4 valori della Tabella 
                    Dim altradec As String
                    altradec = ""
                    Dim rc4, cc4 As Integer
                    ' Pads columns 0, 2 and 3 of all four summary rows, not only row 3. Re-padding
                    ' "12,50" adds nothing, so repeating this for each matching line leaves padded
                    ' values unchanged.
                    For rc4 = 0 To 3
                        For cc4 = 0 To 3
                            ' Column 1 of the summary rows is never padded.
                            If cc4 <> 1 Then
                                altradec = DataGridView2.Rows(rc4).Cells(cc4).Value
                                decimali3 = ""
                                If UBound(Split(altradec, ",")) = 1 Then
                                    'il prezzo contiene la virgola
                                    If altradec.LastIndexOf(",") = altradec.Length - 2 Then
                                        decimali3 = "0"
                                    ElseIf altradec.LastIndexOf(",") = altradec.Length - 1 Then
                                        decimali3 = "00"
                                    Else
                                        decimali3 = ""
                                    End If
                                Else
                                    decimali3 = ",00"
                                End If
                                DataGridView2.Rows(rc4).Cells(cc4).Value = altradec & decimali3
                            End If
                        Next
                    Next
                    'Qui devo ciclare anche i valori della Tabella TOTALI
                    altradec = ""
                    Dim cc5 As Integer
                    ' Pads both totals cells with the same rule.
                    For cc5 = 0 To 1
                        altradec = DataGridView3.Rows(0).Cells(cc5).Value
                        decimali3 = ""
                        If UBound(Split(altradec, ",")) = 1 Then
                            'il prezzo contiene la virgola
                            If altradec.LastIndexOf(",") = altradec.Length - 2 Then
                                decimali3 = "0"
                            ElseIf altradec.LastIndexOf(",") = altradec.Length - 1 Then
                                decimali3 = "00"
                            Else
                                decimali3 = ""
                            End If
                        Else
                            decimali3 = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(cc5).Value = altradec & decimali3
                    Next
                End If
            Next
        End If
Errore:
        ' The label is also reached on normal completion, so Err.Number = 0 means nothing failed
        ' and the routine simply ends.
        If Err.Number = 0 Then
        Else

            Dim nomefunzione As String
            ' On failure the user sees the error number and form name. A line with day/month/year,
            ' hour:minute, error number, Erl, form name and description is appended to Error.log
            ' in the startup folder, and File.AppendAllText creates the file if it is absent.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            nomefunzione = (Application.StartupPath & "\Error.log")
            File.AppendAllText(nomefunzione, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
    ''' <summary>
    ''' Applies the pending line edit, refreshes the summary and totals, re-pads them, hides itself,
    ''' then recomputes the enabled state of Button6 and Button5.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or, so the second group means TextBox20 filled, or both TextBox21
        ' and TextBox19 filled. Neither operator short-circuits, so every operand is evaluated.
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' Order matters here: aggiornatotaliMOD adds the current line into the grids after
        ' modificariga has run, and sistemadecimaliMOD pads the results last.
        modificariga()

        aggiornatotaliMOD()

        sistemadecimaliMOD()
        Button2.Visible = False
        ' From here a failed conversion is skipped and the variable keeps 0; for example, an empty
        ' TextBox14 leaves giacenza at 0. Errors raised by the three calls above are not covered
        ' by this statement.
        On Error Resume Next
        Dim giacenza As Double
        Dim qta As Double
        Dim pezzi As Double
        giacenza = TextBox14.Text * 1
        qta = TextBox12.Text * 1
        pezzi = TextBox10.Text
        Dim FORME As Double
        ' FORME is quantity times pieces, so qta 2 and pezzi 5 give 10.
        FORME = qta * pezzi
        ' Button5 is enabled only when all listed fields are filled, TextBox14 is numeric and
        ' giacenza does not exceed FORME. With FORME 10, giacenza 8 enables it and 12 disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If giacenza <= FORME Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Adds the current line's columns 5, 7 and 8 into summary columns 0, 2 and 3 of the row for
    ''' the rate shown in ComboBox3, and columns 7 and 8 into the totals row. It only adds and
    ''' subtracts nothing.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Errore:
        Dim decidere As Integer
        decidere = 0
        Dim decimali1 As String = ComboBox3.Text
        Dim rc As Integer
        Dim perciva As Integer
        ' ComboBox3's text is compared with each rate as text, in order FIVA1 to FIVA4, giving
        ' summary rows 0 to 3. The first match wins, and text that matches none leaves decidere at
        ' 0, so the values land in row 0.
        If decimali1 = CStr(FIVA1) Then
            decidere = 0
            perciva = FIVA1
        ElseIf decimali1 = CStr(FIVA2) Then
            decidere = 1
            perciva = FIVA2
        ElseIf decimali1 = CStr(FIVA3) Then
            decidere = 2
            perciva = FIVA3
        ElseIf decimali1 = CStr(FIVA4) Then
            decidere = 3
            perciva = FIVA4
        End If
        ' Needs a current row in DataGridView1. Without one, CurrentRow is Nothing, reading Index
        ' fails, and the handler runs.
        DataGridView2.Rows(decidere).Cells(0).Value = DataGridView2.Rows(decidere).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        DataGridView2.Rows(decidere).Cells(2).Value = DataGridView2.Rows(decidere).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(decidere).Cells(3).Value = DataGridView2.Rows(decidere).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))
' Like the handler in MODrighe, it is reached on success too and only reports and logs when
' Err.Number is non-zero.
Errore:
        If Err.Number = 0 Then
        Else
            Dim nomefunzione As String
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            nomefunzione = (Application.StartupPath & "\Error.log")
            File.AppendAllText(nomefunzione, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Pads the current line's columns 4, 5 and 7 and its column 8, then summary columns 0, 2 and 3
    ''' of all four rows and both totals cells, using the rule described in MODrighe. It has no
    ''' error handler, so a missing current row or a failing conversion propagates to Button2_Click.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim decimali3 As String
        decimali3 = ""
        Dim prezzoriga As String
        prezzoriga = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        If UBound(Split(prezzoriga, ",")) = 1 Then
            'il prezzo contiene la virgola
            If prezzoriga.LastIndexOf(",") = prezzoriga.Length - 2 Then
                decimali3 = "0"
            ElseIf prezzoriga.LastIndexOf(",") = prezzoriga.Length - 1 Then
                decimali3 = "00"
            Else
                'nulla percheè il numero finisce 00 e non serve aggiungere nulla
                decimali3 = ""
            End If
        Else
            'il prezzo non contiene la virgola e quindi bisogna aggiungerci i decimali
            decimali3 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = prezzoriga & decimali3
        Dim quantita3 As String
        quantita3 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        decimali3 = ""
        If UBound(Split(quantita3, ",")) = 1 Then
            'il prezzo contiene la virgola
            If quantita3.LastIndexOf(",") = quantita3.Length - 2 Then
                decimali3 = "0"
            ElseIf quantita3.LastIndexOf(",") = quantita3.Length - 1 Then
                decimali3 = "00"
            Else
                decimali3 = ""
            End If
        Else
            decimali3 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = quantita3 & decimali3
        'Imponibile
        Dim imponibile3 As String
        imponibile3 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        decimali3 = ""
        If UBound(Split(imponibile3, ",")) = 1 Then
            'il prezzo contiene la virgola
            If imponibile3.LastIndexOf(",") = imponibile3.Length - 2 Then
                decimali3 = "0"
            ElseIf imponibile3.LastIndexOf(",") = imponibile3.Length - 1 Then
                decimali3 = "00"
            Else
                decimali3 = ""
            End If
        Else
            decimali3 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = imponibile3 & decimali3
        Dim ivaAA As String
        ivaAA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        decimali3 = ""
        If UBound(Split(ivaAA, ",")) = 1 Then
            'il prezzo contiene la virgola
            If ivaAA.LastIndexOf(",") = ivaAA.Length - 2 Then
                decimali3 = "0"
            ElseIf ivaAA.LastIndexOf(",") = ivaAA.Length - 1 Then
                decimali3 = "00"
            Else
                decimali3 = ""
            End If
        Else
            decimali3 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = ivaAA & decimali3
        'Qui devo ciclare anche i 4 valori della Tabella 
        Dim altradec As String
        altradec = ""
        Dim rc4, cc4 As Integer
        ' As in MODrighe, all four summary rows are re-padded, and column 1 is left as it is.
        For rc4 = 0 To 3
            For cc4 = 0 To 3
                If cc4 <> 1 Then
                    altradec = DataGridView2.Rows(rc4).Cells(cc4).Value
                    decimali3 = ""
                    If UBound(Split(altradec, ",")) = 1 Then
                        'il prezzo contiene la virgola
                        If altradec.LastIndexOf(",") = altradec.Length - 2 Then
                            decimali3 = "0"
                        ElseIf altradec.LastIndexOf(",") = altradec.Length - 1 Then
                            decimali3 = "00"
                        Else
                            decimali3 = ""
                        End If
                    Else
                        decimali3 = ",00"
                    End If
                    DataGridView2.Rows(rc4).Cells(cc4).Value = altradec & decimali3
                End If
            Next
        Next
        'Qui devo ciclare anche i valori della Tabella TOTALI
        altradec = ""
        Dim cc5 As Integer
        For cc5 = 0 To 1
            altradec = DataGridView3.Rows(0).Cells(cc5).Value
            decimali3 = ""
            If UBound(Split(altradec, ",")) = 1 Then
                'il prezzo contiene la virgola
                If altradec.LastIndexOf(",") = altradec.Length - 2 Then
                    decimali3 = "0"
                ElseIf altradec.LastIndexOf(",") = altradec.Length - 1 Then
                    decimali3 = "00"
                Else
                    decimali3 = ""
                End If
            Else
                decimali3 = ",00"
            End If
            DataGridView3.Rows(0).Cells(cc5).Value = altradec & decimali3
        Next
    End Sub
End Class
