' Handles the order-line part of an order form: it loads payment method names from the Pagamento
' table into ComboBox4, limits and normalises the quantity and amount text boxes, and turns the
' entry fields into a row of DataGridView1. Button5_Click drives the add path, calling
' inserisciriga to build the row and then aggiornatotali to add that same last row to the per-rate
' totals in DataGridView2 and the overall totals in DataGridView3. A right-click on DataGridView1
' takes a row's values back out of both totals grids before removing it. controlloartiva then
' recomputes the ARTIVA flag and its related controls from the rows that remain. DataGridView2
' rows 0 to 3 stand for the exempt, 4, 10 and 20 rates in both directions, so the two mappings
' must stay in step.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.String
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Convert
Imports System.Web.UI
Imports System.Web
Imports System.Drawing.Imaging
Partial Public Class DelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the rows first and then reads exactly that many names, and ComboBox4 is cleared on
    ''' each call so a repeated call does not add the names twice.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errhand

        Dim dr As OleDbDataReader
        Dim insert As String
        Dim cmd As OleDbCommand
        Dim count As Integer

        ComboBox4.Items.Clear()

        ' The shared connection is opened only if it is closed, and it is closed again both on the
        ' normal path and in the handler.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Popolo Mezzo Pagamento
        'inserimento tipo di Pagamento
        insert = "SELECT count(*) FROM " & "Pagamento "
        cmd = New OleDbCommand(insert, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()
        ' dr(0) is the COUNT(*) value from the single result row; a count of 0 skips the second
        ' query and leaves ComboBox4 empty.
        count = dr(0)
        dr.Close()
        Dim cmdart As OleDbCommand
        If count > 0 Then
            insert = "SELECT Nome FROM " & "Pagamento "
            cmdart = New OleDbCommand(insert, objConnection)
            dr = cmdart.ExecuteReader()
            Dim i As Integer
            For i = 0 To count - 1 Step 1
                dr.Read()
                'inserimento in lista 
                ComboBox4.Items.Add(dr(0))
            Next
            dr.Close()
        End If
Chiudi:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' On the normal path Err.Number is still zero here, so control reaches Exit Sub; a
        ' run-time error earlier jumps straight to errhand through On Error.
        If Err.Number <> 0 Then GoTo errhand
        Exit Sub
errhand:
        ' Shows the error number, then appends one line to Error.log in the application folder
        ' with the day, month, year, hour, minute, error number, Erl and description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & (Me.Name.ToString) & "" & Chr(13) + Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If
        ' The reader and the connection are closed here as well, because an error can arrive while
        ' either is still open.
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        'controllo che inserisca solo numeri nella quantità
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            ' Setting Handled drops the key; besides digits, only character codes 8 (backspace)
            ' and 44 (comma) pass, so the comma is the only decimal separator that can be typed.
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim numinput As String()
        Dim ub As Integer
        ' Splitting on the comma gives one more piece than there are commas, so UBound above 1
        ' means two or more commas; for example "1,2,3" gives ub 2 and the quantity is cleared.
        numinput = Strings.Split(TextBox10.Text, ",")
        ub = UBound(numinput)
        If ub > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        'controllo che inserisca solo numeri nella cifra
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            ' An empty amount is shown as the placeholder "0,00", which TextBox12_MouseClick
            ' clears again when the user clicks into the box.
            TextBox12.Text = "0,00"
        End If
        Dim numinput As String()
        Dim ub As Integer
        numinput = Strings.Split(TextBox12.Text, ",")
        ub = UBound(numinput)
        ' KeyPress lets any number of commas through, so a value with two or more commas is caught
        ' here on leaving and reset to the placeholder.
        If ub > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        'controllo che inserisca solo numeri nella cifra
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' TextBox14 follows the same rules as TextBox12: empty, or more than one comma, becomes
        ' "0,00".
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim numinput As String()
        Dim ub As Integer
        numinput = Strings.Split(TextBox14.Text, ",")
        ub = UBound(numinput)
        If ub > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled only when Button3 is enabled and a payment method has been chosen in
        ' ComboBox4.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' inserisciriga removes its row again if it fails, so comparing the count before and after
        ' shows whether a row was really added. aggiornatotali always reads the last row, so it
        ' must run only in that case and right after inserisciriga.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    Private Sub aggiornatotali()
        Dim rigaart As Integer = 0
        Dim iper As Integer

        ' ComboBox3's rate text picks the DataGridView2 row: Esente row 0, 4 row 1, 10 row 2, 20
        ' row 3; any other text leaves rigaart at 0.
        Select Case ComboBox3.Text
            Case "Esente"
                rigaart = 0
                iper = 0
            Case "4"
                rigaart = 1
                iper = 4
            Case "10"
                rigaart = 2
                iper = 10
            Case "20"
                rigaart = 3
                iper = 20
        End Select

        ' Cell 5 (gross), cell 7 (the TextBox14 amount) and cell 8 (line total with rate) of the
        ' newest row are added to columns 0, 2 and 3 of the rate's row; the right-click handler
        ' subtracts the same cells.
        DataGridView2.Rows(rigaart).Cells(0).Value = (DataGridView2.Rows(rigaart).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the cell by 1 turns its Object value into a number, so the addition is
        ' arithmetic.
        DataGridView2.Rows(rigaart).Cells(2).Value = DataGridView2.Rows(rigaart).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(rigaart).Cells(3).Value = (DataGridView2.Rows(rigaart).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1


        ' DataGridView3 row 0 keeps the running totals of cells 7 and 8 across every rate.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

    End Sub
    Private Sub inserisciriga()
        ' righe is taken before the row is added so the handler can tell whether there is a
        ' half-filled row to remove.
        Dim righe As Integer = DataGridView1.Rows.Count
        On Error GoTo errhand

        DataGridView1.Rows.Add(1)
        Dim numerazione As Object
        ' Exactly one comma means the user typed decimals; otherwise ",00" is appended, so "12" is
        ' stored as "12,00" and "12,5" stays as typed.
        If UBound(Strings.Split(TextBox12.Text, ",")) = 1 Then
            numerazione = ""
        Else
            numerazione = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & numerazione
        ' Exempt lines store 0 as the rate, which makes the rate term in cell 8 zero and is what
        ' controlloartiva later looks for; ARTIVA and ComboBox6 are also set here directly.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Strings.Split(TextBox14.Text, ",")) = 1 Then
            numerazione = ""
        Else
            numerazione = ",00"
        End If
        ' * binds tighter than &, so the text is first turned into a number and the ",00" suffix
        ' is then appended to that number's text.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & numerazione
        ' Cell 5 is quantity times unit price. For example, with a comma-decimal culture, quantity
        ' 2 and price "10,00" give 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim importoriga As Double
        importoriga = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Cell 8 is (cell 5 minus cell 7) plus the rate percent of that difference; continuing the
        ' example, cell 7 "5,00" and rate 10 give importoriga 15 and cell 8 16.5.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = importoriga + (importoriga * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        If Err.Number <> 0 Then GoTo errhand
        Exit Sub
errhand:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & (Me.Name.ToString) & "" & Chr(13) + Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If
        ' On failure the row added at the start is removed, leaving DataGridView1 as it was, so
        ' Button5_Click skips the totals update.
        If DataGridView1.Rows.Count > righe Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
    End Sub

    ''' <summary>
    ''' Clears the line entry fields; the amount boxes are left empty here rather than set to
    ''' "0,00", which only their Leave handlers do.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errhand
        ' Only a right button press with at least one row acts, but controlloartiva below runs on
        ' every mouse press on the grid.
        If (e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0) Then
            If MsgBox("Eliminare la riga selezionata? " + vbCrLf + "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                Dim rigaart As Integer
                Dim i As Integer
                Dim iperart As Integer = 0
                Dim tester As String

                i = 0

                ' Cell 6 holds 0 for exempt lines, so tester is "0" there, matches no Case and
                ' leaves rigaart at its default 0, which is the exempt row anyway.
                tester = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

                Select Case tester
                    Case "Esente"
                        rigaart = 0
                        iperart = 0
                    Case "4"
                        rigaart = 1
                        iperart = 4
                    Case "10"
                        rigaart = 2
                        iperart = 10
                    Case "20"
                        rigaart = 3
                        iperart = 20
                End Select

                'svuotamento delle caselle del data grid view
                DataGridView2.Rows(rigaart).Cells(0).Value = DataGridView2.Rows(rigaart).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(rigaart).Cells(2).Value = DataGridView2.Rows(rigaart).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(rigaart).Cells(3).Value = DataGridView2.Rows(rigaart).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                ' The row is removed only after its values are taken out of the totals, because
                ' the subtractions above read it through CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last row is gone, all four rate rows and the overall totals are reset
                ' to the text "0,00" and Button6 is disabled.
                If (DataGridView1.Rows.Count = 0) Then
                    For i = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
        End If

        ' Recomputes ARTIVA and the state of ComboBox6, TextBox13, Label17 and Label18 from the
        ' rows left after any removal.
        controlloartiva()

        If Err.Number <> 0 Then GoTo errhand
        Exit Sub
errhand:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & (Me.Name.ToString) & "" & Chr(13) + Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If
    End Sub
    ''' <summary>
    ''' ARTIVA starts at 0 with the extra controls hidden; the first line whose cell 6 equals "0"
    ''' sets it to 1, shows them and stops the loop.
    ''' </summary>
    Private Sub controlloartiva()
        ' Resetting first means that removing the last exempt line hides the controls again.
        ARTIVA = 0
        ComboBox6.Enabled = True
        ComboBox6.Visible = False
        TextBox13.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        For x = 0 To DataGridView1.RowCount - 1
            ' Value is an Object, so the comparison is late-bound, and the integer 0 that
            ' inserisciriga stores for exempt lines compares equal to "0".
            If DataGridView1.Rows(x).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
            End If
        Next x

    End Sub
End Class
