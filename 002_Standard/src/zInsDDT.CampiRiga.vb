' Builds the line-entry part of a Windows form for a delivery document. It loads the unit list
' into ComboBox2 and the payment list into ComboBox4 from the MySQL tables Misura and Pagamento
' through the shared objConnection. It limits three text boxes to digits and a single comma. It
' enables Button5, Button4 and Button6 only while their fields are filled and, for Button5, the
' amount in TextBox14 does not exceed TextBox12 times TextBox10. Pressing Button5 adds the line to
' DataGridView1, then adds that last row's amounts to one row of DataGridView2, chosen by the
' value in ComboBox3, and to the single running row of DataGridView3.
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Partial Public Class zInsDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Late-bound flag compared with 0 when ComboBox3 changes; only that comparison reads it in
    ''' this file.
    ''' </summary>
    Dim ARTIVA As Object

    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Picking an entry in ComboBox1 enables Button3, which Button5_Click later requires before it
    ''' will enable Button6.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 needs at least one line in DataGridView1 and a non-empty ComboBox4 text; both
        ' sides of And are always evaluated.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Clears ComboBox2 and refills it with every Nome value from Misura, in the order the server
    ''' returns them.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errhandler
        ComboBox2.Items.Clear()

        ' The connection is opened only if it is closed, but it is closed at the end in every
        ' case, so a caller that had it open finds it closed afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim NumInserimenti As Integer
        ' The count is read first so the loop below knows how many rows to read from the second
        ' query.
        Dim strCercaInserimenti As String = "SELECT count(*) FROM Misura "
        Dim cmdCercaInserimenti As MySqlCommand = New MySqlCommand(strCercaInserimenti, objConnection)
        Dim rdrCercaInserimenti As MySqlDataReader = cmdCercaInserimenti.ExecuteReader
        rdrCercaInserimenti.Read()
        NumInserimenti = rdrCercaInserimenti.Item(0)
        rdrCercaInserimenti.Close()
        If NumInserimenti > 0 Then
            Dim strCercaInserimenti2 As String = "SELECT Nome FROM Misura "
            Dim cmdCercaInserimenti2 As MySqlCommand = New MySqlCommand(strCercaInserimenti2, objConnection)
            Dim rdrCercaInserimenti2 As MySqlDataReader = cmdCercaInserimenti2.ExecuteReader
            ' Exactly NumInserimenti rows are read; if the second query returns fewer, Read
            ' returns False, Item(0) raises, and control jumps to errhandler.
            For i = 0 To NumInserimenti - 1
                rdrCercaInserimenti2.Read()
                ComboBox2.Items.Add(rdrCercaInserimenti2.Item(0))

            Next
            rdrCercaInserimenti2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' On any error the connection is closed, a message is shown, and one line with day/month/year,
