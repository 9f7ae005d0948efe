' Handles input checks and running totals for an invoice entry form. Key filters and leave checks
' keep the quantity and amount boxes to digits with a single comma as the decimal separator, and
' one amount box also accepts a leading minus. Inserting a row runs a fixed sequence: invoice
' numbering, toggling Button6, adding the row, summing its amounts into the per-rate grid
' DataGridView2 and the grand-total grid DataGridView3, then padding every shown amount to two
' decimals. The rate row is chosen by matching ComboBox3 against the four rate labels on
' Principale, and errors while summing are shown and appended to Error.log.
Imports System.IO

Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Lets through only digits, backspace (code 8) and comma (code 44), the decimal separator;
        ' setting Handled on any other key discards it before it reaches the box.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Split gives one element more than there are commas, so UBound counts the commas: "1,5"
        ' gives 1 and passes, while "1,5,2" gives 2 and the box is cleared.
        Dim Lista() As String = Split(TextBox10.Text, ",")
        Dim Esito As Integer = UBound(Lista)
        If Esito > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' A minus sign (code 45) is accepted only while the box is still empty, so it can only be
        ' the first character; after that, the same filter as the quantity box applies.
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        Else
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An empty box or a lone "0" is normalised to the "0,00" placeholder before the comma
        ' check runs.
        If TextBox12.Text = "" Or TextBox12.Text = "0" Then
            TextBox12.Text = "0,00"
        End If
        Dim Lista() As String = Split(TextBox12.Text, ",")
        Dim Esito As Integer = UBound(Lista)
        ' Same comma-count rule as the quantity box, but the reset value is the placeholder rather
        ' than an empty box.
        If Esito > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Clicking clears only the untouched placeholder so typing starts on an empty field; any
        ' other value, such as "0,0", is kept.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the signed amount box but with no minus allowed, so this amount cannot be
    ''' typed as negative.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A blank box becomes the placeholder; unlike the signed amount box, a lone "0" is left as
        ' typed.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim Lista() As String = Split(TextBox14.Text, ",")
        Dim Esito As Integer = UBound(Lista)

        If Esito > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InserimentoRiga()
    End Sub

    ''' <summary>
    ''' The order matters: totals are summed from the new last row before sistemadecimali pads both
    ''' that row and the totals grids, so the sums just written are formatted too.
    ''' </summary>
    Sub InserimentoRiga()
        numerofattura()
        ' Button6 is enabled only when ComboBox4 holds some text.
        If ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads amounts to two decimals working on the text, not the number. With one comma, one
    ''' missing digit adds "0" ("12,5" becomes "12,50") and a trailing comma adds "00" ("12,"
    ''' becomes "12,00"). With no comma, ",00" is appended ("12" becomes "12,00"). Text that already
    ''' has two or more decimals is left alone, and text with several commas also gets ",00".
    ''' </summary>
    Private Sub sistemadecimali()
        Dim separadec As Object = ""
        ' Only the last grid row is touched, which is the row just inserted when called from
        ' InserimentoRiga; cells 4, 5, 7 and 8 each go through the same padding block.
        Dim contiene As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim lista() As String = Split(contiene, ",")
        Dim elementi As Integer = UBound(lista)

        If elementi = 1 Then
            If contiene.LastIndexOf(",") = contiene.Length - 2 Then
                separadec = "0"
            ElseIf contiene.LastIndexOf(",") = contiene.Length - 1 Then
                separadec = "00"
            Else
                separadec = ""
            End If
        Else
            separadec = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = contiene & separadec


        Dim contiene1 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        Dim lista1() As String = Split(contiene1, ",")
        Dim elementi1 As Integer = UBound(lista1)
        separadec = ""

        If elementi1 = 1 Then
            If contiene1.LastIndexOf(",") = contiene1.Length - 2 Then
                separadec = "0"
            ElseIf contiene1.LastIndexOf(",") = contiene1.Length - 1 Then
                separadec = "00"
            Else
                separadec = ""
            End If
        Else
            separadec = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = contiene1 & separadec


        Dim contiene2 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        Dim lista2() As String = Split(contiene2, ",")
        Dim elementi2 As Integer = UBound(lista2)
        separadec = ""

        If elementi2 = 1 Then
            If contiene2.LastIndexOf(",") = contiene2.Length - 2 Then
                separadec = "0"
            ElseIf contiene2.LastIndexOf(",") = contiene2.Length - 1 Then
                separadec = "00"
            Else
                separadec = ""
            End If
        Else
            separadec = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = contiene2 & separadec

        Dim contiene3 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        Dim lista3() As String = Split(contiene3, ",")
        Dim elementi3 As Integer = UBound(lista3)
        separadec = ""

        If elementi3 = 1 Then
            If contiene3.LastIndexOf(",") = contiene3.Length - 2 Then
                separadec = "0"
            ElseIf contiene3.LastIndexOf(",") = contiene3.Length - 1 Then
                separadec = "00"
            Else
                separadec = ""
            End If
        Else
            separadec = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = contiene3 & separadec


        ' All four rate rows of DataGridView2 are reformatted in columns 0, 2 and 3; column 1 is
        ' skipped and keeps its value.
        Dim contiene4 As String = ""
        For x As Integer = 0 To 3
            For y As Integer = 0 To 3
                If y <> 1 Then
                    contiene4 = DataGridView2.Rows(x).Cells(y).Value
                    separadec = ""

                    lista = Split(contiene4, ",")
                    elementi = UBound(lista)

                    If elementi = 1 Then
                        If contiene4.LastIndexOf(",") = contiene4.Length - 2 Then
                            separadec = "0"
                        ElseIf contiene4.LastIndexOf(",") = contiene4.Length - 1 Then
                            separadec = "00"
                        Else
                            separadec = ""
                        End If
                    Else
                        separadec = ",00"
                    End If

                    DataGridView2.Rows(x).Cells(y).Value = contiene4 & separadec
                End If
            Next
        Next

        ' The two grand-total cells in the single row of DataGridView3 get the same padding.
        Dim contiene5 As String = ""
        For x As Integer = 0 To 1
            contiene5 = DataGridView3.Rows(0).Cells(x).Value
            separadec = ""

            Dim lista4() As String = Split(contiene5, ",")
            Dim elementi4 As Integer = UBound(lista4)

            If elementi4 = 1 Then
                If contiene5.LastIndexOf(",") = contiene5.Length - 2 Then
                    separadec = "0"
                ElseIf contiene5.LastIndexOf(",") = contiene5.Length - 1 Then
                    separadec = "00"
                Else
                    separadec = ""
                End If
            Else
                separadec = ",00"
            End If

            DataGridView3.Rows(0).Cells(x).Value = contiene5 & separadec
        Next
    End Sub


    ''' <summary>
    ''' Adds the last row's amounts into the totals. Cell 5 goes to column 0 of the chosen rate row,
    ''' and cells 7 and 8 go to its columns 2 and 3 and also to cells 0 and 1 of DataGridView3.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errore

        Dim c As Integer = 0
        Dim iva As Integer = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        ' The rate row is found by comparing ComboBox3's text with the four rate labels on
        ' Principale; if none matches, c stays 0 and the amounts land in the first rate row.
        Dim scegliealiquota As String = ComboBox3.Text
        If scegliealiquota = Principale.IVA1.Text Then
            c = 0
        ElseIf scegliealiquota = Principale.IVA2.Text Then
            c = 1
        ElseIf scegliealiquota = Principale.IVA3.Text Then
            c = 2
        ElseIf scegliealiquota = Principale.IVA4.Text Then
            c = 3
        End If

        ' Multiplying by 1 makes Visual Basic convert the cell text to a number before the
        ' addition, so "12,50" is summed as 12.5 under a comma-decimal culture instead of being
        ' joined as text.
        DataGridView2.Rows(c).Cells(0).Value = DataGridView2.Rows(c).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1)
        DataGridView2.Rows(c).Cells(2).Value = DataGridView2.Rows(c).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(c).Cells(3).Value = DataGridView2.Rows(c).Cells(3).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' Normal completion also falls through to this label, so Err.Number is tested to separate a real
