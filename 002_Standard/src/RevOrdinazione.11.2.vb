' Recomputes one edited line of an order grid and keeps two summary grids in step with it.
' modificariga takes the current row of DataGridView1 and first removes that row's old amounts
' from the per-rate row of DataGridView2 and from the single total row of DataGridView3. It then
' rewrites the row from the input controls and recomputes its total. sistemadecimaliMOD pads
' comma-decimal text in those same cells to two decimals. The ComboBox6 handler reads a value from
' the ARTIVA table through the form's shared objConnection and shows it in TextBox13.
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pads amounts to two decimals with a comma separator in three places: cells 4, 5, 7 and 8 of
    ''' the current DataGridView1 row, columns 0, 2 and 3 of DataGridView2 rows 0 to 3, and columns
    ''' 0 and 1 of DataGridView3 row 0. It needs a current row, and each cell value is converted
    ''' implicitly to String.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim RESTO2 = ""
        Dim sum2 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        ' UBound = 1 means exactly one comma, so text with no comma or with several commas gets
        ' ",00". For example "12,5" becomes "12,50", "12," becomes "12,00" and "7" becomes "7,00",
        ' while "1,234" is left unchanged.
        If UBound(Split(sum2, ",")) = 1 Then
            If sum2.LastIndexOf(",") = sum2.Length - 2 Then
                RESTO2 = "0"
            Else
                If sum2.LastIndexOf(",") = sum2.Length - 1 Then
                    RESTO2 = "00"
                Else
                    RESTO2 = ""
                End If
            End If
        Else
            RESTO2 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = sum2 & RESTO2
        Dim RESTO3 = ""
        Dim sum3 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value

        If UBound(Split(sum3, ",")) = 1 Then
            If sum3.LastIndexOf(",") = sum3.Length - 2 Then
                RESTO3 = "0"
            Else
                If sum3.LastIndexOf(",") = sum3.Length - 1 Then
                    RESTO3 = "00"
                Else
                    RESTO3 = ""
                End If
            End If
        Else
            RESTO3 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = sum3 & RESTO3
        Dim RESTO5 = ""
        Dim sum5 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        If UBound(Split(sum5, ",")) = 1 Then
            If sum5.LastIndexOf(",") = sum5.Length - 2 Then
                RESTO5 = "0"
            Else
                If sum5.LastIndexOf(",") = sum5.Length - 1 Then
                    RESTO5 = "00"
                Else
                    RESTO5 = ""
                End If
            End If
        Else
            RESTO5 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = sum5 & RESTO5
        Dim RESTO6 = ""
        Dim sum6 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

        If UBound(Split(sum6, ",")) = 1 Then
            If sum6.LastIndexOf(",") = sum6.Length - 2 Then
                RESTO6 = "0"
            Else
                If sum6.LastIndexOf(",") = sum6.Length - 1 Then
                    RESTO6 = "00"
                Else
                    RESTO6 = ""
                End If
            End If
        Else
            RESTO6 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = sum6 & RESTO6

        ' Walks the four DataGridView2 rows that modificariga addresses by index 0 to 3 and skips
        ' column 1, so the grid must hold at least four rows.
        Dim intNumIterazioni4 As Integer = 0
        Dim sumv As String = ""
        Dim b As Integer = 0
        While intNumIterazioni4 <= 3

            'qui inizio il ciclo
            b = 0


            While b <= 3
                If b <> 1 Then
                    sumv = DataGridView2.Rows(intNumIterazioni4).Cells(b).Value

                    Dim RESTO1 = ""
                    If UBound(Split(sumv, ",")) = 1 Then
                        If sumv.LastIndexOf(",") = sumv.Length - 2 Then
                            RESTO1 = "0"
                        Else
                            If sumv.LastIndexOf(",") = sumv.Length - 1 Then
                                RESTO1 = "00"
                            Else
                                RESTO1 = ""
                            End If

                        End If
                    Else
                        RESTO1 = ",00"
                    End If
                    DataGridView2.Rows(intNumIterazioni4).Cells(b).Value = sumv & RESTO1
                End If

                b += 1
            End While
            intNumIterazioni4 += 1
        End While
        sumv = ""
        Dim intNumIterazioni5 As Integer = 0

        ' Only row 0, columns 0 and 1, which are the same two totals that modificariga adjusts.
        While intNumIterazioni5 <= 1
            sumv = DataGridView3.Rows(0).Cells(intNumIterazioni5).Value

            Dim RESTO1 = ""
            If UBound(Split(sumv, ",")) = 1 Then
                If sumv.LastIndexOf(",") = sumv.Length - 2 Then
                    RESTO1 = "0"
                Else
                    If sumv.LastIndexOf(",") = sumv.Length - 1 Then
                        RESTO1 = "00"
                    Else
                        RESTO1 = ""
                    End If

                End If
            Else
                RESTO1 = ",00"
            End If
            DataGridView3.Rows(0).Cells(intNumIterazioni5).Value = sumv & RESTO1

            intNumIterazioni5 += 1
        End While
    End Sub
    ''' <summary>
    ''' Applies the edit to the current DataGridView1 row in a fixed order. First the row's old
    ''' amounts come out of the totals, then the row is overwritten from ComboBox2, TextBox10,
    ''' ComboBox5, TextBox11, TextBox12, ComboBox3 and TextBox14, and finally the row total in cell
    ''' 8 is recomputed.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo errorHandler
        Dim resto = ""
        Dim nettomerceprezzo As Double
        Dim qassociata As Integer
        Dim qualeaIVA As Integer
        Dim qivatxt As String
        Dim valespeseaccessorie1 As Double
        Dim valspesegen1 As Double
        Dim valspeseincasso As Double
        Dim multi2 As Double
        Dim nSconto As Double
        Dim vsomma As Double
        Dim value As String








        ' Stays 0 when the row's rate matches none of FIVA1 to FIVA4, so an unmatched rate adjusts
        ' row 0 of DataGridView2.
        qualeaIVA = 0


        qivatxt = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        If qivatxt = FIVA1 Then
            qualeaIVA = 0
            qassociata = FIVA1
        Else
            If qivatxt = FIVA2 Then
                qualeaIVA = 1
                qassociata = FIVA2
            Else
                If qivatxt = FIVA3 Then
                    qualeaIVA = 2
                    qassociata = FIVA3
                Else
                    If qivatxt = FIVA4 Then
                        qualeaIVA = 3
                        qassociata = FIVA4
                    End If
                End If
            End If
        End If

        ' These lines read cells 5, 7 and 8 before they are rewritten below, so they remove the
        ' old amounts. Moving them after the rewrite would subtract the new ones instead. Each
        ' result is rounded to two decimals away from zero, for example 0.125 becomes 0.13.
        DataGridView2.Rows(qualeaIVA).Cells(0).Value = Math.Round(DataGridView2.Rows(qualeaIVA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(qualeaIVA).Cells(2).Value = Math.Round(DataGridView2.Rows(qualeaIVA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(qualeaIVA).Cells(3).Value = Math.Round(DataGridView2.Rows(qualeaIVA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()

        ' resto is empty when the text already holds exactly one comma and ",00" otherwise. It is
        ' appended to both cell 4 and cell 9.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            resto = ""
        Else
            resto = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text


        ' When parsing fails, TryParse leaves nettomerceprezzo at 0, so unreadable text writes a
        ' price of 0.
        Double.TryParse(TextBox12.Text, nettomerceprezzo)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(nettomerceprezzo, 2, MidpointRounding.AwayFromZero).ToString & resto


        ' Cell 9 keeps the price to three decimals, and both total branches below read it.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(nettomerceprezzo, 3, MidpointRounding.AwayFromZero).ToString & resto

        ' A rate of "0" stores a numeric 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If


        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            resto = ""
        Else
            resto = ",00"
        End If

        ' Multiplying by 1 turns the TextBox14 text into a number before the concatenation.
        ' Non-numeric text raises an error that goes to errorHandler.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & resto

        ' Line amount is quantity times price, for example 2 × 10 = 20.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        valspeseincasso = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Any discount other than 0, one below 1 (for example 0,50) as well, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            ' qassociata and qualeaIVA are reused here to hold the quantity and the VAT rate. Both
            ' are Integer, so fractional values are rounded to whole numbers when assigned.
            nettomerceprezzo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            nSconto = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            qassociata = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            qualeaIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            valspesegen1 = Math.Round(nettomerceprezzo * qassociata - nSconto, 2, MidpointRounding.AwayFromZero)
            valespeseaccessorie1 = Math.Round(valspesegen1 * qualeaIVA / 100, 2, MidpointRounding.AwayFromZero)
            ' Gross total of a discounted line, VAT added on the line amount less the discount.
            ' For price 10, quantity 2, discount 4 and VAT 22: 20 + (20 - 4) * 22 / 100 - 4 =
            ' 19.52, which equals net 16 plus VAT 3.52. A quantity of 0 gives a finite value.
            value = Math.Round(nettomerceprezzo * qassociata + (nettomerceprezzo * qassociata - nSconto) * qualeaIVA / 100 - nSconto, 2, MidpointRounding.AwayFromZero)

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = value
        Else
            ' Undiscounted path: the unit price plus its VAT is rounded to two decimals and then
            ' multiplied by the quantity. For price 10, VAT 22 and quantity 2, multi2 is 2.2,
            ' vsomma is 12.2 and cell 8 becomes 24.4.
            Double.TryParse(TextBox12.Text, nettomerceprezzo)
            nettomerceprezzo = Math.Round(nettomerceprezzo, 3, MidpointRounding.AwayFromZero)
            nettomerceprezzo = nettomerceprezzo.ToString
            multi2 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100
            vsomma = nettomerceprezzo + multi2 - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(vsomma, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")

            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        ' Ends the normal path so that it never falls into the handler below.
        Exit Sub

' Reports the error in a message box with its number and the form name. It also appends one line
' to Error.log in the startup folder with day/month/year, hour:minute, Err.Number, Err.Erl and
' Err.Description, and AppendAllText creates the file if it is absent.
errorHandler:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
             "Contattare il Fornitore del Software per segnalare l'errore.")

            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If

    End Sub

    ''' <summary>
    ''' Looks up the CONTENUTO value for the ARTIVA entry chosen in ComboBox6 and shows it in
    ''' TextBox13.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Dim ObjcmdProduct As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader = Nothing

        ' The shared connection is opened only when closed and is closed again in Finally, so
        ' every selection leaves it closed, even when ExecuteReader throws.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim UPPERTXT As String = ComboBox6.Text

        Dim strSQLProduct = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"

        ObjcmdProduct = New OleDb.OleDbCommand(strSQLProduct, objConnection)
        ' OleDb binds parameters by position, so the "?" name has no effect and only the order
        ' matters.
        ObjcmdProduct.Parameters.AddWithValue("?", UPPERTXT)
        Try
            myReader = ObjcmdProduct.ExecuteReader()
            ' Only the first column of the first row is used. When nothing matches, TextBox13
            ' keeps its previous text.
            If myReader.Read() Then TextBox13.Text = myReader.Item(0).ToString
        Finally
            If myReader IsNot Nothing Then myReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

End Class
