' Handles the invoice-row inputs of the form and the totals built from them. KeyPress handlers
' filter what can be typed into the quantity and amount boxes, and Leave handlers reject input
' with more than one comma. Button5 chains the other routines in a fixed order: register number,
' inserisciriga, totals, then decimal padding. aggiornatotali and sistemadecimali both read the
' last row of DataGridView1, so they have to run after inserisciriga. The per-rate totals sit in
' the four rows of DataGridView2, which line up with Principale.IVA1 to IVA4, and the grand totals
' sit in row 0 of DataGridView3.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.IO

Partial Public Class zInsFatturaR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only digits, backspace (8) and comma (44) get through; any other key is swallowed by setting
    ''' Handled.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox10_Leave(sender As Object, e As System.EventArgs) Handles TextBox10.Leave

        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Splitting on the comma and checking UBound counts the commas: "1,5" gives UBound 1 and
        ' is kept, while "1,2,3" gives UBound 2, so the box is cleared and a message is shown.
        Dim Numero() As String
        Dim nume As Integer
        Numero = Split(TextBox10.Text, ",")
        nume = UBound(Numero)
        If nume > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' A minus sign (45) is accepted only while the box is empty, so a negative amount can only
        ' carry a leading sign; after the first character the same filter as the quantity box
        ' applies.
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 45 And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
                e.Handled = True
            End If
        Else
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
                e.Handled = True
            End If
        End If


    End Sub

    Private Sub TextBox12_Leave(sender As Object, e As System.EventArgs) Handles TextBox12.Leave

        ' An empty amount becomes "0,00", and so does text with more than one comma after the
        ' message, so the box never stays blank.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim Numero() As String
        Dim nume As Integer
        Numero = Split(TextBox12.Text, ",")
        nume = UBound(Numero)
        If nume > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the "0,00" placeholder, so the user can type without deleting it first; the
    ''' Leave handler puts it back if nothing is entered.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Same filter as TextBox10 with no minus sign, so this amount cannot be entered as negative.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox14_Leave(sender As Object, e As System.EventArgs) Handles TextBox14.Leave

        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim Numero() As String
        Dim nume As Integer
        Numero = Split(TextBox14.Text, ",")
        nume = UBound(Numero)
        If nume > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

        ' The register number is worked out before the row is inserted, which makes it depend on
        ' the year in DateTimePicker1 at the moment of the click.
        numerofattura()

        ' Button6 is enabled only while ComboBox4 has text.
        If ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        inserisciriga()
        ' The totals come before the padding because adding the values leaves numbers in the total
        ' cells, and sistemadecimali then turns them back into two-decimal text.
        aggiornatotali()
        sistemadecimali()

        Button10.Visible = False

    End Sub

    ''' <summary>
    ''' Pads amounts to two decimals by editing the string, without any rounding. For example "12,5"
    ''' has its comma at Length-2 and becomes "12,50", "12," becomes "12,00", "12" has no comma and
    ''' becomes "12,00", and "12,345" is left as it is. It works on columns 4, 5, 7 and 8 of the
    ''' last row of DataGridView1.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim decimali As Object = ""
        Dim cifra As String
        cifra = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim nume As Integer
        nume = UBound(Split(cifra, ","))
        If nume = 1 Then
            If cifra.LastIndexOf(",") = cifra.Length - 2 Then
                decimali = "0"
            ElseIf cifra.LastIndexOf(",") = cifra.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = cifra & decimali

        cifra = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        decimali = ""
        nume = UBound(Split(cifra, ","))
        If nume = 1 Then
            If cifra.LastIndexOf(",") = cifra.Length - 2 Then
                decimali = "0"
            ElseIf cifra.LastIndexOf(",") = cifra.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = cifra & decimali


        cifra = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        decimali = ""
        nume = UBound(Split(cifra, ","))
        If nume = 1 Then
            If cifra.LastIndexOf(",") = cifra.Length - 2 Then
                decimali = "0"
            ElseIf cifra.LastIndexOf(",") = cifra.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = cifra & decimali


        cifra = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        decimali = ""
        nume = UBound(Split(cifra, ","))
        If nume = 1 Then
            If cifra.LastIndexOf(",") = cifra.Length - 2 Then
                decimali = "0"
            ElseIf cifra.LastIndexOf(",") = cifra.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = cifra & decimali


        Dim i, j As Integer
        cifra = ""
        ' Pads columns 0, 2 and 3 of all four rate rows of DataGridView2; column 1 is skipped and
        ' left untouched.
        For j = 0 To 3
            For i = 0 To 3
                If i <> 1 Then
                    cifra = CStr(DataGridView2.Rows(j).Cells(i).Value)
                    decimali = ""
                    nume = UBound(Split(cifra, ","))
                    If nume = 1 Then
                        If cifra.LastIndexOf(",") = cifra.Length - 2 Then
                            decimali = "0"
                        ElseIf cifra.LastIndexOf(",") = cifra.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(j).Cells(i).Value = cifra & decimali

                End If
            Next i
        Next j

        cifra = ""
        ' Pads both grand-total cells of DataGridView3.
        For i = 0 To 1
            cifra = CStr(DataGridView3.Rows(0).Cells(i).Value)
            decimali = ""
            nume = UBound(Split(cifra, ","))
            If nume = 1 Then
                If cifra.LastIndexOf(",") = cifra.Length - 2 Then
                    decimali = "0"
                ElseIf cifra.LastIndexOf(",") = cifra.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = cifra & decimali
        Next i

    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 to the running totals. Column 5 goes into column 0 of the
    ''' matching rate row, column 7 into column 2 and column 8 into column 3, and columns 7 and 8
    ''' are also added to the two grand totals.
    ''' </summary>
    Private Sub aggiornatotali()
        ' Any failure, such as text that will not convert to a number, jumps to the handler.
        ' Updates already made before the failing line are kept.
        On Error GoTo Err
        Dim indice As Integer
        indice = 0
        Dim iva As Integer
        iva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        Dim ivacombo As String
        ivacombo = ComboBox3.Text
        ' The rate is found by matching ComboBox3's text against the four rate labels; if none
        ' match, indice stays 0 and the amounts go into the first row.
        If ivacombo = Principale.IVA1.Text Then
            indice = 0
        ElseIf ivacombo = Principale.IVA2.Text Then
            indice = 1
        ElseIf ivacombo = Principale.IVA3.Text Then
            indice = 2
        ElseIf ivacombo = Principale.IVA4.Text Then
            indice = 3
        End If
        ' Multiplying by 1 makes late binding convert the cell text to a number under the current
        ' culture, so "12,50" is added as 12.5 rather than joined as a string.
        DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1))
        DataGridView2.Rows(indice).Cells(2).Value = (DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1))
        DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1))
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1))

        Exit Sub