' failure from the end of the method. On failure a message is shown, and a line with the date,
' time, error number, Erl and description is appended to Error.log in the application's startup
' folder.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " _
                   & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Call File.AppendAllText(Application.StartupPath & "\Error.log", DateAndTime.Now.Day.ToString() + "/" + DateAndTime.Now.Month.ToString + "/" + DateAndTime.Now.Year.ToString & " Ora:" & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Same summing as aggiornatotali, but the amounts come from the grid's current row instead of
    ''' the last row. The values are only added, never subtracted, so calling this twice for the
    ''' same row counts that row twice.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errore

        Dim c As Integer = 0
        Dim iva As Integer
        Dim scegliealiquota As String = ComboBox3.Text

        If scegliealiquota = Principale.IVA1.Text Then
            c = 0
            iva = Principale.IVA1.Text
        ElseIf scegliealiquota = Principale.IVA2.Text Then
            c = 1
            iva = Principale.IVA2.Text
        ElseIf scegliealiquota = Principale.IVA3.Text Then
            c = 2
            iva = Principale.IVA3.Text
        ElseIf scegliealiquota = Principale.IVA4.Text Then
            c = 3
            iva = Principale.IVA4.Text
        End If

        ' If no row is current, CurrentRow is Nothing; the access then raises an error, which is
        ' handled at errore.
        DataGridView2.Rows(c).Cells(0).Value = DataGridView2.Rows(c).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        DataGridView2.Rows(c).Cells(2).Value = DataGridView2.Rows(c).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(c).Cells(3).Value = DataGridView2.Rows(c).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

' Same error reporting and log line as aggiornatotali.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " _
                   & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Call File.AppendAllText(Application.StartupPath & "\Error.log", DateAndTime.Now.Day.ToString() + "/" + DateAndTime.Now.Month.ToString + "/" + DateAndTime.Now.Year.ToString & " Ora:" & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

End Class
