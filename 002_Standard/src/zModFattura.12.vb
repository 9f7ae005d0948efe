' Fills ComboBox4 with payment names from the MySQL Pagamento table and checks the keys typed into
' several numeric text boxes that use a comma as the decimal separator. When Button5 is clicked,
' it sets whether Button6 is enabled, runs inserisciriga and adds the amounts of the last
' DataGridView1 row to totals in DataGridView2 and DataGridView3. It then pads those amount
' strings to two decimals. The order matters: totals are added first, then the cells are padded,
' and both steps work on the last grid row. Methods that touch the database or the totals report
' runtime errors with a message box and a line added to Error.log.
Imports MySql.Data.MySqlClient
Imports System.Math
Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the Nome of every Pagamento row into ComboBox4. A count query runs first, and its
    ''' result sets how many rows the second reader reads. A count of zero leaves the list empty.
    ''' The shared objConnection is opened only if it is closed and is closed at the end.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo direrrore
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Sql As String
        Sql = "SELECT count(*) FROM Pagamento "
        Dim cmd As New MySqlCommand(Sql, objConnection)
        Dim reader As MySqlDataReader = cmd.ExecuteReader()
        reader.Read()
        Dim num As Integer
        num = reader(0)
        reader.Close()

        If num > 0 Then
            Sql = "SELECT Nome FROM Pagamento "
            Dim cmd2 As New MySqlCommand(Sql, objConnection)
            Dim reader2 As MySqlDataReader = cmd2.ExecuteReader()
            ' Read is called num times, and each call adds one ComboBox4 item in the order the
            ' server returns the rows.
            For y = 0 To num - 1
                reader2.Read()
                ComboBox4.Items.Add(reader2(0))
            Next
            reader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim tString As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(tString, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Error path: shows the error number and form name, then adds a line to Error.log in the startup
' folder with the date, hour:minute, error number, Erl, form name and description.
direrrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim tString As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(tString, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub


    ''' <summary>
    ''' Lets through only digits, Backspace and the comma (code 44); setting Handled throws away any
    ''' other key.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' When focus leaves, a value with more than one comma is cleared with a warning. "1,2,3"
    ''' splits into three parts, so UBound is 2 and the box is emptied. "1,5" gives UBound 1 and is
    ''' kept.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim r() As String
        r = Split(TextBox10.Text, ",")
        Dim ro As Integer
        ro = UBound(r)
        If ro > 1 Then TextBox10.Text = "" : MsgBox("Quantità NON corretta")
    End Sub

    ''' <summary>
    ''' A minus sign (code 45) is accepted only while the box is empty. Otherwise the same digit,
    ''' Backspace and comma rule as TextBox10 applies.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 45 And Not Asc(e.KeyChar) = Keys.Back And Not Asc(e.KeyChar) = 44 Then e.Handled = True
        Else
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back And Not Asc(e.KeyChar) = 44 Then e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Empty input becomes "0,00". Input with more than one comma is reset to "0,00" with a
    ''' warning.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim r() As String
        r = Split(TextBox12.Text, ",")
        Dim ro As Integer
        ro = UBound(r)
        If ro > 1 Then TextBox12.Text = "0,00" : MsgBox("Cifra NON corretta")
    End Sub
    ''' <summary>
    ''' Clicking clears the "0,00" default so a new value can be typed; any other text is left as it
    ''' is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10, so no minus sign is accepted here.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same leave and click handling as TextBox12: empty input or input with more than one comma
    ''' becomes "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim r() As String
        r = Split(TextBox14.Text, ",")
        Dim ro As Integer
        ro = UBound(r)
        If ro > 1 Then TextBox14.Text = "0,00" : MsgBox("Cifra NON corretta")
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' And binds tighter than Or, so the second group is true when TextBox20 is non-empty, or
        ' when TextBox21 and TextBox19 are both non-empty.
        If (Button3.Enabled = True And Not ComboBox4.Text = "") Or (Not TextBox20.Text = "" Or Not TextBox21.Text = "" And Not TextBox19.Text = "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' aggiornatotali and sistemadecimali both work on the last DataGridView1 row, so they run
        ' after inserisciriga. Padding runs after the totals are added, so the new sums also end
        ' up as two-decimal strings.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals. Examples: in "12,5" the comma sits at Length-2,
    ''' so "0" is added, giving "12,50". "12," gets "00". "12" has no comma, so UBound is 0 and
    ''' ",00" is added. "12,345" is left unchanged.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim test As String
        Dim pun As Object
        pun = ""
        ' Cells 4, 5, 7 and 8 of the last row are padded, which includes the three cells
        ' aggiornatotali reads.
        test = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(test, ",")) = 1 Then
            If test.LastIndexOf(",") = test.Length - 2 Then
                pun = "0"
            ElseIf test.LastIndexOf(",") = test.Length - 1 Then
                pun = "00"
            Else
                pun = ""
            End If
        Else
            pun = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = test & pun

        Dim stest As String
        stest = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        pun = ""
        If UBound(Split(stest, ",")) = 1 Then
            If stest.LastIndexOf(",") = stest.Length - 2 Then
                pun = "0"
            ElseIf stest.LastIndexOf(",") = stest.Length - 1 Then
                pun = "00"
            Else
                pun = ""
            End If
        Else
            pun = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = stest & pun

        Dim ttest As String
        ttest = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        pun = ""
        If UBound(Split(ttest, ",")) = 1 Then
            If ttest.LastIndexOf(",") = ttest.Length - 2 Then
                pun = "0"
            ElseIf ttest.LastIndexOf(",") = ttest.Length - 1 Then
                pun = "00"
            Else
                pun = ""
            End If
        Else
            pun = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = ttest & pun

        Dim ctest As String
        ctest = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        pun = ""
        If UBound(Split(ctest, ",")) = 1 Then
            If ctest.LastIndexOf(",") = ctest.Length - 2 Then
                pun = "0"
            ElseIf ctest.LastIndexOf(",") = ctest.Length - 1 Then
                pun = "00"
            Else
                pun = ""
            End If
        Else
            pun = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = ctest & pun

        Dim test2 As String
        test2 = ""
        ' Rows 0 to 3 are the four rows that aggiornatotali adds into. Column 1 is not one it
        ' updates, so it is skipped.
        For y = 0 To 3
            For z = 0 To 3
                If Not z = 1 Then
                    test2 = DataGridView2.Rows(y).Cells(z).Value
                    pun = ""
                    If UBound(Split(test2, ",")) = 1 Then
                        If test2.LastIndexOf(",") = test2.Length - 2 Then
                            pun = "0"
                        ElseIf test2.LastIndexOf(",") = test2.Length - 1 Then
                            pun = "00"
                        Else
                            pun = ""
                        End If
                    Else
                        pun = ",00"
                    End If
                    DataGridView2.Rows(y).Cells(z).Value = test2 & pun
                End If
            Next
        Next

        test2 = ""
        ' Only the two DataGridView3 cells that aggiornatotali adds into are padded.
        For z = 0 To 1
            test2 = DataGridView3.Rows(0).Cells(z).Value
            pun = ""
            If UBound(Split(test2, ",")) = 1 Then
                If test2.LastIndexOf(",") = test2.Length - 2 Then
                    pun = "0"
                ElseIf test2.LastIndexOf(",") = test2.Length - 1 Then
                    pun = "00"
                Else
                    pun = ""
                End If
            Else
                pun = ",00"
            End If
            DataGridView3.Rows(0).Cells(z).Value = test2 & pun
        Next

    End Sub

    ''' <summary>
    ''' Adds the amounts of the last DataGridView1 row to running totals. ComboBox3's text is
    ''' compared with FIVA1 to FIVA4 in order, and the match picks DataGridView2 row 0 to 3. With no
    ''' match, quale stays 0 and row 0 receives the amounts.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo DirErrore
        Dim FIdx As Integer
        Dim quale As Integer
        quale = 0
        Select Case ComboBox3.Text
            Case FIVA1
                quale = 0
                FIdx = FIVA1
            Case FIVA2
                quale = 1
                FIdx = FIVA2
            Case FIVA3
                quale = 2
                FIdx = FIVA3
            Case FIVA4
                quale = 3
                FIdx = FIVA4
        End Select

        ' Multiplying by 1 turns the cell value into a number, so + adds instead of joining two
        ' strings. Example: last-row cells 5, 7 and 8 of 100, 22 and 122, with ComboBox3 matching
        ' FIVA2, add 100, 22 and 122 to row 1 cells 0, 2 and 3.
        DataGridView2.Rows(quale).Cells(0).Value = DataGridView2.Rows(quale).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1)
        DataGridView2.Rows(quale).Cells(2).Value = DataGridView2.Rows(quale).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(quale).Cells(3).Value = DataGridView2.Rows(quale).Cells(3).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        ' DataGridView3 row 0 adds up cells 7 and 8 across all rows, whatever ComboBox3 selects;
        ' cell 5 is totalled only in DataGridView2.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim tString As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(tString, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Same reporting as in riempiPagamento: a message box and a line added to Error.log.
DirErrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim tString As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(tString, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub

End Class
