' Recalculates the selected order line in DataGridView1 from the form's input controls, keeps the
' per-VAT-rate summary in DataGridView2 and the totals in DataGridView3 in step with that line,
' and pads amounts shown as text to two decimals after a comma. modificariga takes the line's old
' amounts out of both summary grids before it overwrites the line. Once the line is overwritten,
' its old amounts can no longer be read. ComboBox6_SelectedIndexChanged uses the shared
' objConnection to look up the text for a chosen VAT code.
Imports MySql.Data.MySqlClient

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads amount text to two decimals in place: cells 4, 5, 7 and 8 of the current DataGridView1
    ''' row, columns 0, 2 and 3 of DataGridView2 rows 0–3, and cells 0 and 1 of DataGridView3 row 0.
    ''' </summary>
    Private Sub sistemadecimaliMOD()

        Dim RitornoFunzione : RitornoFunzione = ""
        Dim Stringa1 As String = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)
        ' A value with exactly one comma gets zeros added up to two decimals: "12,5" becomes
        ' "12,50" and "12," becomes "12,00". "12,345" stays as it is, because three decimals are
        ' never trimmed. A value with no comma, or with more than one, gets ",00" added, so "12"
        ' becomes "12,00".
        If UBound(Split(Stringa1, ",")) = 1 Then
            If Stringa1.LastIndexOf(",") = Stringa1.Length - 2 Then
                RitornoFunzione = "0"
            ElseIf Stringa1.LastIndexOf(",") = Stringa1.Length - 1 Then
                RitornoFunzione = "00"
            Else
                RitornoFunzione = ""
            End If
        Else
            RitornoFunzione = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Stringa1 & RitornoFunzione


        Dim Stringa2 As String = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value)
        RitornoFunzione = ""
        If UBound(Split(Stringa2, ",")) = 1 Then
            If Stringa2.LastIndexOf(",") = Stringa2.Length - 2 Then
                RitornoFunzione = "0"
            ElseIf Stringa2.LastIndexOf(",") = Stringa2.Length - 1 Then
                RitornoFunzione = "00"
            Else
                RitornoFunzione = ""
            End If
        Else
            RitornoFunzione = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = Stringa2 & RitornoFunzione

        Dim Stringa3 As String = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
        RitornoFunzione = ""
        If UBound(Split(Stringa3, ",")) = 1 Then
            If Stringa3.LastIndexOf(",") = Stringa3.Length - 2 Then
                RitornoFunzione = "0"
            ElseIf Stringa3.LastIndexOf(",") = Stringa3.Length - 1 Then
                RitornoFunzione = "00"
            Else
                RitornoFunzione = ""
            End If
        Else
            RitornoFunzione = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = Stringa3 & RitornoFunzione

        Dim Stringa7 As String = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value)
        RitornoFunzione = ""
        If UBound(Split(Stringa7, ",")) = 1 Then
            If Stringa7.LastIndexOf(",") = Stringa7.Length - 2 Then
                RitornoFunzione = "0"
            ElseIf Stringa7.LastIndexOf(",") = Stringa7.Length - 1 Then
                RitornoFunzione = "00"
            Else
                RitornoFunzione = ""
            End If
        Else
            RitornoFunzione = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Stringa7 & RitornoFunzione

        ' Column 1 of the VAT summary is skipped and never padded. Rows 0–3 are the four rows that
        ' modificariga selects by VAT rate.
        Dim Stringa4 As String = ""
        For I = 0 To 3
            For J = 0 To 3
                If J <> 1 Then
                    Stringa4 = CStr(DataGridView2.Rows(I).Cells(J).Value)
                    RitornoFunzione = ""
                    If UBound(Split(Stringa4, ",")) = 1 Then
                        If Stringa4.LastIndexOf(",") = Stringa4.Length - 2 Then
                            RitornoFunzione = "0"
                        ElseIf Stringa4.LastIndexOf(",") = Stringa4.Length - 1 Then
                            RitornoFunzione = "00"
                        Else
                            RitornoFunzione = ""
                        End If
                    Else
                        RitornoFunzione = ",00"
                    End If
                    DataGridView2.Rows(I).Cells(J).Value = Stringa4 & RitornoFunzione
                End If
            Next J
        Next I
        Stringa4 = ""
        ' Only the two total cells of DataGridView3 row 0 are padded, the same cells that
        ' modificariga adjusts.
        For I = 0 To 1
            Stringa4 = CStr(DataGridView3.Rows(0).Cells(I).Value)
            RitornoFunzione = ""
            If UBound(Split(Stringa4, ",")) = 1 Then
                If Stringa4.LastIndexOf(",") = Stringa4.Length - 2 Then
                    RitornoFunzione = "0"
                ElseIf Stringa4.LastIndexOf(",") = Stringa4.Length - 1 Then
                    RitornoFunzione = "00"
                Else
                    RitornoFunzione = ""
                End If
            Else
                RitornoFunzione = ",00"
            End If
            DataGridView3.Rows(0).Cells(I).Value = Stringa4 & RitornoFunzione
        Next I
    End Sub

    ''' <summary>
    ''' Overwrites the current DataGridView1 row with the control values and recomputes its line
    ''' total in cell 8. Before that, it subtracts the row's old cells 5, 7 and 8 from the matching
    ''' VAT summary row and its old cells 7 and 8 from the totals.
    ''' </summary>
    Private Sub modificariga()

        Dim RitornoFunzione As Object, RigaFIVA As Integer

        Dim Prezzo, Prezziamo As Double
        Dim Sconti1, PrezzoN As Double
        Dim Sconti2 As Integer, Netto1 As Double
        Dim Sconti3 As Double
        Dim ValoreTMP As Double, ValoreTMP4 As Integer
        Dim FIVA As String

        Dim MyValue1 As Object

        Try

            ' If cell 6 matches none of FIVA1–FIVA4, the old amounts are taken from summary row 0.
            ValoreTMP4 = 0
            FIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            If FIVA = CStr(FIVA1) Then
                ValoreTMP4 = 0
                RigaFIVA = FIVA1
            ElseIf FIVA = CStr(FIVA2) Then
                ValoreTMP4 = 1
                RigaFIVA = FIVA2
            ElseIf FIVA = CStr(FIVA3) Then
                ValoreTMP4 = 2
                RigaFIVA = FIVA3
            ElseIf FIVA = CStr(FIVA4) Then
                ValoreTMP4 = 3
                RigaFIVA = FIVA4
            End If
            ' Each difference is rounded to cents with halves away from zero, so 0,125 becomes
            ' 0,13 and not 0,12.
            DataGridView2.Rows(ValoreTMP4).Cells(0).Value = Math.Round(DataGridView2.Rows(ValoreTMP4).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView2.Rows(ValoreTMP4).Cells(2).Value = Math.Round(DataGridView2.Rows(ValoreTMP4).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView2.Rows(ValoreTMP4).Cells(3).Value = Math.Round(DataGridView2.Rows(ValoreTMP4).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

            Call controlloartiva()

            ' The suffix depends only on whether the typed price contains a comma. It is appended
            ' to the rounded number's text in cells 4 and 9.
            If UBound(Split(TextBox12.Text, ",")) = 1 Then
                RitornoFunzione = ""
            Else
                RitornoFunzione = ",00"
            End If

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

            Double.TryParse(TextBox12.Text, Prezzo)
            ' Cell 4 keeps the price to two decimals for display. Cell 9 keeps it to three
            ' decimals and is used as the unit price in the line total below.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(Prezzo, 2, MidpointRounding.AwayFromZero).ToString & RitornoFunzione

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(Prezzo, 3, MidpointRounding.AwayFromZero).ToString & RitornoFunzione

            ' A rate of "0" stores 0 in cell 6, sets ARTIVA to 1 and disables ComboBox6. Any other
            ' rate stores the combo text as given.
            If ComboBox3.Text = "0" Then
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
                ARTIVA = 1
                ComboBox6.Enabled = False
            Else
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
            End If

            If UBound(Split(TextBox14.Text, ",")) = 1 Then
                RitornoFunzione = ""
            Else
                RitornoFunzione = ",00"
            End If
            ' Multiplying by 1 makes the text numeric before the suffix is added. Text that cannot
            ' be converted throws and lands in the Catch, so the rest of the row is not updated.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & RitornoFunzione
            ' Cell 5 is quantity times the two-decimal price, for example 2 × 10,00 = 20.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            Sconti3 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

            ' Any discount other than 0, one such as 0,40 as well, takes this branch.
            If Not CDbl(TextBox14.Text) = 0 Then
                PrezzoN = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
                Netto1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                Prezziamo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
                ' Sconti2 is an Integer, so a fractional rate in cell 6 becomes a whole number
                ' before it is used in the total.
                Sconti2 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
                Sconti1 = Math.Round((PrezzoN * Prezziamo) - Netto1, 2, MidpointRounding.AwayFromZero)
                ValoreTMP = Math.Round((Sconti1 * Sconti2) / 100, 2, MidpointRounding.AwayFromZero)
                ' Line total with VAT after the discount: P * Q + (P * Q - D) * R / 100 - D. For
                ' example, P=10, Q=2, D=4, R=22 gives 20 + 16 * 0,22 - 4 = 19,52. That equals
                ' the net 16 plus 22% VAT.
                MyValue1 = Math.Round(PrezzoN * Prezziamo + (PrezzoN * Prezziamo - Netto1) * Sconti2 / 100 - Netto1, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = MyValue1
            Else
                ' With no discount, the total is rounded per unit before being multiplied by the
                ' quantity. Price 10, rate 22 and quantity 2 give 10 + 10 × 0,22 = 12,20 per unit,
                ' and 12,20 × 2 = 24,40.
                Double.TryParse(TextBox12.Text, Prezzo)
                Prezzo = Math.Round(Prezzo, 3, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(Prezzo + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
            End If

            ' The check comes after the calculation, so the message and log entry appear only when
            ' Err holds a nonzero number at this point.
            If Not Err.Number = 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If

        Catch ex As Exception
            ' When an exception is caught, Err takes its number and description. The user sees a
            ' message, and a line with day/month/year, hour:minute and the error details is
            ' appended to Error.log in the application's startup folder.
            If Not Err.Number = 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows the text stored for the selected VAT code from the ARTIVA table in TextBox13.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged

        ' State 0 is Closed, so the shared connection is opened only when it is not already
        ' usable.
        If objConnection.State = 0 Then objConnection.Open()

        Dim strsql As String
        Dim tmpstr As String
        tmpstr = ComboBox6.Text

        ' The code is sent as the @ARTIVA parameter, not joined into the SQL text.
        strsql = "SELECT CONTENUTO" & " FROM " & "ARTIVA WHERE ARTIVA=@ARTIVA"

        Dim sqlcmd As New MySqlCommand(strsql, objConnection)
        sqlcmd.Parameters.AddWithValue("@ARTIVA", tmpstr)
        Dim sqlreader As MySqlDataReader = sqlcmd.ExecuteReader()

        ' Only the first matching row is read. If no row matches, TextBox13 keeps its previous
        ' text.
        If sqlreader.Read() Then TextBox13.Text = sqlreader.Item(0).ToString()

        sqlreader.Close()

        ' State 1 is Open, so the connection is closed here even if it was already open before
        ' this handler ran.
        If objConnection.State = 1 Then objConnection.Close()

    End Sub
End Class
