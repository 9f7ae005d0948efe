' Keeps the order-entry form's running totals and number formatting in step as order lines are
' added or edited. Each line's taxable amount, tax and total are read from the line grid. They are
' added both to the summary row picked by the rate shown in ComboBox3 and to the single header
' total row. aggiornatotali reads the grid's last row, and aggiornatotaliMOD reads the currently
' selected row. sistemadecimali rewrites the amount cells of all three grids as comma-decimal text
' with two decimal places. On a runtime error, both totalling routines show a message and append a
' line to Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO


Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads amount text to two decimals after a comma in three places: cells 4, 5, 7 and 8 of the
    ''' line grid's last row, columns 0, 2 and 3 of the four summary rows, and both cells of the
    ''' header total row.
    ''' </summary>
    Private Sub sistemadecimali()
        'verifico se va aggiunto un numero prima di ,
        Dim b As Object = ""
        ' The same rule is applied to every cell below. With exactly one comma, "12,5" gains "0"
        ' to become "12,50", "12," gains "00", and "12,34" stays as it is. Otherwise, as for "12"
        ' with no comma, ",00" is appended, giving "12,00".
        Dim a As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(a, ",")) = 1 Then
            ' LastIndexOf equal to Length - 2 means one digit follows the comma, while Length - 1
            ' means the comma is the last character.
            If a.LastIndexOf(",") = a.Length - 2 Then
                b = "0"
            ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                b = "00"
            Else
                b = ""
            End If
        Else
            b = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = a & b
        Dim a1 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        b = ""
        If UBound(Split(a1, ",")) = 1 Then
            If a1.LastIndexOf(",") = a1.Length - 2 Then
                b = "0"
            ElseIf a1.LastIndexOf(",") = a1.Length - 1 Then
                b = "00"
            Else
                b = ""
            End If
        Else
            b = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = a1 & b
        Dim a2 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        b = ""
        If UBound(Split(a2, ",")) = 1 Then
            If a2.LastIndexOf(",") = a2.Length - 2 Then
                b = "0"
            ElseIf a2.LastIndexOf(",") = a2.Length - 1 Then
                b = "00"
            Else
                b = ""
            End If
        Else
            b = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = a2 & b
        Dim a3 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        b = ""
        If UBound(Split(a3, ",")) = 1 Then
            If a3.LastIndexOf(",") = a3.Length - 2 Then
                b = "0"
            ElseIf a3.LastIndexOf(",") = a3.Length - 1 Then
                b = "00"
            Else
                b = ""
            End If
        Else
            b = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = a3 & b
        ' The four summary rows match the rates IVA1 to IVA4 that the totalling routines select by
        ' index 0 to 3.
        Dim a4 As String = ""
        For i As Integer = 0 To 3
            For j = 0 To 3
                ' Column 1 is skipped, and the totalling routines below write only columns 0, 2
                ' and 3 of these rows.
                If j <> 1 Then
                    a4 = DataGridView2.Rows(i).Cells(j).Value
                    b = ""
                    If UBound(Split(a4, ",")) = 1 Then
                        If a4.LastIndexOf(",") = a4.Length - 2 Then
                            b = "0"
                        ElseIf a4.LastIndexOf(",") = a4.Length - 1 Then
                            b = "00"
                        Else
                            b = ""
                        End If
                    Else
                        b = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = a4 & b
                End If

            Next
        Next
        a4 = ""
        ' Header row cells 0 and 1 hold the accumulated tax and grand total.
        For j = 0 To 1
            a4 = DataGridView3.Rows(0).Cells(j).Value
            b = ""
            If UBound(Split(a4, ",")) = 1 Then
                If a4.LastIndexOf(",") = a4.Length - 2 Then
                    b = "0"
                ElseIf a4.LastIndexOf(",") = a4.Length - 1 Then
                    b = "00"
                Else
                    b = ""
                End If
            Else
                b = ",00"
            End If
            DataGridView3.Rows(0).Cells(j).Value = a4 & b
        Next
    End Sub
    ''' <summary>
    ''' Adds the last line-grid row to the running totals. If ComboBox3 matches none of the four
    ''' rate texts, indice stays 0 and the amounts go into the first summary row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Merr
        Dim indice As Integer = 0
        Dim iva As Integer = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        ' Matching is by exact text against the rate controls on Principale. If two rates show the
        ' same text, the first matching Case wins.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                indice = 0
            Case Principale.IVA2.Text
                indice = 1
            Case Principale.IVA3.Text
                indice = 2
            Case Principale.IVA4.Text
                indice = 3
        End Select
        ' Multiplying by 1 makes the cell value numeric, so the late-bound Object addition sums
        ' the amounts instead of joining strings. The stored result is a plain number without the
        ' two-decimal padding.
        DataGridView2.Rows(indice).Cells(0).Value = DataGridView2.Rows(indice).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1)    'imponibile
        DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)  'iva
        DataGridView2.Rows(indice).Cells(3).Value = DataGridView2.Rows(indice).Cells(3).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)  'totali
        'condizione in testa 
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1) 'iva
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)  'totali


' Normal execution also falls through to this label, so the Err.Number check limits the report to
' real failures.
Merr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString + Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileErrore1 As String = Application.StartupPath + "\Error.log"
            ' The log line records day/month/year, hour:minute, the error number, Err.Erl and the
            ' description, in a file beside the executable.
            File.AppendAllText(fileErrore1, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Does the same accumulation as aggiornatotali but reads the currently selected row, for a
    ''' line being modified. The ComboBox3 text still picks which summary row receives the amounts.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Merr
        Dim indice As Integer = 0
        Dim iva As Integer
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                indice = 0
                iva = Principale.IVA1.Text
            Case Principale.IVA2.Text
                indice = 1
                iva = Principale.IVA2.Text
            Case Principale.IVA3.Text
                indice = 2
                iva = Principale.IVA3.Text
            Case Principale.IVA4.Text
                indice = 3
                iva = Principale.IVA4.Text
        End Select

        ' CurrentRow must be set; otherwise the access fails and the handler below reports it.
        DataGridView2.Rows(indice).Cells(0).Value = DataGridView2.Rows(indice).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1) 'imponibile
        DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1) 'iva
        DataGridView2.Rows(indice).Cells(3).Value = DataGridView2.Rows(indice).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1) 'totali
        'condizione in testa
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1) 'iva
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1) 'totali

Merr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString + Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileErrore1 As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(fileErrore1, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
End Class
