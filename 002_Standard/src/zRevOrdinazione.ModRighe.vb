' Recalculates order lines held in DataGridView1 and keeps the totals in DataGridView2 and
' DataGridView3 in step with them. DataGridView2 has four total rows, 0 to 3, which
' aggiornatotaliMOD matches to FIVA1 to FIVA4. DataGridView3 holds two totals in row 0. MODrighe
' moves every line whose column 6 is above 19 to FIVA4, recomputes its column 8 and shifts its
' amounts within total row 3. Button2_Click handles the edited current line: it calls
' modificariga, then aggiornatotaliMOD, then sistemadecimaliMOD, and then re-evaluates which
' buttons are enabled. Amounts are kept as text with a comma decimal separator and padded to two
' decimals after each change.
Imports System.IO

Partial Public Class zRevOrdinazione
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Walks every grid line and acts on each one whose column 6 is above 19. For each such line it
  ''' takes columns 5, 7 and 8 out of total row 3 and DataGridView3, sets column 6 to FIVA4 and
  ''' recomputes column 8. It then adds the three columns back and re-pads all amounts.
  ''' </summary>
  Private Sub MODrighe()
    ' A failure jumps to errHand, which has no Resume, so the remaining lines are skipped. A line
    ' that fails between the subtraction and the re-addition leaves its amounts out of the totals.
    On Error GoTo errHand
    If DataGridView1.RowCount > 0 Then
      For i As Integer = 0 To DataGridView1.RowCount - 1 'aggiorna per tutti i riferimenti
        ' Column 6 is read through ToString and CDbl, so an empty (Nothing) cell or non-numeric
        ' text ends in errHand.
        If CDbl(DataGridView1.Rows(i).Cells(6).Value.ToString) > 19 Then
          Dim vA1, vA2, ka As String
          Dim wr As Double
          Dim ckA, ckB As Integer
          Dim rAiva As Double
          Dim fs1, fs2 As Double
          Dim xxxImp As Object
          Dim Vnimp As Double
          Dim NewFS As Object
          Dim ckIn, ckI0, ckI1 As Integer
          'INCREMENTA I VALORI NEGATIVI DEI TOTALI, IN MODO DA NON FAR VEDERE SUI TOTALI L'EFFETTO SUL E/O CON DESTINAZIONE
          ckB = 0
          ' Total row 3 receives the whole adjustment for every qualifying line, whatever rate the
          ' line had before.
          ckB = 3
          ckA = FIVA4
          ' The line's current amounts are removed before they are recomputed. Adding them back
          ' afterwards then changes the totals only by the difference.
          DataGridView2.Rows(ckB).Cells(0).Value = Math.Round(DataGridView2.Rows(ckB).Cells(0).Value - DataGridView1.Rows(i).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
          DataGridView2.Rows(ckB).Cells(2).Value = Math.Round(DataGridView2.Rows(ckB).Cells(2).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
          DataGridView2.Rows(ckB).Cells(3).Value = Math.Round(DataGridView2.Rows(ckB).Cells(3).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
          DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
          DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
          If UBound(Split(TextBox12.Text, ",")) = 1 Then
            xxxImp = ""
          Else
            xxxImp = ",00"
          End If

          Dim r As Integer
          'per ogni riga modificata verifica se sono presenti sconti e li modifica
          DataGridView1.Rows(i).Cells(6).Value = FIVA4
          If Not DataGridView1.Rows(i).Cells(7).Value = 0 Then 'c'è lo sconto
            fs1 = DataGridView1.Rows(i).Cells(4).Value
            fs2 = DataGridView1.Rows(i).Cells(7).Value
            Vnimp = DataGridView1.Rows(i).Cells(1).Value
            r = FIVA4
            wr = Math.Round((fs1 * Vnimp) - fs2, 2, MidpointRounding.AwayFromZero)
            rAiva = Math.Round((wr * r / 100), 2, MidpointRounding.AwayFromZero)
            ' Taxes the unit price net of the per-unit share of the discount, adds that tax to the
            ' unit price, multiplies by the quantity in column 1 and subtracts the whole discount.
            ' Example with fs1 = 10, fs2 = 2, Vnimp = 4 and r = 10: 10 - 2/4 = 9.5, the tax is
            ' 0.95, and (10 + 0.95) * 4 - 2 = 41.8.
            NewFS = Math.Round((fs1 + (fs1 - fs2 / Vnimp) * r / 100) * Vnimp - fs2, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(i).Cells(8).Value = NewFS
          Else 'non c'è lo sconto
            ' Without a discount, column 8 is the unit price plus tax at the new column 6 rate. It
            ' is rounded to two places before being multiplied by the quantity. Example with price
            ' 10, rate 10 and quantity 3: round(11 - 0, 2) * 3 = 33. Column 7 is zero in this
            ' branch.
            DataGridView1.Rows(i).Cells(8).Value = (Math.Round((DataGridView1.Rows(i).Cells(4).Value + ((DataGridView1.Rows(i).Cells(4).Value) * (DataGridView1.Rows(i).Cells(6).Value / 100))) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)) * (DataGridView1.Rows(i).Cells(1).Value)
          End If
          'aggiornamento totali
          DataGridView2.Rows(ckB).Cells(0).Value = (DataGridView2.Rows(ckB).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
          ' Re-adds the recomputed amounts to the same total row and to DataGridView3, mirroring
          ' the subtraction at the start of the block.
          DataGridView2.Rows(ckB).Cells(2).Value = DataGridView2.Rows(ckB).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
          DataGridView2.Rows(ckB).Cells(3).Value = (DataGridView2.Rows(ckB).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
          DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
          DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)
          ' Pads an amount to two decimals after the comma. With exactly one comma, one digit
          ' after it gets "0" ("12,5" becomes "12,50") and a trailing comma gets "00" ("12,"
          ' becomes "12,00"). Two or more digits after the comma are left as they are. No comma,
          ' or more than one, gets ",00" ("12" becomes "12,00"). An already padded value is
          ' unchanged, so repeating this is harmless.
          xxxImp = ""
          ka = DataGridView1.Rows(i).Cells(4).Value
          If UBound(Split(ka, ",")) = 1 Then
            If ka.LastIndexOf(",") = ka.Length - 2 Then
              xxxImp = "0"
            ElseIf ka.LastIndexOf(",") = ka.Length - 1 Then
              xxxImp = "00"
            Else
              xxxImp = ""
            End If
          Else
            xxxImp = ",00"
          End If
          DataGridView1.Rows(i).Cells(4).Value = ka & xxxImp
          vA1 = DataGridView1.Rows(i).Cells(5).Value
          xxxImp = ""
          If UBound(Split(vA1, ",")) = 1 Then
            If vA1.LastIndexOf(",") = vA1.Length - 2 Then
              xxxImp = "0"
            ElseIf vA1.LastIndexOf(",") = vA1.Length - 1 Then
              xxxImp = "00"
            Else
              xxxImp = ""
            End If
          Else
            xxxImp = ",00"
          End If
          DataGridView1.Rows(i).Cells(5).Value = vA1 & xxxImp
          ka = DataGridView1.Rows(i).Cells(7).Value
          xxxImp = ""
          If UBound(Split(ka, ",")) = 1 Then
            If ka.LastIndexOf(",") = ka.Length - 2 Then
              xxxImp = "0"
            ElseIf ka.LastIndexOf(",") = ka.Length - 1 Then
              xxxImp = "00"
            Else
              xxxImp = ""
            End If
          Else
            xxxImp = ",00"
          End If
          DataGridView1.Rows(i).Cells(7).Value = ka & xxxImp
          Dim vAAA As String
          vAAA = DataGridView1.Rows(i).Cells(8).Value
          xxxImp = ""
          If UBound(Split(vAAA, ",")) = 1 Then
            If vAAA.LastIndexOf(",") = vAAA.Length - 2 Then
              xxxImp = "0"
            ElseIf vAAA.LastIndexOf(",") = vAAA.Length - 1 Then
              xxxImp = "00"
            Else
              xxxImp = ""
            End If
          Else
            xxxImp = ",00"
          End If
          DataGridView1.Rows(i).Cells(8).Value = vAAA & xxxImp
          vA2 = ""
          ' Re-pads every total row, not only row 3, once per qualifying line; column 1 is left as
          ' it is.
          For ckIn = 0 To 3
            For ckI0 = 0 To 3
              If Not ckI0 = 1 Then 'non valorizzato neppure nel database_Nuovo
                vA2 = DataGridView2.Rows(ckIn).Cells(ckI0).Value
                xxxImp = ""
                If UBound(Split(vA2, ",")) = 1 Then
                  If vA2.LastIndexOf(",") = vA2.Length - 2 Then
                    xxxImp = "0"
                  ElseIf vA2.LastIndexOf(",") = vA2.Length - 1 Then
                    xxxImp = "00"
                  Else
                    xxxImp = ""
                  End If
                Else
                  xxxImp = ",00"
                End If
                DataGridView2.Rows(ckIn).Cells(ckI0).Value = vA2 & xxxImp
              End If
            Next
          Next
          vA2 = ""
          ' Same padding for both DataGridView3 totals.
          For ckI1 = 0 To 1
            vA2 = DataGridView3.Rows(0).Cells(ckI1).Value
            xxxImp = ""
            If UBound(Split(vA2, ",")) = 1 Then
              If vA2.LastIndexOf(",") = vA2.Length - 2 Then
                xxxImp = "0"
              ElseIf vA2.LastIndexOf(",") = vA2.Length - 1 Then
                xxxImp = "00"
              Else
                xxxImp = ""
              End If
            Else
              xxxImp = ",00"
            End If
            DataGridView3.Rows(0).Cells(ckI1).Value = vA2 & xxxImp
          Next
        End If
      Next
    End If
' Also reached on normal completion, when Err.Number is 0 and nothing is reported.
errHand:
    If Err.Number <> 0 Then
      MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
      ' The entry is appended to Error.log in the startup folder, and File.AppendAllText creates
      ' the file if it is absent. Day, month, hour and minute are not zero-padded.
      File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    Else

    End If
  End Sub

  ''' <summary>
  ''' Confirms an edit of the current line: it sets Button6, updates totals, re-pads amounts, hides
  ''' itself and then sets Button5.
  ''' </summary>
  Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
    ' And binds tighter than Or in VB. The second group therefore means TextBox20 filled, or both
    ' TextBox21 and TextBox19 filled. Neither operator short-circuits.
    If (Button3.Enabled And Not ComboBox4.Text = "") Or (Not TextBox20.Text = "" Or Not TextBox21.Text = "" And Not TextBox19.Text = "") Then
      Button6.Enabled = True
    Else
      Button6.Enabled = False
    End If
    ' Totals are added only when modificariga returns True. The padding runs in either case, so
    ' the grid text is normalised even when no total changes.
    If modificariga() Then aggiornatotaliMOD()
    sistemadecimaliMOD()
    Button2.Visible = False
    ' From here on an error skips the failing statement. A TextBox14 or TextBox12 that does not
    ' parse leaves its variable at 0; a TextBox14 that is not a number keeps the button off.
    On Error Resume Next
    Dim VALnuovoSconto, PrezzoMax As Double
    VALnuovoSconto = CDbl(TextBox14.Text) * 1
    ' Upper limit for TextBox14 is TextBox12 times TextBox10. For example, 5 and 3 give 15, so a
    ' TextBox14 of 16 disables Button5 while 15 allows it if the other fields are filled.
    PrezzoMax = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
    If Not TextBox10.Text = "" And Not TextBox11.Text = "" And Not TextBox12.Text = "" And Not TextBox14.Text = "" And Not ComboBox2.Text = "" And Not ComboBox3.Text = "" And IsNumeric(TextBox14.Text) And Not VALnuovoSconto > PrezzoMax Then
      Button5.Enabled = True
    Else
      Button5.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Adds the current line's columns 5, 7 and 8 into the total row for the rate in ComboBox3 and
  ''' into DataGridView3. It only adds and removes nothing.
  ''' </summary>
  Private Sub aggiornatotaliMOD()
    On Error GoTo errHand
    Dim rigaPicc, fivapicc As Integer
    ' If ComboBox3's text matches none of FIVA1 to FIVA4, row 0 stays the target.
    rigaPicc = 0
    Select Case ComboBox3.Text
      Case FIVA1
        rigaPicc = 0
        fivapicc = FIVA1
      Case FIVA2
        rigaPicc = 1
        fivapicc = FIVA2
      Case FIVA3
        rigaPicc = 2
        fivapicc = FIVA3
      Case FIVA4
        rigaPicc = 3
        fivapicc = FIVA4
    End Select
    ' If there is no current row, CurrentRow is Nothing. The first access then fails into errHand
    ' before any total is changed.
    DataGridView2.Rows(rigaPicc).Cells(0).Value = (DataGridView2.Rows(rigaPicc).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
    DataGridView2.Rows(rigaPicc).Cells(2).Value = DataGridView2.Rows(rigaPicc).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
    DataGridView2.Rows(rigaPicc).Cells(3).Value = (DataGridView2.Rows(rigaPicc).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
errHand:
    If Err.Number <> 0 Then
      MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
      File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    Else

    End If
  End Sub

  ''' <summary>
  ''' Applies the same padding as MODrighe to the current line's columns 4, 5, 7 and 8 and to all
  ''' totals. It has no error handler, so a failure such as a missing current row is raised to
  ''' Button2_Click.
  ''' </summary>
  Private Sub sistemadecimaliMOD()
    Dim xxxImp As Object
    Dim ka As String
    Dim vA1 As String
    Dim vA2 As String
    Dim vAAA As String
    Dim ckI As Integer
    Dim ckI0 As Integer
    Dim ckI1 As Integer
    xxxImp = ""
    ka = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
    If UBound(Split(ka, ",")) = 1 Then
      If ka.LastIndexOf(",") = ka.Length - 2 Then
        xxxImp = "0"
      ElseIf ka.LastIndexOf(",") = ka.Length - 1 Then
        xxxImp = "00"
      Else
        xxxImp = ""
      End If
    Else
      xxxImp = ",00"
    End If
    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = ka & xxxImp
    vA1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
    xxxImp = ""
    If UBound(Split(vA1, ",")) = 1 Then
      If vA1.LastIndexOf(",") = vA1.Length - 2 Then
        xxxImp = "0"
      ElseIf vA1.LastIndexOf(",") = vA1.Length - 1 Then
        xxxImp = "00"
      Else
        xxxImp = ""
      End If
    Else
      xxxImp = ",00"
    End If
    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = vA1 & xxxImp
    ka = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
    xxxImp = ""
    If UBound(Split(ka, ",")) = 1 Then
      If ka.LastIndexOf(",") = ka.Length - 2 Then
        xxxImp = "0"
      ElseIf ka.LastIndexOf(",") = ka.Length - 1 Then
        xxxImp = "00"
      Else
        xxxImp = ""
      End If
    Else
      xxxImp = ",00"
    End If
    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = ka & xxxImp
    vAAA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
    xxxImp = ""
    If UBound(Split(vAAA, ",")) = 1 Then
      If vAAA.LastIndexOf(",") = vAAA.Length - 2 Then
        xxxImp = "0"
      ElseIf vAAA.LastIndexOf(",") = vAAA.Length - 1 Then
        xxxImp = "00"
      Else
        xxxImp = ""
      End If
    Else
      xxxImp = ",00"
    End If
    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = vAAA & xxxImp
    vA2 = ""
    ' Total rows 0 to 3 in columns 0, 2 and 3, so DataGridView2 must already hold four rows.
    For ckI = 0 To 3
      For ckI0 = 0 To 3
        If Not ckI0 = 1 Then 'non valorizzato neppure nel database_Nuovo
          vA2 = DataGridView2.Rows(ckI).Cells(ckI0).Value
          xxxImp = ""
          If UBound(Split(vA2, ",")) = 1 Then
            If vA2.LastIndexOf(",") = vA2.Length - 2 Then
              xxxImp = "0"
            ElseIf vA2.LastIndexOf(",") = vA2.Length - 1 Then
              xxxImp = "00"
            Else
              xxxImp = ""
            End If
          Else
            xxxImp = ",00"
          End If
          DataGridView2.Rows(ckI).Cells(ckI0).Value = vA2 & xxxImp
        End If
      Next
    Next
    vA2 = ""
    ' Both DataGridView3 totals in row 0 receive the same padding.
    For ckI1 = 0 To 1
      vA2 = DataGridView3.Rows(0).Cells(ckI1).Value
      xxxImp = ""
      If UBound(Split(vA2, ",")) = 1 Then
        If vA2.LastIndexOf(",") = vA2.Length - 2 Then
          xxxImp = "0"
        ElseIf vA2.LastIndexOf(",") = vA2.Length - 1 Then
          xxxImp = "00"
        Else
          xxxImp = ""
        End If
      Else
        xxxImp = ",00"
      End If
      DataGridView3.Rows(0).Cells(ckI1).Value = vA2 & xxxImp
    Next
  End Sub

End Class
