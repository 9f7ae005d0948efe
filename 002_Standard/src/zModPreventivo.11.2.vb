' Rewrites the selected row of DataGridView1 from the editing controls, keeps the per-rate summary
' in DataGridView2 and the totals in DataGridView3 in step with it, and looks up text for the
' ComboBox6 selection. modificariga first takes the row's old amounts out of the summary row
' matching its IVA rate and out of the totals. It then overwrites the row from the text boxes and
' combo boxes and recomputes its amounts. sistemadecimaliMOD works on the same current row and
' summary cells, padding their text to two comma decimals. These routines need
' DataGridView1.CurrentRow to be set, and they share the form fields FIVA1 to FIVA4, ARTIVA and
' objConnection.
Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

#Region "ROBA DI CONTROLLO RIGHE"
    ''' <summary>
    ''' Pads cells 4, 5, 7 and 8 of the current row, cells 0, 2 and 3 of DataGridView2 rows 0 to 3,
    ''' and cells 0 and 1 of DataGridView3 row 0 to two comma decimals, working on each value as
    ''' text. With exactly one comma, "12,5" gets "0" and becomes "12,50", "12," gets "00" and
    ''' becomes "12,00", and "12,345" is left as is. Any other comma count, including none, appends
    ''' ",00", so "12" becomes "12,00".
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        'REGOLO DECIMALI PER VISUALIZZARE CONTO DECIMALI CORRETTO SU CELLE NUMERICHE
        Dim Aggiunta As Object = ""

        ' Assigning Value to a String turns a numeric cell into its text form, which is what the
        ' comma checks work on.
        Dim NumeroValore As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value 'valore non formattato
        If UBound(Split(NumeroValore, ",")) = 1 Then 'se ha una virgola in mezzo(UBound funziona come split)
            If NumeroValore.LastIndexOf(",") = NumeroValore.Length - 2 Then
                Aggiunta = "0"
            ElseIf NumeroValore.LastIndexOf(",") = NumeroValore.Length - 1 Then
                Aggiunta = "00"
            Else
                Aggiunta = ""
            End If
        Else
            Aggiunta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = NumeroValore & Aggiunta

        NumeroValore = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value 'valore non formattato
        Aggiunta = ""
        If UBound(Split(NumeroValore, ",")) = 1 Then 'se ha una virgola in mezzo(UBound funziona come split)
            If NumeroValore.LastIndexOf(",") = NumeroValore.Length - 2 Then
                Aggiunta = "0"
            ElseIf NumeroValore.LastIndexOf(",") = NumeroValore.Length - 1 Then
                Aggiunta = "00"
            Else
                Aggiunta = ""
            End If
        Else
            Aggiunta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = NumeroValore & Aggiunta

        NumeroValore = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value 'valore non formattato
        Aggiunta = ""
        If UBound(Split(NumeroValore, ",")) = 1 Then 'se ha una virgola in mezzo(UBound funziona come split)
            If NumeroValore.LastIndexOf(",") = NumeroValore.Length - 2 Then
                Aggiunta = "0"
            ElseIf NumeroValore.LastIndexOf(",") = NumeroValore.Length - 1 Then
                Aggiunta = "00"
            Else
                Aggiunta = ""
            End If
        Else
            Aggiunta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = NumeroValore & Aggiunta

        NumeroValore = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value 'valore non formattato
        Aggiunta = ""
        If UBound(Split(NumeroValore, ",")) = 1 Then 'se ha una virgola in mezzo(UBound funziona come split)
            If NumeroValore.LastIndexOf(",") = NumeroValore.Length - 2 Then
                Aggiunta = "0"
            ElseIf NumeroValore.LastIndexOf(",") = NumeroValore.Length - 1 Then
                Aggiunta = "00"
            Else
                Aggiunta = ""
            End If
        Else
            Aggiunta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = NumeroValore & Aggiunta


        Dim ValoreNumerico As String = ""
        Dim I As Integer
        ' Rows 0 to 3 are the four rate rows. Column 1 is left untouched, so only columns 0, 2 and
        ' 3 are padded, the same columns modificariga adjusts.
        For I = 0 To 3
            For II As Integer = 0 To 3
                If II <> 1 Then
                    ValoreNumerico = DataGridView2.Rows(I).Cells(II).Value 'valore non formattato
                    Aggiunta = ""
                    If UBound(Split(ValoreNumerico, ",")) = 1 Then 'se ha una virgola in mezzo(UBound funziona come split)
                        If ValoreNumerico.LastIndexOf(",") = ValoreNumerico.Length - 2 Then
                            Aggiunta = "0"
                        ElseIf ValoreNumerico.LastIndexOf(",") = ValoreNumerico.Length - 1 Then
                            Aggiunta = "00"
                        Else
                            Aggiunta = ""
                        End If
                    Else
                        Aggiunta = ",00"
                    End If
                    DataGridView2.Rows(I).Cells(II).Value = ValoreNumerico & Aggiunta
                End If
            Next
        Next

        ValoreNumerico = ""
        ' Only the two cells of the first row are padded, the same two totals modificariga
        ' subtracts from.
        For I = 0 To 1
            ValoreNumerico = DataGridView3.Rows(0).Cells(I).Value 'valore non formattato
            Aggiunta = ""
            If UBound(Split(ValoreNumerico, ",")) = 1 Then 'se ha una virgola in mezzo(UBound funziona come split)
                If ValoreNumerico.LastIndexOf(",") = ValoreNumerico.Length - 2 Then
                    Aggiunta = "0"
                ElseIf ValoreNumerico.LastIndexOf(",") = ValoreNumerico.Length - 1 Then
                    Aggiunta = "00"
                Else
                    Aggiunta = ""
                End If
            Else
                Aggiunta = ",00"
            End If
            DataGridView3.Rows(0).Cells(I).Value = ValoreNumerico & Aggiunta
        Next

    End Sub

    ''' <summary>
    ''' Replaces the current row with the values in the editing controls. The row's old amounts are
    ''' taken out of the summary grids first, then the row is rebuilt and its totals recomputed.
    ''' This method only subtracts, so it never adds the new amounts to DataGridView2 or
    ''' DataGridView3.
    ''' </summary>
    Private Sub modificariga()
        Dim SOMMATOT As Double = 0

        Dim IVA As Integer = 0
        Dim SOMMAIVA As Double = 0

        Dim totaleR As Object = 0
        Dim PrezzoNetto As Double = 0

        Dim QUANTITA As Double = 0
        Dim PRLISTINO As Double = 0
        Dim Sconto As Double = 0

        Try
            Dim Pidde As String
            ' Column 6 still holds the rate from the row's previous state, and that rate decides
            ' which summary row the old amounts come out of.
            Pidde = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

            ' When the rate matches none of FIVA1 to FIVA4, RI stays 0 and IVA stays 0, so the old
            ' amounts come out of the first summary row.
            Dim RI As Integer = 0
            If Pidde = CStr(FIVA1) Then
                RI = 0
                IVA = FIVA1
            ElseIf Pidde = CStr(FIVA2) Then
                RI = 1
                IVA = FIVA2
            ElseIf Pidde = CStr(FIVA3) Then
                RI = 2
                IVA = FIVA3
            ElseIf Pidde = CStr(FIVA4) Then
                RI = 3
                IVA = FIVA4
            End If

            ' Must run before the row is overwritten, because it reads the old columns 5, 7 and 8.
            ' Results are rounded to cents, half away from zero, so a summary of 100,00 minus an
            ' old 30,005 gives 69,99 after rounding 69,995 away from zero.
            DataGridView2.Rows(RI).Cells(0).Value = Math.Round(DataGridView2.Rows(RI).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView2.Rows(RI).Cells(2).Value = Math.Round(DataGridView2.Rows(RI).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView2.Rows(RI).Cells(3).Value = Math.Round(DataGridView2.Rows(RI).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

            ' The same old sconto and totaleR also come out of the two totals.
            DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

            controlloartiva()

            Dim AggIva As Object = "" 'abbinata alla sistemazione dei decimali 00
            ' AggIva becomes ",00" only when the price text has no single comma, so a typed "10"
            ' ends up as "10,00" in columns 4 and 9.
            If UBound(Split(TextBox12.Text, ",")) = 1 Then 'se ha una virgola in mezzo(UBound funziona come split)
                AggIva = ""
            Else
                AggIva = ",00"
            End If

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

            ' On unparsable text TryParse leaves PRLISTINO at 0, so columns 4 and 9 get 0 plus the
            ' padding.
            Double.TryParse(TextBox12.Text, PRLISTINO)
            'sistemacela numerica con i decimali dell'iva (2)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = (Math.Round(PRLISTINO, 2, MidpointRounding.AwayFromZero).ToString) & (AggIva)
            'sistemacela numerica TOTALErigaIVA con i decimali dell'iva in +(3)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = (Math.Round(PRLISTINO, 3, MidpointRounding.AwayFromZero).ToString) & (AggIva)
            ' A rate of "0" stores 0 in column 6, sets ARTIVA to 1 and disables ComboBox6. Any
            ' other text is stored in column 6 as typed.
            If ComboBox3.Text = "0" Then
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
                ARTIVA = 1
                ComboBox6.Enabled = False
            Else
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
            End If

            ' Multiplying TextBox14.Text by 1 just below converts the discount text to a number
            ' before the padding is appended, so "5" becomes "5,00". Text that is not a number
            ' throws and ends in the Catch.
            If UBound(Split(TextBox14.Text, ",")) = 1 Then 'se ha una virgola in mezzo(UBound funziona come split)
                AggIva = ""
            Else
                AggIva = ",00"
            End If
            'sconto(7)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & (AggIva)

            'totaleriga(5)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

            PrezzoNetto = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

            'totaleR(8)
            If CDbl(TextBox14.Text) <> 0 Then
                ' Runs when the discount is not zero. QUANTITA holds the price from column 9,
                ' PRLISTINO the quantity from column 1, and RI the rate from column 6. For
                ' example, with price 10, quantity 2, sconto 4 and rate 22, SOMMATOT is 16 and
                ' SOMMAIVA is 3,52. totaleR is (10 + (10 − 4/2) × 0,22) × 2 − 4 = 19,52, the
                ' discounted amount plus its IVA.
                QUANTITA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value 'PREZZO CON IVA(COLONNA9)
                Sconto = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value  'SCONTO PARZIALE
                PRLISTINO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value 'QUANTITA
                RI = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value 'IVA
                SOMMATOT = Math.Round(QUANTITA * PRLISTINO - Sconto, 2, MidpointRounding.AwayFromZero)
                SOMMAIVA = Math.Round((SOMMATOT * RI) / 100, 2, MidpointRounding.AwayFromZero)
                totaleR = Math.Round((QUANTITA + (QUANTITA - (Sconto / PRLISTINO)) * RI / 100) * PRLISTINO - Sconto, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = totaleR
            Else
                ' Runs when the discount is zero. The price is parsed again and rounded to three
                ' decimals, then IVA on column 9 is added, the discount subtracted, and the result
                ' multiplied by the quantity. For example, price 10, rate 22 and quantity 3 give
                ' (10 + 2,2 − 0) × 3 = 36,6.
                Double.TryParse(TextBox12.Text, PRLISTINO)
                'SCORPORAZIONE

                'sistemacela numerica con i decimali dell'arrotondamento a 3 dell'IVA
                PRLISTINO = Math.Round(PRLISTINO, 3, MidpointRounding.AwayFromZero)

                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(PRLISTINO + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
            End If

            ' This check also runs on the normal path, and it fires only when Err already holds a
            ' nonzero number.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbNewLine & _
                       "Contattare il Fornitore del Software per segnalare l'errore.")
                ' Each entry goes on one line of Error.log in the application folder, with
                ' day/month/year, hour:minute, Err.Number, Err.Erl and Err.Description.
                ' AppendAllText creates the file if it does not exist.
                System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", _
                                             DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                             " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            End If
        Catch

            ' Any exception in the body lands here and is not rethrown. Steps already done, such
            ' as the subtractions from the summary grids, stay in place.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbNewLine & _
                       "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", _
                                             DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                             " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            End If

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Puts into TextBox13 the CONTENUTO of the ARTIVA row whose ARTIVA column equals the ComboBox6
    ''' text, using the shared connection.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Dim objCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim objDR As MySql.Data.MySqlClient.MySqlDataReader
        ' Opens the connection only if it is closed. The Finally below closes it whatever its
        ' state was when the handler started.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '----------------------------------------------------------------------------
        Dim Ricerca As String = ComboBox6.Text
        Dim MySqlEvanescente = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@ARTIVA"
        objCmd = New MySql.Data.MySqlClient.MySqlCommand(MySqlEvanescente, objConnection)
        ' The selected text is passed as a parameter value rather than spliced into the SQL
        ' string.
        objCmd.Parameters.AddWithValue("@ARTIVA", Ricerca)
        objDR = objCmd.ExecuteReader
        Try
            ' Only the first row read is used. If no row matches, Read returns False and Item(0)
            ' throws, and the Finally still closes the reader and the connection.
            objDR.Read()
            TextBox13.Text = objDR.Item(0).ToString
        Finally
            objDR.Close()
            '----------------------------------------------------------------------------
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub

End Class