' hour:minute, error number, Erl, form name and description is appended to Error.log in the
' startup folder.
errhandler:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitori del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4 from the Pagamento table and
    ''' closing the connection at the end.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errhandler
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim NumInserimenti As Integer
        Dim strCercaInserimenti As String = "SELECT count(*) FROM Pagamento "
        Dim cmdCercaInserimenti As MySqlCommand = New MySqlCommand(strCercaInserimenti, objConnection)
        Dim rdrCercaInserimenti As MySqlDataReader = cmdCercaInserimenti.ExecuteReader
        rdrCercaInserimenti.Read()
        NumInserimenti = rdrCercaInserimenti.Item(0)
        rdrCercaInserimenti.Close()
        If NumInserimenti > 0 Then
            Dim strCercaInserimenti2 As String = "SELECT Nome FROM Pagamento "
            Dim cmdCercaInserimenti2 As MySqlCommand = New MySqlCommand(strCercaInserimenti2, objConnection)
            Dim rdrCercaInserimenti2 As MySqlDataReader = cmdCercaInserimenti2.ExecuteReader
            For i = 0 To NumInserimenti - 1
                rdrCercaInserimenti2.Read()
                ComboBox4.Items.Add(rdrCercaInserimenti2.Item(0))

            Next
            rdrCercaInserimenti2.Close()
            ' The fixed text is set only when Pagamento has rows, so ComboBox4.Text is then
            ' non-empty and the Button6 checks that test it can pass.
            ComboBox4.Text = "XXX"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errhandler:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitori del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Swallows every key except digits, Backspace (code 8) and the comma (code 44), so the
        ' comma is the only decimal separator that can be typed.
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The empty check assigns the same empty value, so only the comma test below changes anything.
    ''' </summary>
    Private Sub TextBox10_Leave(sender As Object, e As EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' UBound of the split equals the number of commas: "12,5" gives 1 and is kept, "1,2,3"
        ' gives 2 and clears the box.
        Dim myArray3() = Split(TextBox10.Text, ",")
        Dim numeroVirgole3 As Integer = UBound(myArray3)

        If numeroVirgole3 > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Enables Button5 only when all six fields are filled and TextBox14 &lt;= TextBox12 ×
    ''' TextBox10; e.g. 10,00 × 3 = 30 allows 25,00 but not 35,00.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged
        ' A text that does not convert to a number, such as an empty box, makes the assignment
        ' fail; Resume Next skips it and leaves the variable at 0.
        On Error Resume Next
        ' Multiplying by 1 forces the text through a numeric conversion under the current culture.
        Dim importoTotaleDaControllare As Double = (TextBox14.Text) * 1
        Dim totaleConcorrente As Double = (TextBox12.Text) * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And importoTotaleDaControllare <= totaleConcorrente Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only the presence of TextBox11 matters here; its value takes no part in the amount check.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim importoTotaleDaControllare As Double = (TextBox14.Text) * 1
        Dim totaleConcorrente As Double = (TextBox12.Text) * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And importoTotaleDaControllare <= totaleConcorrente Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty price becomes "0,00", and more than one comma resets it to "0,00" with a message.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As Object, e As EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim myArray3() = Split(TextBox12.Text, ",")
        Dim numeroVirgole3 As Integer = UBound(myArray3)

        If numeroVirgole3 > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the "0,00" default so typing starts fresh; any other value is left alone.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same Button5 rule as the other handlers, plus the Button4 rule, because the price feeds
    ''' both.
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim importoTotaleDaControllare As Double = (TextBox14.Text) * 1
        If TextBox14.Text <> "" Then
            importoTotaleDaControllare = TextBox14.Text
        End If
        Dim totaleConcorrente As Double = (TextBox12.Text) * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And importoTotaleDaControllare <= totaleConcorrente Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 needs a price and a ComboBox3 choice other than "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10: digits, Backspace and comma only.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same "0,00" default and single-comma check as TextBox12_Leave.
    ''' </summary>
    Private Sub TextBox14_Leave(sender As Object, e As EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim myArray3() = Split(TextBox14.Text, ",")
        Dim numeroVirgole3 As Integer = UBound(myArray3)

        If numeroVirgole3 > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' TextBox14 is the value that must not exceed TextBox12 × TextBox10 for Button5 to be enabled.
    ''' </summary>
    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim importoTotaleDaControllare As Double = (TextBox14.Text) * 1
        Dim totaleConcorrente As Double = (TextBox12.Text) * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And importoTotaleDaControllare <= totaleConcorrente Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Assigning the text straight to a Double gives the same result as the "* 1" form; an empty
    ''' TextBox14 fails and leaves 0.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim importoTotaleDaControllare As Double = TextBox14.Text
        Dim totaleConcorrente As Double = (TextBox12.Text) * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And importoTotaleDaControllare <= totaleConcorrente Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Re-checks Button5, may hide the four extra controls, then applies the Button4 rule, since
    ''' ComboBox3 takes part in all three.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim importoTotaleDaControllare As Double = TextBox14.Text
        Dim totaleConcorrente As Double = (TextBox12.Text) * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And importoTotaleDaControllare <= totaleConcorrente Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' For "Esente" the visibility of ComboBox6, TextBox13, Label17 and Label18 is left as it
        ' is; nothing in this handler shows them again.
        If ComboBox3.Text = "Esente" Then

        Else
            ' When ARTIVA is 0 and a non-"Esente" value is chosen, the extra field and its labels
            ' are hidden.
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        End If
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets Button6 from Button3 and ComboBox4 before the line is inserted, so the row-count test
    ''' in ComboBox1's handler plays no part here.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The line must be in DataGridView1 before aggiornatotali runs, because aggiornatotali
        ' reads the last row. A line that inserisciriga could not fill is taken back out, and then
        ' there is nothing to add.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the last row of DataGridView1 into one of the first four rows of DataGridView2 and into
    ''' row 0 of DataGridView3; those rows must already exist, or the index error goes to
    ''' errhandler.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errhandler

        Dim aliquota As Integer
        Dim totale As Integer = 0

        ' "Esente", "4", "10" and "20" select rows 0 to 3; any other text leaves totale at its
        ' initial 0, so the amounts go into row 0.
        Select Case ComboBox3.Text
            Case "Esente"
                totale = 0
                aliquota = 0
            Case "4"
                totale = 1
                aliquota = 4
            Case "10"
                totale = 2
                aliquota = 10
            Case "20"
                totale = 3
                aliquota = 20
        End Select
        ' Cells 5, 7 and 8 of the new line go to cells 0, 2 and 3 of the chosen row; e.g. with
        ' "20", a line with cell 7 = 30 adds 30 to row 3, cell 2.
        DataGridView2.Rows(totale).Cells(0).Value = (DataGridView2.Rows(totale).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the line's cell by 1 converts it to a number before the addition, so the +
        ' adds numbers rather than joining text.
        DataGridView2.Rows(totale).Cells(2).Value = DataGridView2.Rows(totale).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(totale).Cells(3).Value = (DataGridView2.Rows(totale).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 row 0 accumulates cells 7 and 8 of every inserted line, whatever ComboBox3
        ' holds.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        Exit Sub
' No connection is used here, so the handler only shows the message and appends the log line.
errhandler:
        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitori del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub
End Class
