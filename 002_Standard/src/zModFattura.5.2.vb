Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label28 As System.Windows.Forms.Label


    Private Sub TextBox19_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox19.TextChanged
        ' Delivery options show only when TextBox19, TextBox20 and TextBox21 are all filled.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then

            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        Else
            ' If TextBox20 is filled but another field is empty, RadioButton1 is checked. If
            ' TextBox20 is empty, RadioButton2 is checked.
            If TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
                PictureBox3.Visible = False
                Label28.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton1.Checked = True
            Else
                PictureBox3.Visible = False
                Label28.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton2.Checked = True
            End If
        End If
        ' Repeats the same rule for Label29.
        controlloradiobutton()
    End Sub

    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        Else
            If TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
                PictureBox3.Visible = False
                Label29.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton1.Checked = True
            Else
                PictureBox3.Visible = False
                Label29.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton2.Checked = True
            End If
        End If

    End Sub



    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim ival As Double
        Dim istr As String
        Dim iiva As Integer

        ' Text is converted to Double in the current culture, so empty or non-numeric text throws.
        ival = TextBox12.Text
        istr = ComboBox3.Text

        ' The rate must be numeric text. CInt rounds a fractional rate to a whole number.
        iiva = CInt(ComboBox3.Text)

        Dim risultato As Double

        ' Takes the tax out of a gross price, for example 122 at 22 gives 122 / 1,22 = 100.
        risultato = ival / (1 + iiva / 100)
        Math.Round(risultato, 2, MidpointRounding.AwayFromZero)
        ' The net value is written back to TextBox12, rounded to three decimals with halves away
        ' from zero.
        TextBox12.Text = Math.Round(risultato, 3, MidpointRounding.AwayFromZero)


    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

        ' Comparing Text with a number converts the text, so ComboBox9 must hold a month number.
        ' Empty text throws here.
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            ' Setting Text raises TextChanged again, and the second pass stops because 30 is not
            ' above 30.
            If CDbl(TextBox1.Text) > 30 Then
                TextBox1.Text = "30"
            End If

        ElseIf TextBox1.Text <> "" Then
            ' February allows up to 29.
            If ComboBox9.Text = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If CDbl(TextBox1.Text) > 31 Then
                    TextBox1.Text = "31"
                End If

            End If
        End If

        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) Then


        End If
    End Sub


    ''' <summary>
    ''' Adds the current invoice line to the totals of its tax rate in DataGridView2 and to the
    ''' overall totals in DataGridView3.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        Dim iraccolto As Integer
        Dim iiva As Integer

        On Error GoTo Messaggi
        iiva = 0
        Dim piva As String
        piva = CStr(ComboBox3.Text)
        ' FIVA1 to FIVA4 map to DataGridView2 rows 0 to 3, tested in that order, so if two rates
        ' are equal the first row wins. If no rate matches, iiva stays 0 and the line goes to row
        ' 0.
        If piva = CStr(FIVA1) Then
            iiva = 0
            iraccolto = FIVA1
        ElseIf piva = CStr(FIVA2) Then
            iiva = 1
            iraccolto = FIVA2
        ElseIf piva = CStr(FIVA3) Then
            iiva = 2
            iraccolto = FIVA3
        ElseIf piva = CStr(FIVA4) Then
            iiva = 3
            iraccolto = FIVA4
        End If

        ' Row iiva takes cell 5 in column 0, cell 7 in column 2 and cell 8 in column 3.
        DataGridView2.Rows(iiva).Cells.Item(0).Value = (DataGridView2.Rows(iiva).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1  'esenti
        ' Multiplying by 1 makes the cell value numeric, so the + adds instead of joining text.
        DataGridView2.Rows(iiva).Cells(2).Value = DataGridView2.Rows(iiva).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1) 'totale
        DataGridView2.Rows(iiva).Cells(3).Value = (DataGridView2.Rows(iiva).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1 'iva

        ' DataGridView3 row 0 keeps the overall total in cell 0 and the overall tax in cell 1.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

' The normal path also falls through to here, with Err.Number at 0.
Messaggi:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Err.Erl gives 0 when the procedure has no numbered lines.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & (Chr(13) + Chr(10)))
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Pads amounts to two decimals after a comma, for example "12,5" becomes "12,50", "12,"
    ''' becomes "12,00", "12" becomes "12,00" and "12,50" stays as it is.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim isis As Object
        Dim astring As String
        isis = ""


        astring = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)
        ' A UBound of 1 means the text holds exactly one comma.
        If UBound(Split(astring, ",")) = 1 Then
            If astring.LastIndexOf(",") = astring.Length - 2 Then
                isis = "0"
            ElseIf astring.LastIndexOf(",") = astring.Length - 1 Then
                isis = "00"
            Else
                isis = ""
            End If
        Else
            isis = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = astring & isis


        astring = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value)
        isis = ""
        If UBound(Split(astring, ",")) = 1 Then
            If astring.LastIndexOf(",") = astring.Length - 2 Then
                isis = "0"
            ElseIf astring.LastIndexOf(",") = astring.Length - 1 Then
                isis = "00"
            Else
                isis = ""
            End If
        Else
            isis = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = astring & isis


        astring = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
        isis = ""
        If UBound(Split(astring, ",")) = 1 Then
            If astring.LastIndexOf(",") = astring.Length - 2 Then
                isis = "0"
            ElseIf astring.LastIndexOf(",") = astring.Length - 1 Then
                isis = "00"
            Else
                isis = ""
            End If
        Else
            isis = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = astring & isis


        astring = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value)
        isis = ""
        If UBound(Split(astring, ",")) = 1 Then
            If astring.LastIndexOf(",") = astring.Length - 2 Then
                isis = "0"
            ElseIf astring.LastIndexOf(",") = astring.Length - 1 Then
                isis = "00"
            Else
                isis = ""
            End If
        Else
            isis = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = astring & isis

        '*****************************************************************************

        Dim messaggistring As String
        messaggistring = ""
        Dim tata As Integer
        ' Rows 0 to 3 are the four rate rows, so DataGridView2 needs at least four rows.
        For tata = 0 To 3
            Dim tatra As Integer
            For tatra = 0 To 3
                ' Column 1 is not padded. Columns 0, 2 and 3 are the ones aggiornatotaliMOD adds
                ' to.
                If tatra <> 1 Then
                    messaggistring = CStr(DataGridView2.Rows(tata).Cells(tatra).Value)
                    isis = ""
                    If UBound(Split(messaggistring, ",")) = 1 Then
                        If messaggistring.LastIndexOf(",") = messaggistring.Length - 2 Then
                            isis = "0"
                        ElseIf messaggistring.LastIndexOf(",") = messaggistring.Length - 1 Then
                            isis = "00"
                        Else
                            isis = ""
                        End If
                    Else
                        isis = ",00"
                    End If

                    DataGridView2.Rows(tata).Cells(tatra).Value = messaggistring & isis
                End If

            Next
        Next


        messaggistring = ""
        Dim tatran As Integer
        ' These are the overall total and tax cells.
        For tatran = 0 To 1
            messaggistring = CStr(DataGridView3.Rows(0).Cells(tatran).Value)
            isis = ""

            If UBound(Split(messaggistring, ",")) = 1 Then
                If messaggistring.LastIndexOf(",") = messaggistring.Length - 2 Then
                    isis = "0"
                ElseIf messaggistring.LastIndexOf(",") = messaggistring.Length - 1 Then
                    isis = "00"
                Else
                    isis = ""
                End If
            Else
                isis = ",00"
            End If

            DataGridView3.Rows(0).Cells(tatran).Value = messaggistring & isis
        Next


    End Sub
End Class