Err:
        ' Shows the error number and appends a line with date, time, error number and description
        ' to Error.log in the application's startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim righe As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(righe, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Same accumulation as aggiornatotali, but it reads the selected row (CurrentRow) instead of
    ''' the last one. If no row is current, the access fails and the error handler runs.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Err
        Dim indice, iva As Integer
        indice = 0
        Dim ivacombo As String
        ivacombo = ComboBox3.Text
        If ivacombo = Principale.IVA1.Text Then
            indice = 0
            iva = Principale.IVA1.Text
        ElseIf ivacombo = Principale.IVA2.Text Then
            indice = 1
            iva = Principale.IVA2.Text
        ElseIf ivacombo = Principale.IVA3.Text Then
            indice = 2
            iva = Principale.IVA3.Text
        ElseIf ivacombo = Principale.IVA4.Text Then
            indice = 3
            iva = Principale.IVA4.Text
        End If

        DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1))
        DataGridView2.Rows(indice).Cells(2).Value = (DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
        DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))

        Exit Sub

Err:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim righe As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(righe, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub


    ''' <summary>
    ''' The register number restarts every year: the highest number of the year of the invoice's
    ''' date, plus one.
    ''' </summary>
    Private Sub numerofattura()
        ' Opens the shared connection only if it is closed, and closes it again after the query.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' IFNULL turns the empty result of a year with no invoices into 0, so the first number is
        ' 1. Numerazione='' limits the count to rows with an empty series.
        Dim comando As New MySqlCommand("SELECT IFNULL(max(Numero),0) FROM FattureR WHERE Anno=@Anno AND Numerazione=''", objConnection)
        comando.Parameters.AddWithValue("@Anno", DateTimePicker1.Value.Year)
        ' The next number is the maximum plus one; for example, a highest number of 41 for the
        ' year puts 42 in TextBox1.
        TextBox1.Text = CInt(comando.ExecuteScalar()) + 1
        objConnection.Close()
    End Sub
End Class
