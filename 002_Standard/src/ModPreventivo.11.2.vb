' Edits one line of a quote held in DataGridView1 and keeps the summary grids in step with it.
' modificariga takes the selected row's old amounts out of the per-rate totals in DataGridView2
' and the totals in DataGridView3. It then copies the edited values from the form's boxes back
' into the row and recomputes the row's amounts. sistemadecimaliMOD pads that row's amounts and
' the summary cells to two comma decimals, and both methods act on DataGridView1.CurrentRow.
' Amounts are kept as strings and multiplied through late-bound conversion, so their comma format
' must parse under the current culture.
Imports System.Data.OleDb

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pads amount strings to two decimals with a comma separator: the current row's cells 4, 5, 7
    ''' and 8, the summary cells of DataGridView2, and both cells of DataGridView3. It only appends
    ''' characters and never rounds or trims, so "12,345" stays as it is.
    ''' </summary>
    Private Sub sistemadecimaliMOD()

        Dim conta As Object = ""


        ' Split on "," gives two parts only when there is exactly one comma. For example, "12,5"
        ' has the comma second to last and becomes "12,50", "12," becomes "12,00", and "12" has no
        ' comma and becomes "12,00".
        Dim PREZZO As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        If UBound(Split(PREZZO, ",")) = 1 Then
            If PREZZO.LastIndexOf(",") = PREZZO.Length - 2 Then
                conta = "0"
            ElseIf PREZZO.LastIndexOf(",") = PREZZO.Length - 1 Then
                conta = "00"
            Else
                conta = ""
            End If
        Else
            conta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = PREZZO & conta

        Dim TOTALE As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        conta = ""
        If UBound(Split(TOTALE, ",")) = 1 Then
            If TOTALE.LastIndexOf(",") = TOTALE.Length - 2 Then
                conta = "0"
            ElseIf TOTALE.LastIndexOf(",") = TOTALE.Length - 1 Then
                conta = "00"
            Else
                conta = ""
            End If
        Else
            conta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = TOTALE & conta

        Dim PREZZOINT As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        conta = ""
        If UBound(Split(PREZZOINT, ",")) = 1 Then
            If PREZZOINT.LastIndexOf(",") = PREZZOINT.Length - 2 Then
                conta = "0"
            ElseIf PREZZOINT.LastIndexOf(",") = PREZZOINT.Length - 1 Then
                conta = "00"
            Else
                conta = ""
            End If
        Else
            conta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = PREZZOINT & conta

        Dim PREZZOPIEN As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        conta = ""
        If UBound(Split(PREZZOPIEN, ",")) = 1 Then
            If PREZZOPIEN.LastIndexOf(",") = PREZZOPIEN.Length - 2 Then
                conta = "0"
            ElseIf PREZZOPIEN.LastIndexOf(",") = PREZZOPIEN.Length - 1 Then
                conta = "00"
            Else
                conta = ""
            End If
        Else
            conta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = PREZZOPIEN & conta


        ' Rows 0 to 3 are the four rate rows that modificariga selects. Column 1 is skipped, and
        ' only columns 0, 2 and 3 hold amounts here.
        Dim STRPAR As String = ""
        For indiceRiga As Integer = 0 To 3
            For indiceColonna As Integer = 0 To 3
                If indiceColonna <> 1 Then
                    STRPAR = DataGridView2.Rows(indiceRiga).Cells(indiceColonna).Value
                    conta = ""
                    If UBound(Split(STRPAR, ",")) = 1 Then
                        If STRPAR.LastIndexOf(",") = STRPAR.Length - 2 Then
                            conta = "0"
                        ElseIf STRPAR.LastIndexOf(",") = STRPAR.Length - 1 Then
                            conta = "00"
                        Else
                            conta = ""
                        End If
                    Else
                        conta = ",00"
                    End If
                    DataGridView2.Rows(indiceRiga).Cells(indiceColonna).Value = STRPAR & conta
                End If
            Next
        Next


        STRPAR = ""
        ' DataGridView3 has a single totals row, and its cells 0 and 1 mirror the row cells 7 and
        ' 8.
        For indiceCella As Integer = 0 To 1
            STRPAR = DataGridView3.Rows(0).Cells(indiceCella).Value
            conta = ""
            If UBound(Split(STRPAR, ",")) = 1 Then
                If STRPAR.LastIndexOf(",") = STRPAR.Length - 2 Then
                    conta = "0"
                ElseIf STRPAR.LastIndexOf(",") = STRPAR.Length - 1 Then
                    conta = "00"
                Else
                    conta = ""
                End If
            Else
                conta = ",00"
            End If
            DataGridView3.Rows(0).Cells(indiceCella).Value = STRPAR & conta
        Next


    End Sub

    ''' <summary>
    ''' Rewrites the selected row from the edit controls. The order matters: the row's old cells 5,
    ''' 7 and 8 must be taken out of the totals before the row is overwritten, because afterwards
    ''' those values are gone.
    ''' </summary>
    Private Sub modificariga()

        Err.Clear()
        Try
            Dim prezzo As Double
            Dim importo As Double
            Dim PMcalcolo As Object
            Dim ART As Double

            Dim scontolistino As Integer
            Dim COLLIN As Double
            Dim COSTON As Double
            Dim IMPOINT As Double


            Dim PIEDINO As Double
            Dim GENERALE As Integer
            Dim RIGA As String
            Dim CODICE_ARROTONDAMENTO As Integer

            CODICE_ARROTONDAMENTO = 0
            ' Matches the row's rate in cell 6 against FIVA1 to FIVA4 to pick the DataGridView2
            ' row, 0 to 3. When none matches, the index stays 0, so the first rate row is used.
            RIGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            If RIGA = CStr(FIVA1) Then
                CODICE_ARROTONDAMENTO = 0
                GENERALE = FIVA1
            ElseIf RIGA = CStr(FIVA2) Then
                CODICE_ARROTONDAMENTO = 1
                GENERALE = FIVA2
            ElseIf RIGA = CStr(FIVA3) Then
                CODICE_ARROTONDAMENTO = 2
                GENERALE = FIVA3
            ElseIf RIGA = CStr(FIVA4) Then
                CODICE_ARROTONDAMENTO = 3
                GENERALE = FIVA4
            End If

            ' Each total is reduced by the old row value and rounded half away from zero to cents.
            ' For example, a total of 100,00 less a row total of 24,40 gives 75,6.
            DataGridView2.Rows(CODICE_ARROTONDAMENTO).Cells(0).Value = Math.Round(DataGridView2.Rows(CODICE_ARROTONDAMENTO).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView2.Rows(CODICE_ARROTONDAMENTO).Cells(2).Value = Math.Round(DataGridView2.Rows(CODICE_ARROTONDAMENTO).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView2.Rows(CODICE_ARROTONDAMENTO).Cells(3).Value = Math.Round(DataGridView2.Rows(CODICE_ARROTONDAMENTO).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

            ' This runs after the old amounts are removed and before any cell of the row is
            ' rewritten.
            controlloartiva()


            Dim PUNTI As Object
            ' When the typed price already has one comma, no suffix is added. Otherwise ",00" is
            ' appended to the rounded number's text.
            If UBound(Split(TextBox12.Text, ",")) = 1 Then
                PUNTI = ""
            Else
                PUNTI = ",00"
            End If


            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text


            ' If parsing fails, prezzo is 0, so the row gets a zero price instead of an error.
            Double.TryParse(TextBox12.Text, prezzo)

            ' Cell 4 holds the price rounded to cents for display. Cell 9 keeps three decimals and
            ' feeds the final amount below.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = (Math.Round(prezzo, 2, MidpointRounding.AwayFromZero)).ToString & PUNTI
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = (Math.Round(prezzo, 3, MidpointRounding.AwayFromZero)).ToString & PUNTI
            ' A rate of "0" also sets ARTIVA to 1 and locks ComboBox6.
            If ComboBox3.Text = "0" Then
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
                ARTIVA = 1
                ComboBox6.Enabled = False
            Else
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
            End If
            If UBound(Split(TextBox14.Text, ",")) = 1 Then
                PUNTI = ""
            Else
                PUNTI = ",00"
            End If
            ' Multiplying by 1 converts the text to a number and back to text, which drops any
            ' leading zeros before the suffix is added.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & PUNTI

            ' Row total is quantity (cell 1) times the two-decimal price (cell 4). Both are
            ' strings converted at run time.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            importo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

            ' Any deposit other than 0, one below 1 included, takes this branch.
            If CDbl(TextBox14.Text) <> 0 Then

                ' Worked example: COSTON 10, COLLIN 2, IMPOINT 4, rate 22. IMPOINT/COLLIN is 2,
                ' and (10 - 2) * 22 / 100 = 1,76. Then (10 + 1,76) * 2 - 4 = 19,52, which goes to
                ' cell 8. The rate is held as an Integer, so a fractional rate is rounded first.
                COSTON = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value)
                IMPOINT = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
                COLLIN = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
                scontolistino = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)
                ART = Math.Round(COSTON * COLLIN - IMPOINT, 2, MidpointRounding.AwayFromZero)
                PIEDINO = Math.Round(ART * scontolistino / 100, 2, MidpointRounding.AwayFromZero)
                PMcalcolo = Math.Round((COSTON + ((COSTON - (IMPOINT / COLLIN)) * scontolistino / 100)) * COLLIN - IMPOINT, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = PMcalcolo

            Else
                ' With no deposit, cell 8 is (price + price at 3 decimals × rate/100 − cell 7),
                ' rounded to cents, times the quantity. For example, 10 at 22% with quantity 3
                ' gives 12,2 × 3 = 36,6. This is the first branch's formula with IMPOINT at 0,
                ' apart from where the rounding happens.
                Double.TryParse(TextBox12.Text, prezzo)
                prezzo = Math.Round(prezzo, 3, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round((Math.Round((prezzo + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

            End If

            ' Err.Number is normally 0 at this point because it was cleared on entry, so this path
            ' reports only an error recorded without an exception reaching the Catch.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            End If
        Catch
            ' Inside Catch, the Err object carries the caught exception's number and description.
            ' The error is shown to the user and appended to Error.log beside the executable with
            ' the day, month, year, hour and minute.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills TextBox13 with the CONTENUTO stored for the ARTIVA code chosen in ComboBox6, using the
    ''' shared objConnection.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' The connection is opened here if needed and closed at the end. So it is always left
        ' closed, even if it was already open on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim ARTIV As String = ComboBox6.Text

        ' OleDb binds parameters by position, so the "@ARTIVA" name given below does not matter;
        ' only the order of the ? markers does.
        Dim stmSql = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"

        objCommand = New OleDbCommand(stmSql, objConnection)
        objCommand.Parameters.AddWithValue("@ARTIVA", ARTIV)

        objReader = objCommand.ExecuteReader()

        ' The result of Read is not checked, so the code assumes the code exists in the table.
        ' With no matching row, reading column 0 throws, and nothing here catches it.
        objReader.Read()

        TextBox13.Text = objReader(0).ToString


        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

End Class
