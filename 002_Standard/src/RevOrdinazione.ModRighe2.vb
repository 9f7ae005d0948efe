' Loads and recalculates parts of the order-revision form. One routine reads an order's customer
' data from the OleDb database into the customer text boxes. Other handlers enable buttons, show
' or hide the heading choice depending on which name fields are filled, and clamp a typed day
' before re-running the row recalculation. MODrighe2 moves rows of DataGridView1 whose rate
' exceeds 19 to the rate in FIVA3: it takes each row's old amounts out of the summary grids
' DataGridView2 and DataGridView3, recomputes the row total, adds it back, then rewrites the
' amounts as text with two decimals after a comma. Errors in the two longer routines end them
' early, show a message and append a line to Error.log in the startup folder.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices 'serve per la gestione degli errori

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does a two-step lookup: first the order's ID from the number in ComboBox7 and the year in
    ''' ComboBox1, then the ClienteOrdinazione row whose Fattura equals that ID. Both queries share
    ''' objConnection, which is opened if it is closed and closed again at the end, on success or on
    ''' error.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo Erroregenerico
        'cerco l'id dell'ordine in relazione al numero e l'anno selezionati
        Dim objCommand5 As OleDb.OleDbCommand
        Dim myreader5 As OleDb.OleDbDataReader
        Dim sqlreadfatture As String
        Dim PublicOleDbCommand As OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        PublicOleDbCommand.Connection = objConnection
        Dim objCommand6 As OleDb.OleDbCommand
        Dim myreader6 As OleDb.OleDbDataReader
        Dim Numero As Integer
        Dim s6 As String
        s6 = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        objCommand6 = New OleDb.OleDbCommand(s6, objConnection)
        objCommand6.Parameters.AddWithValue("?", ComboBox7.Text)
        objCommand6.Parameters.AddWithValue("?", ComboBox1.Text)
        myreader6 = objCommand6.ExecuteReader
        ' If no order matches, Read returns False and reading column 0 throws, so control jumps to
        ' Erroregenerico before any text box is changed.
        myreader6.Read()
        'Fine
        Numero = myreader6(0)
        myreader6.Close()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'step 1 riempie i campi relativi al cliente e scelto in base alle informazioni contenute in quella fattura
        sqlreadfatture = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & Numero & ""
        objCommand5 = New OleDb.OleDbCommand(sqlreadfatture, objConnection)
        myreader5 = objCommand5.ExecuteReader
        myreader5.Read()
        ' Indexes follow the SELECT list, not the order of the text boxes: 0 RagSociale, 1
        ' Cognome, 2 Nome, 3 Via, 4 N, 5 CAP, 6 Città, 7 Piva, 8 CF, 9 Stato, 10 Provincia, 11
        ' Intestazione. ToString turns a DBNull into an empty box.
        TextBox20.Text = myreader5(0).ToString
        TextBox19.Text = myreader5(1).ToString
        TextBox21.Text = myreader5(2).ToString
        TextBox3.Text = myreader5(6).ToString
        TextBox4.Text = myreader5(3).ToString
        TextBox5.Text = myreader5(4).ToString
        TextBox7.Text = myreader5(5).ToString
        TextBox18.Text = myreader5(9).ToString
      
        TextBox8.Text = myreader5(7).ToString
        TextBox9.Text = myreader5(8).ToString

        TextBox22.Text = myreader5(10).ToString
        ' Assigning TextBox20 and TextBox19 above fires controlloradiobutton, which can change the
        ' checked radio button. Setting it here, after all the text boxes are filled, makes the
        ' stored Intestazione win: "R" selects RadioButton1 and any other value selects
        ' RadioButton2.
        If myreader5(11).ToString = "R" Then
            Me.RadioButton1.Checked = True
        Else
            Me.RadioButton2.Checked = True
        End If
        'chiudo le connessioni
        myreader5.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Erroregenerico:
        ' Each reader is closed only if it exists and is still open, because the error can happen
        ' before either reader is created.
        If myreader6 IsNot Nothing AndAlso Not myreader6.IsClosed Then myreader6.Close()
        If myreader5 IsNot Nothing AndAlso Not myreader5.IsClosed Then myreader5.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Appends day/month/year, hour:minute, the error number, the Erl() value, the form
            ' name and the description as one line; AppendAllText creates the file if it is
            ' absent.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        ' Button6 is enabled only while the grid has at least one row and ComboBox4 has text.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        ' Button3 follows whether ComboBox8 has text, so clearing the combo disables it.
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False

        End If
    End Sub
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Shows the heading choice only when company name, surname and first name are all filled. If
    ''' the company name is present but the surname or first name is missing, RadioButton1 is
    ''' forced; riempicampicliente maps that button to Intestazione "R". Every other case, including
    ''' all three fields empty, hides the choice and forces RadioButton2.
    ''' </summary>
    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            Me.PictureBox3.Visible = True
            Me.Label29.Visible = True
            Me.RadioButton1.Visible = True
            Me.RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            Me.PictureBox3.Visible = False
            Me.Label29.Visible = False
            Me.RadioButton1.Visible = False
            Me.RadioButton2.Visible = False
            Me.RadioButton1.Checked = True
        Else
            Me.PictureBox3.Visible = False
            Me.Label29.Visible = False
            Me.RadioButton1.Visible = False
            Me.RadioButton2.Visible = False
            Me.RadioButton2.Checked = True
        End If
    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    ''' <summary>
    ''' Takes a percentage back out of a total that already includes it. TextBox12 and ComboBox3
    ''' must hold numeric text, otherwise the implicit conversions throw.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim Tota As Double
        Tota = TextBox12.Text

        Dim ValoreRitenuta As String
        Dim ValoreRitenutadouble As Integer
        ValoreRitenuta = Me.ComboBox3.Text
        ValoreRitenutadouble = Me.ComboBox3.Text
        Dim tot2 As Double
        ' For example, a total of 244 with 22 in ComboBox3 gives 244 / 1.22 = 200. ComboBox3's
        ' text is converted to Integer, so a fractional percentage is rounded before it is used.
        tot2 = Tota / (1 + (ValoreRitenutadouble / 100))

        Math.Round(tot2, 2, MidpointRounding.AwayFromZero)
        ' The result is written back rounded to three decimals, with halves rounded away from
        ' zero.
        TextBox12.Text = Math.Round(tot2, 3, MidpointRounding.AwayFromZero)
    End Sub


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next

        ' Only digits and backspace (character code 8) get through; any other key is dropped by
        ' setting Handled.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 Then e.Handled = True
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Caps the day at 30 when ComboBox9 is 4, 6, 9 or 11, at 29 when it is 2, and at 31
        ' otherwise, matching month lengths. Each comparison converts ComboBox9's text to a
        ' number, so the combo must hold a number. Writing TextBox1.Text inside this handler
        ' raises TextChanged again; the nested call sees a value within the limit and does not
        ' clamp again.
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            If TextBox1.Text > 30 Then
                TextBox1.Text = 30
            End If
        Else
            If TextBox1.Text <> "" Then
                If ComboBox9.Text = 2 Then
                    If Int(TextBox1.Text) > 29 Then
                        TextBox1.Text = 29
                    End If
                Else
                    If TextBox1.Text > 31 Then
                        TextBox1.Text = 31
                    End If
                End If
            End If
        End If
        ' The recalculation runs only for a non-empty numeric day, and MODrighe runs before
        ' MODrighe2.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) Then
            Call MODrighe()
            Call MODrighe2()
        End If
    End Sub
    ''' <summary>
    ''' Processes rows one at a time in grid order. The summaries stay consistent because each row's
    ''' old amounts are subtracted before the row changes and added back after. An error in any row
    ''' jumps to Errorehandler: earlier rows and the totals stay changed, and later rows are left
    ''' untouched.
    ''' </summary>
    Private Sub MODrighe2()

        On Error GoTo Errorehandler
        If DataGridView1.RowCount > 0 Then
            For z = 0 To DataGridView1.RowCount - 1
                ' Column 6 holds the row's percentage rate. The text is compared as a number, so
                ' "22" passes while "10" or "4" does not.
                If DataGridView1.Rows(z).Cells(6).Value.ToString > 19 Then
                    Dim check As Object
                    Dim Totale As String
                    Dim decimali1 As String
                    Dim decimali2 As String
                    Dim decimali3 As String
                    Dim k As Integer
                    k = 0
                    Dim FIVA As Integer

                    ' Every matching row uses the same summary cells: row 2 of DataGridView2
                    ' (columns 0, 2, 3) and row 0 of DataGridView3 (columns 0, 1).
                    k = 2
                    FIVA = FIVA3
                    ' Subtracting the row's amounts from columns 5, 7 and 8 first means the
                    ' additions below change the summaries only by the row's new values.
                    ' Math.Round also leaves a Double in each summary cell, so the later + adds
                    ' numbers.
                    DataGridView2.Rows(k).Cells(0).Value = Math.Round(DataGridView2.Rows(k).Cells(0).Value - DataGridView1.Rows(z).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(k).Cells(2).Value = Math.Round(DataGridView2.Rows(k).Cells(2).Value - DataGridView1.Rows(z).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(k).Cells(3).Value = Math.Round(DataGridView2.Rows(k).Cells(3).Value - DataGridView1.Rows(z).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(z).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(z).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    If UBound(Split(Me.TextBox12.Text, ",")) = 1 Then
                        check = ""
                    Else
                        check = ",00"
                    End If
                    ' The rate is replaced by FIVA3 before the total is recomputed, so both
                    ' branches below use the new rate.
                    DataGridView1.Rows(z).Cells(6).Value = FIVA
                    If DataGridView1.Rows(z).Cells(7).Value <> 0 Then
                        Dim Prez As Double
                        Prez = CDbl(DataGridView1.Rows(z).Cells(4).Value)
                        Dim sc As Double


                        Dim pz As Double
                        sc = DataGridView1.Rows(z).Cells(7).Value
                        pz = DataGridView1.Rows(z).Cells(1).Value
                        Dim imponibile As Double
                        Dim IVA As Integer
                        IVA = FIVA
                        imponibile = Math.Round(Prez * pz - sc, 2, MidpointRounding.AwayFromZero)
                        Dim VA As Double
                        Dim PI As Object
                        VA = Math.Round(imponibile * IVA / 100, 2, MidpointRounding.AwayFromZero)
                        ' With a discount in column 7, the discount is spread over the quantity in
                        ' column 1 before the rate is applied. For example, price 10, quantity 2,
                        ' discount 4 and rate 22 give (10 + (10 − 2) × 0.22) × 2 − 4 = 19.52,
                        ' which is the taxable 16 plus the rate amount 3.52.
                        PI = Math.Round(((Prez + ((Prez - (sc / pz)) * IVA / 100)) * pz) - sc, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(z).Cells(8).Value = PI
                    Else
                        ' Without a discount, the unit price plus the rate is rounded first and
                        ' then multiplied by the quantity: price 10, rate 22 and quantity 3 give
                        ' 12.2 × 3 = 36.6. Column 8 is the only row amount recomputed; column 5 is
                        ' added back unchanged.
                        DataGridView1.Rows(z).Cells(8).Value = Math.Round(DataGridView1.Rows(z).Cells(4).Value + (DataGridView1.Rows(z).Cells(4).Value * (DataGridView1.Rows(z).Cells(6).Value / 100)) - DataGridView1.Rows(z).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(z).Cells(1).Value
                    End If
                    DataGridView2.Rows(k).Cells(0).Value = (DataGridView2.Rows(k).Cells(0).Value + DataGridView1.Rows(z).Cells(5).Value) * 1
                    ' Once formatted, the cells hold strings; multiplying by 1 turns the row's
                    ' value into a number, so + adds instead of concatenating.
                    DataGridView2.Rows(k).Cells(2).Value = DataGridView2.Rows(k).Cells(2).Value + (DataGridView1.Rows(z).Cells(7).Value * 1)
                    DataGridView2.Rows(k).Cells(3).Value = (DataGridView2.Rows(k).Cells(3).Value + DataGridView1.Rows(z).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(z).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(z).Cells(8).Value * 1)
                    check = ""
                    ' Each amount is rewritten as text with two decimals after a comma: "12,5"
                    ' becomes "12,50", and both "12," and "12" become "12,00". A value with more
                    ' than one comma also gets ",00". After this the cell holds a String, not a
                    ' number.
                    decimali1 = DataGridView1.Rows(z).Cells(4).Value
                    If UBound(Split(decimali1, ",")) = 1 Then
                        If decimali1.LastIndexOf(",") = decimali1.Length - 2 Then
                            check = "0"
                        ElseIf decimali1.LastIndexOf(",") = decimali1.Length - 1 Then
                            check = "00"
                        Else
                            check = ""
                        End If
                    Else
                        check = ",00"
                    End If
                    DataGridView1.Rows(z).Cells(4).Value = decimali1 & check
                    decimali2 = DataGridView1.Rows(z).Cells(5).Value
                    check = ""
                    If UBound(Split(decimali2, ",")) = 1 Then
                        If decimali2.LastIndexOf(",") = decimali2.Length - 2 Then
                            check = "0"
                        ElseIf decimali2.LastIndexOf(",") = decimali2.Length - 1 Then
                            check = "00"
                        Else
                            check = ""
                        End If
                    Else
                        check = ",00"
                    End If
                    DataGridView1.Rows(z).Cells(5).Value = decimali2 & check
                   
                    decimali2 = DataGridView1.Rows(z).Cells(7).Value
                    check = ""
                    If UBound(Split(decimali2, ",")) = 1 Then
                        If decimali2.LastIndexOf(",") = decimali2.Length - 2 Then
                            check = "0"
                        ElseIf decimali2.LastIndexOf(",") = decimali2.Length - 1 Then
                            check = "00"
                        Else
                            check = ""
                        End If
                    Else
                        check = ",00"
                    End If
                    DataGridView1.Rows(z).Cells(7).Value = decimali2 & check
                    decimali3 = DataGridView1.Rows(z).Cells(8).Value
                    check = ""
                    If UBound(Split(decimali3, ",")) = 1 Then
                        If decimali3.LastIndexOf(",") = decimali3.Length - 2 Then
                            check = "0"
                        ElseIf decimali3.LastIndexOf(",") = decimali3.Length - 1 Then
                            check = "00"
                        Else
                            check = ""
                        End If
                    Else
                        check = ",00"
                    End If
                    DataGridView1.Rows(z).Cells(8).Value = decimali3 & check

                    Totale = ""
                    ' Pads every summary cell in rows 0 to 3 of DataGridView2, skipping column 1.
                    ' DataGridView2 therefore needs at least four rows and four columns; otherwise
                    ' the out-of-range index sends control to Errorehandler.
                    For i = 0 To 3
                        For j = 0 To 3
                            If j <> 1 Then
                                Totale = DataGridView2.Rows(i).Cells(j).Value
                                check = ""
                                If UBound(Split(Totale, ",")) = 1 Then
                                    If Totale.LastIndexOf(",") = Totale.Length - 2 Then
                                        check = "0"
                                    ElseIf Totale.LastIndexOf(",") = Totale.Length - 1 Then
                                        check = "00"
                                    Else
                                        check = ""
                                    End If
                                Else
                                    check = ",00"
                                End If
                                DataGridView2.Rows(i).Cells(j).Value = Totale & check
                            End If
                        Next
                    Next


                    ' Row 0 of DataGridView3, columns 0 and 1, gets the same two-decimal padding.
                    Totale = ""
                    For i = 0 To 1
                        Totale = DataGridView3.Rows(0).Cells(i).Value
                        check = ""
                        If UBound(Split(Totale, ",")) = 1 Then
                            If Totale.LastIndexOf(",") = Totale.Length - 2 Then
                                check = "0"
                            ElseIf Totale.LastIndexOf(",") = Totale.Length - 1 Then
                                check = "00"
                            Else
                                check = ""
                            End If
                        Else
                            check = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(i).Value = Totale & check
                    Next

                End If
            Next
        End If

        Exit Sub
Errorehandler:
        ' Logs the same way as riempicampicliente; this routine has no reader or connection to
        ' close.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
End Class
