' Recomputes and formats the amounts on a fiscal receipt form and loads the receipt's customer
' data. DataGridView1 holds line items, using quantity (column 1), unit price (4), discount (7),
' VAT rate (6) and line total (8). Row 2 of DataGridView2 and row 0 of DataGridView3 hold running
' totals, which MODrighe2 lowers by a line's old values and then raises by its new ones. Cell
' values are kept as comma-decimal text padded to at least two decimals, so padding is redone
' after every recalculation. riempicampicliente and MODrighe2 catch runtime errors with On Error,
' show a message and append a line to Error.log beside the executable.
Imports System
Imports System.ServiceModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.IO.Compression

Imports System.Data.OleDb


Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads the money cells of one DataGridView1 row, then every total cell in DataGridView2 and
    ''' DataGridView3, so each shows at least two decimals after the comma.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim verif As String = ""
        'aggiunge 0 o 00 dopo la virgola a tutti gli elementi della griglia se manca
        Dim uno As String = DataGridView1.Rows(riga).Cells(4).Value
        ' Exactly one comma gives UBound = 1. "12,5" has its comma second-to-last and becomes
        ' "12,50". "12," becomes "12,00". "12,345" is left unchanged. Text with no comma, or with
        ' more than one, gets ",00", so "12" becomes "12,00".
        If UBound((Split(uno, ",", -1, CompareMethod.Binary))) = 1 Then
            If uno.LastIndexOf(",") = uno.Length - 2 Then
                verif = "0"
            ElseIf uno.LastIndexOf(",") = uno.Length - 1 Then
                verif = "00"
            Else
                verif = ""
            End If
        Else
            verif = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = uno & verif

        Dim due As String = DataGridView1.Rows(riga).Cells(5).Value
        verif = ""
        If UBound((Split(due, ",", -1, CompareMethod.Binary))) = 1 Then
            If due.LastIndexOf(",") = due.Length - 2 Then
                verif = "0"
            ElseIf due.LastIndexOf(",") = due.Length - 1 Then
                verif = "00"
            Else
                verif = ""
            End If
        Else
            verif = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = due & verif

        Dim tre As String = DataGridView1.Rows(riga).Cells(7).Value
        verif = ""
        If UBound((Split(tre, ",", -1, CompareMethod.Binary))) = 1 Then
            If tre.LastIndexOf(",") = tre.Length - 2 Then
                verif = "0"
            ElseIf tre.LastIndexOf(",") = tre.Length - 1 Then
                verif = "00"
            Else
                verif = ""
            End If
        Else
            verif = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = tre & verif

        Dim quattro As String = DataGridView1.Rows(riga).Cells(8).Value
        verif = ""
        If UBound((Split(quattro, ",", -1, CompareMethod.Binary))) = 1 Then
            If quattro.LastIndexOf(",") = quattro.Length - 2 Then
                verif = "0"
            ElseIf quattro.LastIndexOf(",") = quattro.Length - 1 Then
                verif = "00"
            Else
                verif = ""
            End If
        Else
            verif = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = quattro & verif

        ' Covers DataGridView2 rows 0-3 and columns 0, 2 and 3. Column 1 is skipped and never
        ' changed here.
        Dim temp As String = ""
        For y As Integer = 0 To 3
            For x As Integer = 0 To 3
                If x <> 1 Then
                    temp = DataGridView2.Rows(y).Cells(x).Value
                    verif = ""
                    If UBound((Split(temp, ",", -1, CompareMethod.Binary))) = 1 Then
                        If temp.LastIndexOf(",") = temp.Length - 2 Then
                            verif = "0"
                        ElseIf temp.LastIndexOf(",") = temp.Length - 1 Then
                            verif = "00"
                        Else
                            verif = ""
                        End If
                    Else
                        verif = ",00"
                    End If
                    DataGridView2.Rows(y).Cells(x).Value = temp & verif

                End If

            Next
        Next

        temp = ""
        ' Only the first two cells of row 0 in DataGridView3 are padded.
        For z As Integer = 0 To 1
            temp = DataGridView3.Rows(0).Cells(z).Value
            verif = ""
            If UBound((Split(temp, ",", -1, CompareMethod.Binary))) = 1 Then
                If temp.LastIndexOf(",") = temp.Length - 2 Then
                    verif = "0"
                ElseIf temp.LastIndexOf(",") = temp.Length - 1 Then
                    verif = "00"
                Else
                    verif = ""
                End If
            Else
                verif = ",00"
            End If
            DataGridView3.Rows(0).Cells(z).Value = temp & verif

        Next

    End Sub

    ''' <summary>
    ''' Finds the receipt's ID from its number (ComboBox7) and year (ComboBox1), then uses that ID
    ''' as the Fattura key to read the customer row and fill the customer text boxes and radio
    ''' buttons.
    ''' </summary>
    Private Sub riempicampicliente()
        ' The success path also falls through into the Errore label, where Err.Number is 0 and the
        ' Sub just exits.
        On Error GoTo Errore
        Dim mycommand As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        mycommand.Connection = objConnection

        Dim comando As OleDbCommand
        Dim reader As OleDbDataReader
        Dim var As String

        Dim comando2 As OleDbCommand
        Dim reader2 As OleDbDataReader
        Dim mySQL As String

        Dim fattura As Integer

        'estraggo la chiave primaria da RicevuteFiscali che mi serve per effettuare la join con ClienteRicevutaFiscale
        mySQL = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        ' OleDb binds "?" placeholders by position, so the parameters must be added in SQL order:
        ' Numero first, then Anno.
        comando2 = New OleDb.OleDbCommand(mySQL, objConnection)
        comando2.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comando2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        reader2 = comando2.ExecuteReader()
        ' If no receipt matches, Read returns False and reading reader2(0) raises an error, which
        ' jumps to the handler.
        reader2.Read()
        fattura = reader2(0)
        reader2.Close()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        mySQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & fattura & ""
        comando = New OleDbCommand(mySQL, objConnection)

        reader = comando.ExecuteReader()

        reader.Read()

        ' Reader indices follow the SELECT list order, for example index 6 is Città, which goes to
        ' TextBox3. Reordering the SELECT means remapping these lines.
        TextBox20.Text = reader(0).ToString
        TextBox19.Text = reader(1).ToString
        TextBox21.Text = reader(2).ToString
        TextBox3.Text = reader(6).ToString
        TextBox4.Text = reader(3).ToString
        TextBox5.Text = reader(4).ToString
        TextBox7.Text = reader(5).ToString
        TextBox18.Text = reader(9).ToString
        TextBox8.Text = reader(7).ToString
        TextBox9.Text = reader(8).ToString
        TextBox22.Text = reader(10).ToString
        ' Runs after all three name fields are filled so visibility matches the loaded customer.
        ' The Intestazione check below then overrides whichever radio button it ticked.
        controlloradiobutton()
        If reader(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Errore:
        If Err.Number <> 0 Then
            ' An error can jump here from any step, so each reader is closed only if it was
            ' created and is still open, and the connection is closed too.
            If reader2 IsNot Nothing AndAlso Not reader2.IsClosed Then reader2.Close()
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoapplicazione As String = Application.StartupPath & "\Error.log"
            ' Appends day/month/year, hour:minute, the error number, Err.Erl, the form name and
            ' the description as one line to Error.log.
            IO.File.AppendAllText(percorsoapplicazione, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' After reloading customer data, Button6 is enabled only when the grid has at least one line
    ''' and ComboBox4 has text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And (ComboBox4.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Button3 follows whether ComboBox8 has any text.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(sender As Object, e As EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Editing either name field re-evaluates which customer-type controls are shown.
    ''' </summary>
    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' With TextBox20, TextBox19 and TextBox21 all filled, the customer-type choice is shown.
    ''' Otherwise it is hidden and a default is forced, which depends on whether TextBox20 is
    ''' filled.
    ''' </summary>
    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True

            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False

            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True

        Else
            ' TextBox20 is empty: the choice is hidden and RadioButton2 is forced.
            PictureBox3.Visible = False
            Label29.Visible = False

            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' Treats TextBox12 as a VAT-inclusive amount and replaces it with the net amount for the rate
    ''' in ComboBox3. For example, 122 at 22 gives 122 / 1,22 = 100, and 100 at 10 gives 90,909.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim totaleivata As Double
        Dim aliquota As Integer
        Dim stop1 As String

        ' Leaves the text untouched unless both the amount and the rate are numeric.
        If Not IsNumeric(TextBox12.Text) Or Not IsNumeric(ComboBox3.Text) Then Exit Sub
        totaleivata = CDbl(TextBox12.Text)

        stop1 = ComboBox3.Text
        ' CInt rounds a fractional rate to a whole number before dividing.
        aliquota = CInt(ComboBox3.Text)
        Dim netto As Double
        netto = totaleivata / (1 + (aliquota / 100))
        Dim toarr1 As Double

        toarr1 = Math.Round(netto, 2, MidpointRounding.AwayFromZero)

        ' The written-back value keeps three decimals, rounded half away from zero.
        TextBox12.Text = Math.Round(netto, 3, MidpointRounding.AwayFromZero)
    End Sub

    ''' <summary>
    ''' Lets only digits and backspace into the day field. Any other key is marked handled and
    ''' dropped.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next

        ' Character code 8 is backspace. It stays allowed so the user can delete digits.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Caps the day in TextBox1 by the month in ComboBox9, then recalculates the lines.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If IsNumeric(ComboBox9.Text) And IsNumeric(TextBox1.Text) Then
        ' Text is compared with numbers, so VB converts it to numbers. Months 4, 6, 9 and 11 cap
        ' at 30, month 2 caps at 29, and any other month caps at 31. For example, month 2 with day
        ' 31 becomes "29".
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            If TextBox1.Text > 30 Then
                ' Assigning Text raises TextChanged again. The nested call sees the capped value
                ' and runs the recalculation, and this call then continues to the recalculation as
                ' well.
                TextBox1.Text = "30"
            End If
        ElseIf TextBox1.Text <> "" Then
            If ComboBox9.Text = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If TextBox1.Text > 31 Then
                    TextBox1.Text = "31"
                End If
            End If
        End If
        End If
        ' Runs MODrighe and then MODrighe2 on every numeric, non-empty day value.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) Then
            MODrighe()
            MODrighe2()
        End If

    End Sub
    ''' <summary>
    ''' Handles each line whose VAT rate is above 9 and below 20. It takes the line's old values out
    ''' of the running totals, sets the line's rate to FIVA3, recomputes the line total, adds the
    ''' new values back, and re-pads the row and all totals as text.
    ''' </summary>
    Private Sub MODrighe2()
        On Error GoTo Errore
        Dim temp As String
        Dim temp2 As String
        Dim temp3 As String
        Dim temp7 As String
        Dim temp8 As String
        Dim aliquota_iva As Integer

        Dim valore_riga As Integer
        Dim valore_colonna As Integer
        'AGGIORNAMENTO METODO DI CALCOLO
        If DataGridView1.RowCount > 0 Then
            For riga As Integer = 0 To DataGridView1.RowCount - 1
                ' A string compared with a number is converted to a number, so "10" passes while
                ' "4" or "22" do not. A cell that cannot be converted raises an error and goes to
                ' the handler.
                If DataGridView1.Rows(riga).Cells(6).Value.ToString > 9 And DataGridView1.Rows(riga).Cells(6).Value.ToString < 20 Then
                    valore_colonna = 0
                    ' The first assignment is overwritten at once, so every matching line updates
                    ' row 2 of DataGridView2.
                    valore_colonna = 2
                    aliquota_iva = FIVA3           'iva
                    ' Subtracting first takes the line's old contribution out of the totals.
                    ' Because Math.Round returns Double, these cells now hold numbers, so the
                    ' later additions with text cells add numerically instead of joining strings.
                    DataGridView2.Rows(valore_colonna).Cells(0).Value = Math.Round(DataGridView2.Rows(valore_colonna).Cells(0).Value - DataGridView1.Rows(riga).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(valore_colonna).Cells(2).Value = Math.Round(DataGridView2.Rows(valore_colonna).Cells(2).Value - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(valore_colonna).Cells(3).Value = Math.Round(DataGridView2.Rows(valore_colonna).Cells(3).Value - DataGridView1.Rows(riga).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(riga).Cells(8).Value, 2, MidpointRounding.AwayFromZero)


                    If UBound((Split(TextBox12.Text, ",", -1, CompareMethod.Binary))) = 1 Then
                        temp = ""
                    Else
                        temp = ",00"
                    End If
                    ' The rate is replaced before the total is recomputed, so the non-discount
                    ' branch reads FIVA3 from the cell.
                    DataGridView1.Rows(riga).Cells(6).Value = FIVA3
                    ' A non-zero discount uses the formula that applies VAT to the discounted unit
                    ' price. A zero discount uses the plain price-plus-VAT formula.
                    If DataGridView1.Rows(riga).Cells(7).Value <> 0 Then
                        'SE PRODOTTO HA SCONTO CALCOLO BRUTTO è PREZZO
                        Dim prezzo_netto As Double = CDbl(DataGridView1.Rows(riga).Cells(4).Value)         'prezzo scontante
                        Dim sconto As Double = CDbl(DataGridView1.Rows(riga).Cells(7).Value)            'sconto Euro
                        Dim qta As Double = CDbl(DataGridView1.Rows(riga).Cells(1).Value)               'qta
                        Dim iva_corrente As Integer = FIVA3                                            'iva singola riga
                        Dim scontato As Double = Math.Round(prezzo_netto * qta - sconto, 2, MidpointRounding.AwayFromZero)    'prezzo scontato qta
                        Dim ivax As Double = Math.Round(scontato * iva_corrente / 100, 2, MidpointRounding.AwayFromZero)      'iva scontato
                        ' Example: price 10, quantity 2, discount 4, VAT 10. Then 4/2 = 2, (10 -
                        ' 2) × 10% = 0,8, (10 + 0,8) × 2 = 21,6 and 21,6 - 4 = 17,6, which equals
                        ' the net 16 plus VAT 1,6.
                        Dim prezzototale = Math.Round(((prezzo_netto) + ((prezzo_netto) - (sconto / qta)) * iva_corrente / 100) * qta - sconto, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(riga).Cells(8).Value = prezzototale
                    Else
                        ' Example: price 10, rate 10, quantity 3. The unit gross 11 is rounded to
                        ' two decimals first, then multiplied by the quantity, giving 33.
                        DataGridView1.Rows(riga).Cells(8).Value = Math.Round(DataGridView1.Rows(riga).Cells(4).Value + (DataGridView1.Rows(riga).Cells(4).Value * (DataGridView1.Rows(riga).Cells(6).Value / 100)) - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(riga).Cells(1).Value 'imponibile iva * Qta
                    End If
                    ' Adds the recomputed line values back, so the totals now carry the new line
                    ' total and discount instead of the old ones.
                    DataGridView2.Rows(valore_colonna).Cells(0).Value = (DataGridView2.Rows(valore_colonna).Cells(0).Value + DataGridView1.Rows(riga).Cells(5).Value) * 1
                    DataGridView2.Rows(valore_colonna).Cells(2).Value = DataGridView2.Rows(valore_colonna).Cells(2).Value + (DataGridView1.Rows(riga).Cells(7).Value * 1) 'vale SOLO per SCONTO
                    DataGridView2.Rows(valore_colonna).Cells(3).Value = (DataGridView2.Rows(valore_colonna).Cells(3).Value + DataGridView1.Rows(riga).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(riga).Cells(7).Value * 1)

                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(riga).Cells(8).Value * 1)
                    temp = ""
                    ' Converts the recomputed numbers back to text using the current culture's
                    ' separator, then pads them. For example, 17,6 is stored as "17,60".
                    temp2 = CStr(DataGridView1.Rows(riga).Cells(4).Value)
                    If UBound((Split(temp2, ",", -1, CompareMethod.Binary))) = 1 Then
                        If temp2.LastIndexOf(",") = temp2.Length - 2 Then
                            temp = "0"
                        ElseIf temp2.LastIndexOf(",") = temp2.Length - 1 Then
                            temp = "00"
                        Else
                            temp = ""
                        End If
                    Else
                        temp = ",00"
                    End If
                    DataGridView1.Rows(riga).Cells(4).Value = temp2 & temp

                    temp3 = CStr(DataGridView1.Rows(riga).Cells(5).Value)
                    temp = ""
                    If UBound((Split(temp3, ",", -1, CompareMethod.Binary))) = 1 Then
                        If temp3.LastIndexOf(",") = temp3.Length - 2 Then
                            temp = "0"
                        ElseIf temp3.LastIndexOf(",") = temp3.Length - 1 Then
                            temp = "00"
                        Else
                            temp = ""
                        End If
                    Else
                        temp = ",00"
                    End If
                    DataGridView1.Rows(riga).Cells(5).Value = temp3 & temp

                    temp7 = CStr(DataGridView1.Rows(riga).Cells(7).Value)
                    temp = ""
                    If UBound((Split(temp7, ",", -1, CompareMethod.Binary))) = 1 Then
                        If temp7.LastIndexOf(",") = temp7.Length - 2 Then
                            temp = "0"
                        ElseIf temp7.LastIndexOf(",") = temp7.Length - 1 Then
                            temp = "00"
                        Else
                            temp = ""
                        End If
                    Else
                        temp = ",00"
                    End If
                    DataGridView1.Rows(riga).Cells(7).Value = temp7 & temp

                    temp8 = CStr(DataGridView1.Rows(riga).Cells(8).Value)
                    temp = ""
                    If UBound((Split(temp8, ",", -1, CompareMethod.Binary))) = 1 Then
                        If temp8.LastIndexOf(",") = temp8.Length - 2 Then
                            temp = "0"
                        ElseIf temp8.LastIndexOf(",") = temp8.Length - 1 Then
                            temp = "00"
                        Else
                            temp = ""
                        End If
                    Else
                        temp = ",00"
                    End If
                    DataGridView1.Rows(riga).Cells(8).Value = temp8 & temp

                    temp = ""
                    temp2 = ""
                    temp3 = ""
                    temp7 = ""
                    temp8 = ""
                    ' Re-pads all total cells after each processed line, because the arithmetic
                    ' above left them holding numbers.
                    For valore_riga = 0 To 3
                        For valore_colonna = 0 To 3
                            If valore_colonna <> 1 Then
                                temp = DataGridView2.Rows(valore_riga).Cells(valore_colonna).Value
                                temp2 = ""
                                If UBound((Split(temp, ",", -1, CompareMethod.Binary))) = 1 Then
                                    If temp.LastIndexOf(",") = temp.Length - 2 Then
                                        temp2 = "0"
                                    ElseIf temp.LastIndexOf(",") = temp.Length - 1 Then
                                        temp2 = "00"
                                    Else
                                        temp2 = ""
                                    End If
                                Else
                                    temp2 = ",00"
                                End If
                                DataGridView2.Rows(valore_riga).Cells(valore_colonna).Value = temp & temp2
                            End If
                        Next
                    Next
                    temp = ""
                    For valore_colonna = 0 To 1
                        temp = DataGridView3.Rows(0).Cells(valore_colonna).Value
                        temp2 = ""
                        If UBound((Split(temp, ",", -1, CompareMethod.Binary))) = 1 Then
                            If temp.LastIndexOf(",") = temp.Length - 2 Then
                                temp2 = "0"
                            ElseIf temp.LastIndexOf(",") = temp.Length - 1 Then
                                temp2 = "00"
                            Else
                                temp2 = ""
                            End If
                        Else
                            temp2 = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(valore_colonna).Value = temp & temp2
                    Next

                End If
            Next
        End If

' Reports and logs the error in the same format as riempicampicliente. On success Err.Number is 0
' and the Sub exits.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoapplicazione As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(percorsoapplicazione, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
End Class
