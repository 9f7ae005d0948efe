' Handles an invoice-editing form. It strips VAT from a gross amount, caps a day field by the
' chosen month, and adds the selected line's amounts to the totals grids. It also pads amount text
' to two comma decimals. DataGridView1 holds the lines, and the current row is the one read.
' DataGridView2 holds one row per VAT rate, four in all. DataGridView3 holds a single row of grand
' totals.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim conIVA As Double = TextBox12.Text
        Dim FORVERIVA As Integer
        Dim valoreb As String = ComboBox3.Text
        FORVERIVA = CInt(ComboBox3.Text)
        Dim senzaIVA As Double
        Dim senzaIVAP As Double
        ' In VB, / always gives a Double, so a rate of 22 becomes 0.22 and not 0. For example, 122
        ' at 22 gives 122 / 1.22 = 100.
        senzaIVA = conIVA / (1 + (FORVERIVA / 100))
        senzaIVAP = Math.Round(senzaIVA, 2, MidpointRounding.AwayFromZero)
        ' The net value replaces the gross one in the same box, rounded to three decimals.
        ' Pressing the button again removes VAT a second time: 100 becomes 81.967.
        Me.TextBox12.Text = Math.Round(senzaIVA, 3, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim stringa As String
        ' The month text is compared with numbers, so it is converted numerically. Months 11, 9, 4
        ' and 6 cap the day at 30. An empty day box is left alone.
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            If CDbl(TextBox1.Text) > 30 Then
                ' Setting Text raises TextChanged again. On that second pass the value is already
                ' within range, so it stops.
                TextBox1.Text = "30"
            End If
        Else
            If TextBox1.Text <> "" Then
                ' February always caps at 29, whatever the year. Int truncates the typed value
                ' before the comparison.
                If ComboBox9.Text = 2 Then
                    If Int(TextBox1.Text) > 29 Then
                        TextBox1.Text = "29"
                    End If
                Else
                    ' Any other month, including one outside 1 to 12, caps at 31.
                    If CDbl(TextBox1.Text) > 31 Then
                        TextBox1.Text = "31"
                    End If
                End If
            End If
        End If


    End Sub


    ''' <summary>
    ''' Adds the current line's amounts both to the row for its VAT rate and to the grand totals.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errore


        Dim iva As Integer
        Dim fiumo As Integer
        Dim verificaiva As String = ComboBox3.Text
        ' Maps the selected rate to a DataGridView2 row: FIVA1 to FIVA4 become rows 0 to 3. If no
        ' rate matches, fiumo stays 0 and the amounts land in row 0.
        If verificaiva = FIVA1 Then
            fiumo = 0
            iva = FIVA1
        ElseIf verificaiva = FIVA2 Then
            fiumo = 1
            iva = FIVA2
        ElseIf verificaiva = FIVA3 Then
            fiumo = 2
            iva = FIVA3
        ElseIf verificaiva = FIVA4 Then
            fiumo = 3
            iva = FIVA4
        End If

        ' Multiplying the cell value by 1 turns it into a number, so + adds the amounts instead of
        ' joining text. Line cells 5, 7 and 8 feed rate columns 0, 2 and 3. Column 1 is never
        ' written.
        DataGridView2.Rows(fiumo).Cells(0).Value = DataGridView2.Rows(fiumo).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        DataGridView2.Rows(fiumo).Cells(2).Value = DataGridView2.Rows(fiumo).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(fiumo).Cells(3).Value = DataGridView2.Rows(fiumo).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        'TOTALI MODIFICATI

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        ' Line cell 7 feeds total column 0 and line cell 8 feeds total column 1 of the single
        ' totals row.
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)


        If Err.Number <> 0 Then

            MsgBox("Unexpected error " + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
        Exit Sub
' If any addition fails, the additions already made stay in the grids. The error is shown to the
' user. It is also appended to Error.log in the startup folder with day/month/year, an unpadded
' hour:minute, the error number and the description.
errore:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error " + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
    End Sub

    'Sistemiamo le quantita


    Private Sub sistemadecimaliMOD()


        ' Pads amount text so it ends in a comma and two decimals. "12,5" becomes "12,50", "12,"
        ' becomes "12,00" and "12" becomes "12,00".
        Dim decimali As Object = ""
        Dim stringa As String
        Dim a As Integer
        Dim b As Integer

        ' The current line's cells 4, 5, 7 and 8 each go through the same rule and are written
        ' back as text.
        Dim FORSTRING As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        ' Contiene il punto decimale'
        If UBound(Split(FORSTRING, ",")) = 1 Then
            'lo contiene ma è in ultima posizione'
            If FORSTRING.LastIndexOf(",") = FORSTRING.Length - 2 Then

                decimali = "0"

            ElseIf FORSTRING.LastIndexOf(",") = FORSTRING.Length - 1 Then
                decimali = "00"
            Else
                ' Three or more decimals are kept as they are, not rounded, so "12,345" is
                ' unchanged.
                decimali = ""
            End If
        Else
            ' With no comma, or with more than one comma, ",00" is appended. So "12.5" becomes
            ' "12.5,00" and "1,2,3" becomes "1,2,3,00".
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = FORSTRING & decimali

        FORSTRING = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        decimali = ""

        ' Contiene il punto decimale'
        If UBound(Split(FORSTRING, ",")) = 1 Then
            'lo contiene ma è in ultima posizione'
            If FORSTRING.LastIndexOf(",") = FORSTRING.Length - 2 Then

                decimali = "0"

            ElseIf FORSTRING.LastIndexOf(",") = FORSTRING.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = FORSTRING & decimali
        FORSTRING = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        decimali = ""

        ' Contiene il punto decimale'
        If UBound(Split(FORSTRING, ",")) = 1 Then
            'lo contiene ma è in ultima posizione'
            If FORSTRING.LastIndexOf(",") = FORSTRING.Length - 2 Then

                decimali = "0"

            ElseIf FORSTRING.LastIndexOf(",") = FORSTRING.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = FORSTRING & decimali
        FORSTRING = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        decimali = ""

        ' Contiene il punto decimale'
        If UBound(Split(FORSTRING, ",")) = 1 Then
            'lo contiene ma è in ultima posizione'
            If FORSTRING.LastIndexOf(",") = FORSTRING.Length - 2 Then

                decimali = "0"

            ElseIf FORSTRING.LastIndexOf(",") = FORSTRING.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = FORSTRING & decimali


        FORSTRING = ""
        For riga As Integer = 0 To 3
            For colonne As Integer = 0 To 3
                ' Column 1 is skipped in each of the four rate rows, the same column that
                ' aggiornatotaliMOD never fills.
                If colonne <> 1 Then
                    FORSTRING = DataGridView2.Rows(riga).Cells(colonne).Value
                    decimali = ""

                    ' Contiene il punto decimale'
                    If UBound(Split(FORSTRING, ",")) = 1 Then
                        'lo contiene ma è in ultima posizione'
                        If FORSTRING.LastIndexOf(",") = FORSTRING.Length - 2 Then

                            decimali = "0"

                        ElseIf FORSTRING.LastIndexOf(",") = FORSTRING.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(riga).Cells(colonne).Value = FORSTRING & decimali
                End If
            Next

        Next



        FORSTRING = ""
        ' Only the two cells of the single totals row are padded.
        For colonne As Integer = 0 To 1
            FORSTRING = DataGridView3.Rows(0).Cells(colonne).Value
            decimali = ""

            ' Contiene il punto decimale'
            If UBound(Split(FORSTRING, ",")) = 1 Then
                'lo contiene ma è in ultima posizione'
                If FORSTRING.LastIndexOf(",") = FORSTRING.Length - 2 Then

                    decimali = "0"

                ElseIf FORSTRING.LastIndexOf(",") = FORSTRING.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(colonne).Value = FORSTRING & decimali
        Next

    End Sub
End Class
