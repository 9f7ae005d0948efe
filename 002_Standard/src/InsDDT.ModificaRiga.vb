' Edits a line already entered in the DDT grid and fills a new line from a typed barcode. Button10
' runs modificariga to copy the row controls back into the grid's current row and recompute its
' amounts, then aggiornatotali to update the totals. When ComboBox5 holds a 12- or 13-digit code
' whose UPC or EAN check digit is valid, the description and price are read from table Merce
' through the shared objConnection. Button4 and Button9 rewrite the price and discount boxes in
' place before the row is written. Errors in the two data routines are shown in a message box and
' appended to Error.log.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Data.OleDb


Partial Public Class InsDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the controls into the grid's current row, sets cell 5 to cell 1 times cell 4, and
    ''' sets cell 8 to the line total including VAT, with the formula chosen by whether a discount
    ''' was entered. Any conversion error jumps to the handler at the end, so cells written before
    ''' it keep their new values.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo ERR_modificariga
        Dim esentevirgola As String
        ' Splitting on commas gives exactly two parts only when the price has one comma, so 12
        ' becomes 12,00 while 12,5 stays as typed.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            esentevirgola = ""
        Else
            esentevirgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = TextBox12.Text & esentevirgola
        ' Esente writes rate 0 into cell 6, and 4, 10 and 20 write themselves; any other text
        ' leaves cell 6 as it was.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = "0"
            ARTIVA = "1"
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" = True Or ComboBox3.Text = "10" = True Or ComboBox3.Text = "20" = True Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            esentevirgola = ""
        Else
            esentevirgola = ",00"
        End If
        ' The multiplication binds before the concatenation, so the discount becomes a number and
        ' then text again before the suffix is added: 5 becomes 5,00.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & esentevirgola
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim arrotdip As Double
        arrotdip = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim c As Double 'prezzo
            Dim sc As Double
            Dim scp As Double
            Dim fge As Double
            Dim iva
            Dim pers As Double
            c = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            sc = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            pers = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            Dim perciva As Integer
            Dim a As String = ComboBox3.Text
            ' Any rate text other than these four leaves perciva at 0, so the total then carries
            ' no VAT.
            Select Case a
                Case "Esente"
                    perciva = 0
                Case "4"
                    perciva = 4
                Case "10"
                    perciva = 10
                Case "20"
                    perciva = 20
            End Select
            fge = Math.Round((c * pers) - sc, 2, MidpointRounding.AwayFromZero)
            scp = Math.Round((fge * perciva) / 100, 2, MidpointRounding.AwayFromZero)
            ' Spreads the discount over the units, applies the rate to the discounted unit price,
            ' then takes the whole discount off. For price 10, quantity 2, discount 2 and rate 20
            ' this gives (10 + 9*20/100)*2 - 2 = 21,6, which is the net 18 plus VAT of 3,6.
            iva = Math.Round((c + (((c - (sc / pers)) * perciva) / 100)) * pers - sc, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = iva
        Else
            ' Here the discount is 0 and the unit amount is rounded before multiplying by cell 1. For
            ' price 10, rate 20, cell 1 = 2: (10+2)*2 = 24.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value / 100 * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
        End If
        Exit Sub
' Writes the error number, date, time and description to Error.log in the startup folder, and the
' row stays partly updated.
ERR_modificariga:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    Private Sub ComboBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.TextChanged

        ' Runs on every keystroke, but the lookup fires only when the text reaches 12 or 13
        ' characters and the matching check digit is right.
        If ComboBox5.Text.Length = 12 And controllaseUPC() = 1 Then
            RiempiDaBarCode()
        End If

        If ComboBox5.Text.Length = 13 And controllaseEAN() = 1 Then
            RiempiDaBarCode()
        End If


    End Sub
    Private Sub RiempiDaBarCode()
        On Error GoTo ERR_RiempiDaBarCode
        ' The connection is shared with the rest of the form, so it is opened here only if it is
        ' closed, and it is closed again after the read.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim str1 As String
        str1 = ComboBox5.Text
        Dim SQLstr As String = "SELECT * FROM Merce WHERE CODBAR=?"
        Dim sqlCom As OleDbCommand = New OleDbCommand(SQLstr, objConnection)
        sqlCom.Parameters.AddWithValue("?", str1)
        Dim DR As OleDbDataReader
        DR = sqlCom.ExecuteReader
        ' Only the first matching row is used. With no match, reading column 3 raises an error and
        ' control goes to the handler.
        DR.Read()
        TextBox11.Text = DR(3).ToString 'descrizione
        TextBox12.Text = DR(9).ToString 'prezzo netto
        DR.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ERR_RiempiDaBarCode:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    Function controllaseUPC()
        ' Index 0 is unused, so controllo(1) to controllo(12) line up with the digit positions.
        Dim controllo(12) As Integer
        Dim x, z, z1, z2, z3, i1 As Integer
        If Not IsNumeric(ComboBox5.Text) Then
            Return 0
        End If
        If ComboBox5.Text.Length <> 12 Then
            Return 0
        End If
        For x = 1 To 12
            controllo(x) = Int(ComboBox5.Text.Chars(x - 1).ToString)
        Next
        z1 = controllo(1) + controllo(3) + controllo(5) + controllo(7) + controllo(9) + controllo(11)
        z2 = controllo(2) + controllo(4) + controllo(6) + controllo(8) + controllo(10)
        ' Odd positions are weighted by 3 here. For 036000291452 the odd positions sum to 14 and
        ' the even ones to 16, so z = 58.
        z = (3 * z1) + z2
        ' Finds the smallest x that brings z up to a multiple of 10, so x never passes 9. For z =
        ' 58 it gives 2, which matches the last digit, so the code is accepted.
        For x = 0 To 10
            Math.DivRem(z + x, 10, i1)
            If i1 = 0 Then
                z3 = x
                Exit For
            End If
        Next
        If z3 = controllo(12) Then
            Return 1
        Else
            Return 0
        End If
    End Function
    Function controllaseEAN()
        Dim controllo(13) As Integer
        Dim x, z, z1, z2, z3, i1 As Integer
        If Not IsNumeric(ComboBox5.Text) Then
            Return 0
        End If
        If ComboBox5.Text.Length <> 13 Then
            Return 0
        End If
        For x = 1 To 13
            controllo(x) = Int(ComboBox5.Text.Chars(x - 1).ToString)
        Next
        z1 = controllo(1) + controllo(3) + controllo(5) + controllo(7) + controllo(9) + controllo(11)
        z2 = controllo(2) + controllo(4) + controllo(6) + controllo(8) + controllo(10) + controllo(12)
        ' Here the even positions are weighted by 3 instead. For 4006381333931 the odd positions
        ' sum to 20 and the even ones to 23, so z = 89 and the last digit must be 1.
        z = (3 * z2) + z1
        For x = 0 To 10
            Math.DivRem(z + x, 10, i1)
            If i1 = 0 Then
                z3 = x
                Exit For
            End If
        Next
        If z3 = controllo(13) Then
            Return 1
        Else
            Return 0
        End If
    End Function
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        numerofattura()
    End Sub

    ''' <summary>
    ''' controlloDS runs when the form is first displayed.
    ''' </summary>
    Private Sub InsDDT_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModFornitore.Show()
    End Sub

    ''' <summary>
    ''' Writes the row boxes back into the row picked in the grid (DataGridView1_CellClick shows the
    ''' button), then adds it into the totals as zInsDDT does.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        modificariga()
        aggiornatotali()
        ' Hidden again, so the next edit needs a new grid selection.
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Takes the VAT out of the price typed in TextBox12: 120 at rate 20 gives 100.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim aliquota As Integer
        ' aliquota starts at 0, so for Esente the price is only rounded.
        If ComboBox3.Text <> "Esente" Then aliquota = ComboBox3.Text
        TextBox12.Text = Math.Round(TextBox12.Text / (1 + aliquota / 100), 2, MidpointRounding.AwayFromZero)
        ' Disabled because a second press would take the VAT out again.
        Button4.Enabled = False
    End Sub

    ''' <summary>
    ''' Turns the percentage in TextBox14 into the discount over the whole line: price 10, quantity
    ''' 3 and 5 give 1,50.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        TextBox14.Text = Math.Round(TextBox12.Text * TextBox10.Text / 100 * TextBox14.Text, 2, MidpointRounding.AwayFromZero)
        ' Button5 is enabled only while the discount amount does not exceed price times quantity.
        Button5.Enabled = TextBox14.Text * 1 <= TextBox12.Text * TextBox10.Text
        ' Disabled so that the amount is not read as a percentage again.
        Button9.Enabled = False
    End Sub
End Class
