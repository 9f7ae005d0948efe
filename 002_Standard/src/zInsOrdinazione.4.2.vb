' Pads comma-decimal money strings to two places and adds each order line's amounts into running
' totals on an order-entry form. Line amounts sit in DataGridView1. Per-VAT-rate totals sit in the
' first four rows of DataGridView2, and grand totals sit in row 0 of DataGridView3. aggiornatotali
' takes its amounts from the last row of DataGridView1, and aggiornatotaliMOD takes them from the
' current row. Both pick the DataGridView2 row by matching ComboBox3's text against Principale's
' four IVA texts. sistemadecimali rewrites the same cells as text with two decimals.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every cell uses the same rule, split on ",". With exactly one comma, "12,5" becomes "12,50",
    ''' "12," becomes "12,00" and "12,55" stays as it is. With no comma, "12" becomes "12,00". Text
    ''' with two or more commas also gets ",00" appended.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim tmp As Object = ""
        Dim txt As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' UBound of the split array is 1 only when the text holds exactly one comma.
        If UBound(Split(txt, ",")) = 1 Then
            If txt.LastIndexOf(",") = txt.Length - 2 Then
                tmp = "0"
            ElseIf txt.LastIndexOf(",") = txt.Length - 1 Then
                tmp = "00"
            Else
                tmp = ""
            End If
        Else
            ' This branch covers both no comma and more than one comma.
            tmp = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = txt & tmp

        Dim txt2 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        tmp = ""
        If UBound(Split(txt2, ",")) = 1 Then
            If txt2.LastIndexOf(",") = txt2.Length - 2 Then
                tmp = "0"
            ElseIf txt2.LastIndexOf(",") = txt2.Length - 1 Then
                tmp = "00"
            Else
                tmp = ""
            End If
        Else
            tmp = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = txt2 & tmp

        Dim txt3 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        tmp = ""
        If UBound(Split(txt3, ",")) = 1 Then
            If txt3.LastIndexOf(",") = txt3.Length - 2 Then
                tmp = "0"
            ElseIf txt3.LastIndexOf(",") = txt3.Length - 1 Then
                tmp = "00"
            Else
                tmp = ""
            End If
        Else
            tmp = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = txt3 & tmp

        Dim txt4 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        tmp = ""
        If UBound(Split(txt4, ",")) = 1 Then
            If txt4.LastIndexOf(",") = txt4.Length - 2 Then
                tmp = "0"
            ElseIf txt4.LastIndexOf(",") = txt4.Length - 1 Then
                tmp = "00"
            Else
                tmp = ""
            End If
        Else
            tmp = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = txt4 & tmp

        '4' RIEPILOGO
        Dim TXT5 As String = ""
        ' Covers rows 0 to 3, one per VAT rate. Column 1 is skipped, and neither totals method
        ' writes to it.
        For y As Integer = 0 To 3
            For x As Integer = 0 To 3
                If x <> 1 Then
                    TXT5 = DataGridView2.Rows(y).Cells(x).Value
                    tmp = ""
                    If UBound(Split(TXT5, ",")) = 1 Then
                        If TXT5.LastIndexOf(",") = TXT5.Length - 2 Then
                            tmp = "0"
                        ElseIf TXT5.LastIndexOf(",") = TXT5.Length - 1 Then
                            tmp = "00"
                        Else
                            tmp = ""
                        End If
                    Else
                        tmp = ",00"
                    End If
                    DataGridView2.Rows(y).Cells(x).Value = TXT5 & tmp
                End If
            Next
        Next


        '5' RIEPILOGO
        TXT5 = ""
        ' These are the two grand-total cells that the totals methods add columns 7 and 8 into.
        For k As Integer = 0 To 1
            TXT5 = DataGridView3.Rows(0).Cells(k).Value
            tmp = ""
            If UBound(Split(TXT5, ",")) = 1 Then
                If TXT5.LastIndexOf(",") = TXT5.Length - 2 Then
                    tmp = "0"
                ElseIf TXT5.LastIndexOf(",") = TXT5.Length - 1 Then
                    tmp = "00"
                Else
                    tmp = ""
                End If
            Else
                tmp = ",00"
            End If
            DataGridView3.Rows(0).Cells(k).Value = TXT5 & tmp
        Next

    End Sub

    ''' <summary>
    ''' Adds the last DataGridView1 row's columns 5, 7 and 8 into that rate's DataGridView2 columns
    ''' 0, 2 and 3. It also adds columns 7 and 8 into DataGridView3 columns 0 and 1. Any runtime
    ''' error jumps to the label si, and the sums not yet done are skipped.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo si
        Dim xx, d As Integer

        d = 0
        ' If column 6 cannot be converted to an integer, control goes to the handler before any
        ' total changes.
        xx = CInt(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)
        ' When no IVA text matches, d stays 0 and the amounts go to row 0. If two IVA texts are
        ' equal, the first matching Case wins.
        Select Case ComboBox3.Text


            Case Principale.IVA1.Text
                d = 0
            Case Principale.IVA2.Text
                d = 1
            Case Principale.IVA3.Text
                d = 2
            Case Principale.IVA4.Text
                d = 3

        End Select

        ' "* 1" turns the cell's text into a number through late binding, using the current
        ' culture's decimal separator. The Object + then adds numerically. For example, "10,00" +
        ' "2,50" gives 12,5, which sistemadecimali would pad to 12,50.
        DataGridView2.Rows(d).Cells(0).Value = DataGridView2.Rows(d).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1

        DataGridView2.Rows(d).Cells(2).Value = DataGridView2.Rows(d).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1

        DataGridView2.Rows(d).Cells(3).Value = DataGridView2.Rows(d).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1

        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1


' This label is also reached on success. In that case Err.Number is 0 and the block is skipped.
si:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends a line to Error.log in the application folder. The date and time parts are
            ' written without zero padding, for example 5/3/2024 Ora:9:7.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Does the same sums as aggiornatotali, but reads the row under DataGridView1.CurrentRow. If
    ''' no row is current, the index access fails and goes to the handler.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo si
        Dim xx, d As Integer
        d = 0
        Select Case ComboBox3.Text

            Case Principale.IVA1.Text
                d = 0
                ' Assigning the rate text to the Integer xx converts it. Non-numeric rate text
                ' raises an error here, before any total changes.
                xx = Principale.IVA1.Text
            Case Principale.IVA2.Text
                d = 1
                xx = Principale.IVA2.Text
            Case Principale.IVA3.Text
                d = 2
                xx = Principale.IVA3.Text
            Case Principale.IVA4.Text
                d = 3
                xx = Principale.IVA4.Text

        End Select

        ' The target row d comes from ComboBox3, not from any rate stored in the row itself.
        DataGridView2.Rows(d).Cells(0).Value = DataGridView2.Rows(d).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1

        DataGridView2.Rows(d).Cells(2).Value = DataGridView2.Rows(d).Cells(2).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1

        DataGridView2.Rows(d).Cells(3).Value = DataGridView2.Rows(d).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1

        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1

' Same handler as in aggiornatotali: it shows a message box, logs the error, and leaves totals
' that were already added in place.
si:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If

    End Sub

End Class
