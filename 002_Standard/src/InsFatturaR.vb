Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class InsFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        Dim app As String
        Dim i As Integer
        ' Split on the decimal comma: "12,5" gives UBound 1 and is accepted, while "1,2,3" gives
        ' UBound 2 and the quantity is cleared.
        Dim myArr() As String = Split(TextBox10.Text, ",")
        i = UBound(myArr)

        If i > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Only digits, backspace (8) and comma (44) get through. A minus sign (45) is accepted only
    ''' while the box is empty, so a sign can only be typed as the first character. Extra commas are
    ''' caught on Leave.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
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

    ''' <summary>
    ''' An empty amount falls back to "0,00". More than one comma clears the box and warns the user.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim app As String
        Dim i As Integer
        Dim myArr() As String = Split(TextBox12.Text, ",")
        i = UBound(myArr)

        If i > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click so typing doesn't append to it. Leave puts it back if
    ''' nothing is entered.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Unlike TextBox12, there is no minus key here, so this amount cannot be typed as negative.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim app As String
        Dim i As Integer
        Dim myArr() As String = Split(TextBox14.Text, ",")
        i = UBound(myArr)

        If i > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the totals read the row that inserisciriga has just appended, and the padding
    ''' must run last because the totals are written back as numbers without trailing zeros.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        numerofattura()

        ' Button6 is enabled only while ComboBox4 has a value.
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
    ''' Pads the new invoice row, the four VAT rows and the invoice totals to two decimals with a
    ''' decimal comma. For example, "12,5" becomes "12,50", "12," becomes "12,00", "12" becomes
    ''' "12,00", and "12,345" is left unchanged.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim uguale1 As Object
        uguale1 = ""
        Dim es1 As String

        es1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(es1, ",")) = 1 Then
            If es1.LastIndexOf(",") = es1.Length - 2 Then
                uguale1 = "0"
            ElseIf es1.LastIndexOf(",") = es1.Length - 1 Then
                uguale1 = "00"
            Else
                uguale1 = ""
            End If
        Else
            uguale1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = es1 & uguale1

        es1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        uguale1 = ""
        If UBound(Split(es1, ",")) = 1 Then
            If es1.LastIndexOf(",") = es1.Length - 2 Then
                uguale1 = "0"
            ElseIf es1.LastIndexOf(",") = es1.Length - 1 Then
                uguale1 = "00"
            Else
                uguale1 = ""
            End If
        Else
            uguale1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = es1 & uguale1

        es1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        uguale1 = ""
        If UBound(Split(es1, ",")) = 1 Then
            If es1.LastIndexOf(",") = es1.Length - 2 Then
                uguale1 = "0"
            ElseIf es1.LastIndexOf(",") = es1.Length - 1 Then
                uguale1 = "00"
            Else
                uguale1 = ""
            End If
        Else
            uguale1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = es1 & uguale1

        es1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        uguale1 = ""
        If UBound(Split(es1, ",")) = 1 Then
            If es1.LastIndexOf(",") = es1.Length - 2 Then
                uguale1 = "0"
            ElseIf es1.LastIndexOf(",") = es1.Length - 1 Then
                uguale1 = "00"
            Else
                uguale1 = ""
            End If
        Else
            uguale1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = es1 & uguale1


        Dim es3 As String = ""

        Dim rowIndex As Integer
        ' Rows 0 to 3 are the four VAT rates. Column 1 is skipped because aggiornatotali never
        ' writes it.
        For rowIndex = 0 To 3
            Dim colIndex As Integer
            For colIndex = 0 To 3
                If colIndex <> 1 Then
                    es3 = DataGridView2.Rows(rowIndex).Cells(colIndex).Value
                    uguale1 = ""
                    If UBound(Split(es3, ",")) = 1 Then
                        If es3.LastIndexOf(",") = es3.Length - 2 Then
                            uguale1 = "0"
                        ElseIf es3.LastIndexOf(",") = es3.Length - 1 Then
                            uguale1 = "00"
                        Else
                            uguale1 = ""
                        End If
                    Else
                        uguale1 = ",00"
                    End If
                    DataGridView2.Rows(rowIndex).Cells(colIndex).Value = es3 & uguale1
                End If
            Next

        Next

        es3 = ""
        Dim rowIndexME As Integer
        ' DataGridView3 has a single row; cells 0 and 1 hold the invoice-wide totals.
        For rowIndexME = 0 To 1
            es3 = DataGridView3.Rows(0).Cells(rowIndexME).Value

            uguale1 = ""
            If UBound(Split(es3, ",")) = 1 Then
                If es3.LastIndexOf(",") = es3.Length - 2 Then
                    uguale1 = "0"
                ElseIf es3.LastIndexOf(",") = es3.Length - 1 Then
                    uguale1 = "00"
                Else
                    uguale1 = ""
                End If
            Else
                uguale1 = ",00"
            End If
            DataGridView3.Rows(0).Cells(rowIndexME).Value = es3 & uguale1

        Next

    End Sub

    ''' <summary>
    ''' Adds the amounts from the last row of DataGridView1 to the VAT row that matches ComboBox3
    ''' and to the invoice totals. Cell 5 goes to column 0, cell 7 goes to column 2 and total 0, and
    ''' cell 8 goes to column 3 and total 1.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Errore

        Dim rowIndex As Integer = 0
        Dim magazzino As Integer
        Dim IVA As String
        magazzino = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        IVA = ComboBox3.Text

        ' If the rate matches none of Principale's four rates, rowIndex stays 0 and the amounts go
        ' to the first VAT row.
        Select Case IVA
            Case Principale.IVA1.Text
                rowIndex = 0
            Case Principale.IVA2.Text
                rowIndex = 1
            Case Principale.IVA3.Text
                rowIndex = 2
            Case Principale.IVA4.Text
                rowIndex = 3
        End Select

        DataGridView2.Rows(rowIndex).Cells(0).Value = (DataGridView2.Rows(rowIndex).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(rowIndex).Cells(2).Value = (DataGridView2.Rows(rowIndex).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(rowIndex).Cells(3).Value = (DataGridView2.Rows(rowIndex).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' Multiplying by 1 turns the cell text into a number, so + adds the values instead of
        ' joining two strings.
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1))

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line is written as day/month/year and hour:minute with no zero padding, so
            ' 9:05 is logged as "9:5".
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

        Exit Sub


' Any runtime error in the sums jumps here. It is shown, appended to Error.log in the application
' folder and then cleared, so the form stays open.
Errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Works like aggiornatotali, but reads the row that is currently selected instead of the last
    ''' one. It only ever adds to the totals.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Errore

        Dim i As Integer
        Dim rowIndex As Integer = 0
        Dim IVA As String
        Dim magazzino As Integer

        IVA = ComboBox3.Text
        Select Case IVA
            Case Principale.IVA1.Text
                rowIndex = 0
                magazzino = Principale.IVA1.Text
            Case Principale.IVA2.Text
                rowIndex = 1
                magazzino = Principale.IVA2.Text
            Case Principale.IVA3.Text
                rowIndex = 2
                magazzino = Principale.IVA3.Text
            Case Principale.IVA4.Text
                rowIndex = 3
                magazzino = Principale.IVA4.Text
        End Select
        DataGridView2.Rows(rowIndex).Cells(0).Value = (DataGridView2.Rows(rowIndex).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        DataGridView2.Rows(rowIndex).Cells(2).Value = (DataGridView2.Rows(rowIndex).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
        DataGridView2.Rows(rowIndex).Cells(3).Value = (DataGridView2.Rows(rowIndex).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1

        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

        Exit Sub


Errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If

    End Sub


    Private Sub numerofattura()
    End Sub

    Private Sub inserisciriga()
    End Sub
End Class
