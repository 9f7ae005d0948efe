' Copies edits from the form's controls into the selected DataGridView row and works out that
' row's amount and total. It also checks a 12-digit UPC or 13-digit EAN typed into ComboBox5 and,
' when the check digit is valid, looks the code up in the Merce table. The lookup fills TextBox11
' and TextBox12, and modificariga later copies those into cells 3 and 4. So a scanned item reaches
' the grid only after the row is saved. Both routines that touch data use On Error handlers that
' show a message box and append a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.IO

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by modificariga when the VAT choice is Esente; nothing in this code resets it.
    ''' </summary>
    Dim ARTIVA As Object

    Private Sub modificariga()
        On Error GoTo errorehandler


        Dim provv As Double, provv2
        ' Splitting on commas gives an upper bound of 1 only when the text has exactly one comma;
        ' any other text gets ",00" appended, so "12" is stored as "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            provv2 = ""
        Else
            provv2 = ",00"
        End If
        provv = 1 * TextBox14.Text
        ' Cell layout: 0 ComboBox2, 1 quantity, 2 barcode, 3 description, 4 price, 6 VAT rate, 7
        ' discount; cells 5 and 8 are derived below.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = TextBox12.Text & provv2
        ' A rate text outside Esente, 4, 10 and 20 leaves cell 6 with its previous value.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            provv2 = ""
        Else
            provv2 = ",00"
        End If

        ' Multiplication binds tighter than &, so the text is converted to a number first and
        ' ",00" is appended afterwards: "3" becomes "3,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & provv2
        ' Amount is quantity times price, converted from the cell strings with the current
        ' culture, so the ",00" suffix reads as decimals only where comma is the decimal
        ' separator.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        provv = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
        ' Any discount other than 0, one below 1 as well, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim nettoI As Double, unaliquota As Integer, impo As Double
            Dim sconto

            Dim prezzo As Double = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)
            Dim importp As Double = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            Dim qta As Double = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)

            ' Any other rate text leaves unaliquota at its default of 0.
            Select Case ComboBox3.Text
                Case "Esente"
                    unaliquota = 0
                Case "4"
                    unaliquota = 4
                Case "10"
                    unaliquota = 10
                Case "20"
                    unaliquota = 20
            End Select
            nettoI = Math.Round(prezzo * qta - importp, 2, MidpointRounding.AwayFromZero)
            impo = Math.Round(nettoI * unaliquota / 100, 2, MidpointRounding.AwayFromZero)
            ' VAT is applied to the unit price less the per-unit discount. Example: price 10,
            ' quantity 2, discount 4, rate 10 gives (10 + 8*0.10)*2 - 4 = 17.6.
            sconto = Math.Round((prezzo + ((prezzo - importp / qta) * unaliquota / 100)) * qta - importp, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = sconto
        Else
            ' Rounding happens per unit, before multiplying by quantity. Example: price 10, rate
            ' 20, discount 0, quantity 3 gives round(12)*3 = 36.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
        End If

' Normal completion also falls through to this label; Err.Number is 0 then, so nothing runs.
errorehandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            ' Log line format is day/month/year, hour:minute, error number, Erl, form name and
            ' description.
            File.AppendAllText(logFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    Private Sub ComboBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.TextChanged
        ' And evaluates both sides, so both check functions run on every edit; each re-checks the
        ' length itself and returns 0 when it does not match.
        If ComboBox5.Text.Length = 12 And controllaseUPC() = 1 Then
            RiempiDaBarCode()
        End If
        If ComboBox5.Text.Length = 13 And controllaseEAN() = 1 Then
            RiempiDaBarCode()
        End If

    End Sub

    Private Sub RiempiDaBarCode()
        On Error GoTo errorehandler

        ' The connection is opened only when it is closed, but it is closed at the end regardless
        ' of its earlier state.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objcommand As OleDb.OleDbCommand
        Dim objReader As OleDb.OleDbDataReader
        Dim sql As String = ""
        Dim provv As String = ComboBox5.Text
        sql = "SELECT * FROM Merce WHERE CODBAR=?"
        objcommand = New OleDb.OleDbCommand(sql, objConnection)
        ' OleDb binds ? placeholders by position, so the order of parameters matters and the
        ' "@CODBAR" name is not matched.
        objcommand.Parameters.AddWithValue("@CODBAR", provv)
        objReader = objcommand.ExecuteReader()

        ' The result of Read is ignored. When no row matches, reading Item raises an error and
        ' control jumps to the handler, which closes the reader and connection and leaves the text
        ' boxes unchanged.
        objReader.Read()
        ' Ordinals 3 and 9 index the columns returned by SELECT *, so they depend on the column
        ' order of Merce.
        TextBox11.Text = objReader.Item(3).ToString
        TextBox12.Text = objReader.Item(9).ToString
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errorehandler:
        If Err.Number <> 0 Then
            ' Cleanup is needed here because the error may have skipped the closes in the normal
            ' path.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            Dim logFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            File.AppendAllText(logFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when ComboBox5 holds a 12-digit code whose last digit matches the UPC check digit,
    ''' and 0 otherwise.
    ''' </summary>
    Function controllaseUPC()
        ' Digits are stored at indices 1 to 12; index 0 is unused.
        Dim arrBarcode(12) As Integer
        Dim somma1 As Integer
        Dim somma2 As Integer
        Dim xx As Integer
        Dim mod1 As Integer
        Dim i As Integer
        Dim checksum As Integer


        ' IsNumeric accepts signs, separators and exponents, so the per-character digit test in
        ' the loop is still needed.
        If IsNumeric(ComboBox5.Text) = False Then
            Return 0
        End If

        If ComboBox5.Text.Length = 12 Then
            For i = 1 To 12
                If ComboBox5.Text(i - 1) < "0"c Or ComboBox5.Text(i - 1) > "9"c Then Return 0
                arrBarcode(i) = Int(ComboBox5.Text(i - 1).ToString)
            Next
            ' Example 036000291452: odd positions sum to 14, even positions to 16, so xx = 3*14 +
            ' 16 = 58 and the check digit is 2.
            somma1 = arrBarcode(1) + arrBarcode(3) + arrBarcode(5) + arrBarcode(7) + arrBarcode(9) + arrBarcode(11)
            somma2 = arrBarcode(2) + arrBarcode(4) + arrBarcode(6) + arrBarcode(8) + arrBarcode(10)
            xx = 3 * somma1 + somma2

            ' Finds the smallest i that brings xx up to a multiple of 10; it is always found
            ' within 0 to 9.
            For i = 0 To 10
                Math.DivRem(xx + i, 10, mod1)
                If mod1 = 0 Then
                    checksum = i
                    Exit For
                End If
            Next i
            If checksum = arrBarcode(12) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same scheme as controllaseUPC, but for 13 digits and with the weight of 3 on the even
    ''' positions.
    ''' </summary>
    Function controllaseEAN()
        Dim arrBarcode(13) As Integer
        Dim somma1 As Integer
        Dim somma2 As Integer
        Dim xx As Integer
        Dim mod1 As Integer
        Dim i As Integer
        Dim checksum As Integer


        If IsNumeric(ComboBox5.Text) = False Then
            Return 0
        End If

        If ComboBox5.Text.Length = 13 Then
            For i = 1 To 13
                If ComboBox5.Text(i - 1) < "0"c Or ComboBox5.Text(i - 1) > "9"c Then Return 0
                arrBarcode(i) = Int(ComboBox5.Text(i - 1).ToString)
            Next
            ' Example 4006381333931: odd positions sum to 20, even to 23, so xx = 3*23 + 20 = 89
            ' and the check digit is 1.
            somma1 = arrBarcode(1) + arrBarcode(3) + arrBarcode(5) + arrBarcode(7) + arrBarcode(9) + arrBarcode(11)
            somma2 = arrBarcode(2) + arrBarcode(4) + arrBarcode(6) + arrBarcode(8) + arrBarcode(10) + arrBarcode(12)
            xx = 3 * somma2 + somma1

            For i = 0 To 10
                Math.DivRem(xx + i, 10, mod1)
                If mod1 = 0 Then
                    checksum = i
                    Exit For
                End If
            Next i
            If checksum = arrBarcode(13) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Refreshes the list through riempicombofatture each time the selection in ComboBox10 changes.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        riempicombofatture()
    End Sub

End Class
