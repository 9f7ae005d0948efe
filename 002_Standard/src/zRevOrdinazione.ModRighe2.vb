' Handlers for an order-editing form. They load the customer details of the order chosen by number
' and year from MySQL into the form's fields, and show or hide the customer-type choice depending
' on which name fields are filled. They also convert a gross price to a net price, keep the typed
' day within the month, and re-price invoice lines. A valid day edit runs MODrighe and then
' MODrighe2. MODrighe2 re-prices qualifying lines in DataGridView1 at the rate in FIVA3, keeps the
' running totals in DataGridView2 and DataGridView3 in step, and reformats the amounts as
' comma-decimal text.
Imports System.IO
Imports System.ServiceModel
Imports System.Math
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes two queries on the shared objConnection. The first finds the order ID from its number
    ''' (ComboBox7) and year (ComboBox1). The second reads the customer row whose Fattura equals
    ''' that ID and copies its fields into the text boxes.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo Direr

        Dim comando As MySqlCommand
        Dim Lettore As MySqlDataReader

        Dim comando2 As MySqlCommand
        Dim Lettore2 As MySqlDataReader

        Dim CIDT As Integer

        Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand
        ' State 0 is Closed, so the connection is opened only when it is not already open.
        If objConnection.State = 0 Then objConnection.Open()
        objCommand.Connection = objConnection

        Dim cercaordine As String = "SELECT ID FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"

        comando2 = New MySqlCommand(cercaordine, objConnection)
        comando2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        comando2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Lettore2 = comando2.ExecuteReader
        ' If no order matches, Read returns False and reading column 0 throws, so control jumps to
        ' Direr.
        Lettore2.Read()
        CIDT = Lettore2(0)
        ' The reader must be closed before the next ExecuteReader, because a MySqlConnection
        ' carries only one open reader at a time.
        Lettore2.Close()

        If objConnection.State = 0 Then objConnection.Open()

        Dim sqlcliente As String
        ' CIDT is an Integer, so only digits are concatenated into this SQL text.
        sqlcliente = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE " & _
                     "Fattura=" & CIDT & ""


        comando = New MySqlCommand(sqlcliente, objConnection)
        Lettore = comando.ExecuteReader
        Lettore.Read()

        ' Boxes are filled by column index, not by SELECT order. For example, Città (6) goes to
        ' TextBox3 and Via (3) to TextBox4, so changing the column list means remapping these
        ' lines. Setting TextBox20 and TextBox19 also fires their TextChanged handlers, which may
        ' check a radio button.
        TextBox20.Text = Lettore(0).ToString
        TextBox19.Text = Lettore(1).ToString
        TextBox21.Text = Lettore(2).ToString
        TextBox3.Text = Lettore(6).ToString
        TextBox4.Text = Lettore(3).ToString
        TextBox5.Text = Lettore(4).ToString
        TextBox7.Text = Lettore(5).ToString
        TextBox18.Text = Lettore(9).ToString
        TextBox8.Text = Lettore(7).ToString
        TextBox9.Text = Lettore(8).ToString
        TextBox22.Text = Lettore(10).ToString
        ' This explicit choice runs after those handlers and overrides them. "R" checks
        ' RadioButton1; any other value, including a DBNull (whose ToString is empty), checks
        ' RadioButton2.
        If Lettore(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        Lettore.Close()
        ' State 1 is Open.
        If objConnection.State = 1 Then objConnection.Close()
        Exit Sub
Direr:
        ' Closes whichever readers are still open and then the connection, so the next call's open
        ' test starts from a closed state. It then shows the error number and appends a dated line
        ' to Error.log in the startup folder.
        If Err.Number <> 0 Then
            If Lettore2 IsNot Nothing AndAlso Not Lettore2.IsClosed Then Lettore2.Close()
            If Lettore IsNot Nothing AndAlso Not Lettore.IsClosed Then Lettore.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else

        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        ' Evaluated after riempidaticlienti returns: Button6 is enabled only when the grid has at
        ' least one row and ComboBox4 is not empty.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then Button6.Enabled = True Else Button6.Enabled = False
    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then Button3.Enabled = True Else Button3.Enabled = False

    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Chooses one of three states from the three name boxes. With all three filled, the radio
    ''' buttons and their picture and label are shown so the user can pick.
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
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' TextBox12 holds a gross amount and ComboBox3 a whole-number rate; both are converted
        ' implicitly and throw on non-numeric text.
        Dim Valore As Double = TextBox12.Text
        Dim Aliquota As Integer
        Dim Ivastr As String = ComboBox3.Text
        Aliquota = CInt(ComboBox3.Text)

        Dim esito As Double
        ' VB's / is floating division, so 22 / 100 gives 0.22. Example: 122 with rate 22 gives 122
        ' / 1.22 = 100.
        esito = Valore / (1 + Aliquota / 100)
        Round(esito, 2, MidpointRounding.AwayFromZero)
        ' The result is written back to three decimals, rounding halves away from zero.
        TextBox12.Text = Math.Round(esito, 3, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        ' Any non-numeric key other than backspace (code 8) is discarded by marking it handled, so
        ' digits can still be deleted.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then e.Handled = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' Month text in ComboBox9 is compared with numbers by late-bound conversion. Months 4, 6,
        ' 9 and 11 cap the day at 30, so "31" becomes "30".
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            ' Writing Text here raises TextChanged again. In that nested pass the value is already
            ' within the cap, so it is not clamped again, but MODrighe and MODrighe2 run inside it
            ' as well as below once it returns.
            If TextBox1.Text > 30 Then TextBox1.Text = "30"
        Else
            'Verifico che il giorno inserito sia compatibile con il mese inserito
            If TextBox1.Text <> "" Then
                If ComboBox9.Text = 2 Then
                    ' February is capped at 29 whatever the year, so "30" becomes "29".
                    If Int(TextBox1.Text) > 29 Then TextBox1.Text = "29"
                Else
                    If TextBox1.Text > 31 Then TextBox1.Text = "31"
                End If


            End If
        End If
        ' MODrighe runs before MODrighe2, so the re-pricing starts from whatever MODrighe has left
        ' in the grids.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) Then
            MODrighe()
            MODrighe2()
        End If
    End Sub

    ''' <summary>
    ''' For each line whose rate column exceeds 19, MODrighe2 removes the line's old amounts from
    ''' the totals, sets the rate to FIVA3 and recomputes column 8. It then adds the new amounts
    ''' back and pads all amounts to two comma decimals.
    ''' </summary>
    Private Sub MODrighe2()
        On Error GoTo Direr
        Dim Griglia As String, AQT As Integer, Causale As String, ImportoRegalo As String
        Dim ima As Object 'metto in questa variabile cosa mettere eventualmente vuoto è uno zero per la conversione da virgola a numero
        Dim Ivableige As Boolean
        Dim PrezzoInit As String
        Dim ScontoInit As String
        Dim ImportoRiga As String
        Dim innerStringPrezzo As String
        Dim innerStringSconto As String
        Dim innerStringValoreBene As String
        Dim vivanna, vivana2 As Double
        Dim vivanna3, vivana4 As Double
        Dim IvaMoltiplicatorePrezzo As Integer
        ImportoRegalo = ""
        ' An empty grid leaves everything unchanged.
        If DataGridView1.RowCount <= 0 Then
        Else
            For kask = 0 To DataGridView1.RowCount - 1
                ' The cell text is compared numerically, so "22" qualifies and "10" is skipped.
                If DataGridView1.Rows(kask).Cells(6).Value.ToString > 19 Then
                    Dim t As Integer = 0
                    Dim Iva As Integer



                    t = 2 'metto qui i numeri del totale imponibile, imposte e totale ivato
                    Iva = FIVA3 'metto qui la vera percentuale d'iva

                    ' Subtracting before recomputing keeps each total equal to its old value minus
                    ' the old line plus the new line. These assignments also store Doubles, so the
                    ' later + is numeric addition rather than string concatenation, even though
                    ' cells hold padded text.
                    DataGridView2.Rows(t).Cells(0).Value = Math.Round(DataGridView2.Rows(t).Cells(0).Value - DataGridView1.Rows(kask).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(t).Cells(2).Value = Math.Round(DataGridView2.Rows(t).Cells(2).Value - DataGridView1.Rows(kask).Cells(7).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView2.Rows(t).Cells(3).Value = Math.Round(DataGridView2.Rows(t).Cells(3).Value - DataGridView1.Rows(kask).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(kask).Cells(7).Value, 2, MidpointRounding.AwayFromZero) ' importi esenti e imponibili e non imponibili
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(kask).Cells(8).Value, 2, MidpointRounding.AwayFromZero) 'importi esenti e imponibili e non imponibili


                    ima = ""

                    If Split(TextBox12.Text, ",").GetUpperBound(0) = 1 Then
                        ima = ""
                    Else
                        ima = ",00"
                    End If


                    ' The rate is stored before the computation because the else branch reads it
                    ' back from column 6.
                    DataGridView1.Rows(kask).Cells(6).Value = FIVA3

                    If DataGridView1.Rows(kask).Cells(7).Value <> 0 Then
                        ' Here vivanna is the price (column 4), vivana2 the amount in column 7 and
                        ' vivanna3 the quantity (column 1).
                        vivanna = DataGridView1.Rows(kask).Cells(4).Value
                        vivana2 = DataGridView1.Rows(kask).Cells(7).Value
                        vivanna3 = DataGridView1.Rows(kask).Cells(1).Value
                        ' Being an Integer, this variable holds the rate as a whole number.
                        IvaMoltiplicatorePrezzo = FIVA3
                        Dim valori As Double = Math.Round(vivanna * vivanna3 - vivana2, 2, MidpointRounding.AwayFromZero)
                        Dim risultato As Double = Math.Round(valori * IvaMoltiplicatorePrezzo / 100, 2, MidpointRounding.AwayFromZero)
                        ' Example: price 10, column 7 = 5, quantity 2, rate 22. 10 − 5/2 = 7.5,
                        ' and 7.5 × 0.22 = 1.65. Then (10 + 1.65) × 2 − 5 = 18.3.
                        Dim ris As Double = Math.Round((vivanna + (vivanna - vivana2 / vivanna3) * IvaMoltiplicatorePrezzo / 100) * vivanna3 - vivana2, 2, MidpointRounding.AwayFromZero)

                        DataGridView1.Rows(kask).Cells(8).Value = ris
                    Else

                        ' With column 7 at zero: price 10, rate 22, quantity 3 gives round(10 +
                        ' 2.2, 2) × 3 = 36.6.
                        DataGridView1.Rows(kask).Cells(8).Value = Math.Round(DataGridView1.Rows(kask).Cells(4).Value + DataGridView1.Rows(kask).Cells(4).Value * (DataGridView1.Rows(kask).Cells(6).Value / 100) - DataGridView1.Rows(kask).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(kask).Cells(1).Value
                    End If

                    ' Adds the recomputed line back into the same total cells it was removed from.
                    DataGridView2.Rows(t).Cells(0).Value = (DataGridView2.Rows(t).Cells(0).Value + DataGridView1.Rows(kask).Cells(5).Value) * 1
                    DataGridView2.Rows(t).Cells(2).Value = DataGridView2.Rows(t).Cells(2).Value + DataGridView1.Rows(kask).Cells(7).Value * 1 'Imponibile
                    DataGridView2.Rows(t).Cells(3).Value = (DataGridView2.Rows(t).Cells(3).Value + DataGridView1.Rows(kask).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(kask).Cells(7).Value * 1 'Imponibile
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(kask).Cells(8).Value * 1
                    ima = ""
                    ' Each amount is padded to two decimals by comma position: "12,5" becomes
                    ' "12,50", "12," becomes "12,00" and "12" becomes "12,00"; text that already
                    ' has two decimals is left as is.
                    innerStringPrezzo = DataGridView1.Rows(kask).Cells(4).Value 'e qui è il gioco della virgola. questa è la parte finale della stringa , comma
                    If Split(innerStringPrezzo, ",").GetUpperBound(0) = 1 Then
                        If innerStringPrezzo.LastIndexOf(",") = innerStringPrezzo.Length - 2 Then
                            ima = "0"
                        ElseIf innerStringPrezzo.LastIndexOf(",") = innerStringPrezzo.Length - 1 Then
                            ima = "00"
                        Else
                            ima = ""
                        End If
                    Else
                        ima = ",00"
                    End If
                    DataGridView1.Rows(kask).Cells(4).Value = innerStringPrezzo & ima

                    innerStringValoreBene = DataGridView1.Rows(kask).Cells(5).Value
                    ima = ""
                    If Split(innerStringValoreBene, ",").GetUpperBound(0) = 1 Then
                        If innerStringValoreBene.LastIndexOf(",") = innerStringValoreBene.Length - 2 Then
                            ima = "0"
                        ElseIf innerStringValoreBene.LastIndexOf(",") = innerStringValoreBene.Length - 1 Then
                            ima = "00"
                        Else
                            ima = ""
                        End If
                    Else
                        ima = ",00"
                    End If
                    DataGridView1.Rows(kask).Cells(5).Value = innerStringValoreBene & ima
                    ImportoRiga = DataGridView1.Rows(kask).Cells(7).Value
                    ima = ""

                    If Split(ImportoRiga, ",").GetUpperBound(0) = 1 Then
                        If ImportoRiga.LastIndexOf(",") = ImportoRiga.Length - 2 Then
                            ima = "0"
                        ElseIf ImportoRiga.LastIndexOf(",") = ImportoRiga.Length - 1 Then
                            ima = "00"
                        Else
                            ima = ""
                        End If
                    Else
                        ima = ",00"
                    End If
                    DataGridView1.Rows(kask).Cells(7).Value = ImportoRiga & ima

                    PrezzoInit = DataGridView1.Rows(kask).Cells(8).Value
                    ima = ""

                    If Split(PrezzoInit, ",").GetUpperBound(0) = 1 Then
                        If PrezzoInit.LastIndexOf(",") = PrezzoInit.Length - 2 Then
                            ima = "0"
                        ElseIf PrezzoInit.LastIndexOf(",") = PrezzoInit.Length - 1 Then
                            ima = "00"
                        Else
                            ima = ""
                        End If
                    Else
                        ima = ",00"
                    End If
                    DataGridView1.Rows(kask).Cells(8).Value = PrezzoInit & ima
                    ScontoInit = ""
                    ' Pads cells 0, 2 and 3 of total rows 0 to 3, skipping cell 1. This repeats
                    ' for every qualifying line but changes nothing the second time, since "12,50"
                    ' is left as is.
                    For kask2 As Integer = 0 To 3
                        For kask3 As Integer = 0 To 3
                            If kask3 <> 1 Then
                                ScontoInit = DataGridView2.Rows(kask2).Cells(kask3).Value
                                ima = ""

                                If Split(ScontoInit, ",").GetUpperBound(0) = 1 Then
                                    If ScontoInit.LastIndexOf(",") = ScontoInit.Length - 2 Then
                                        ima = "0"
                                    ElseIf ScontoInit.LastIndexOf(",") = ScontoInit.Length - 1 Then
                                        ima = "00"
                                    Else
                                        ima = ""
                                    End If
                                Else
                                    ima = ",00"
                                End If
                                DataGridView2.Rows(kask2).Cells(kask3).Value = ScontoInit & ima
                            End If
                        Next
                    Next
                    ScontoInit = ""
                    ' Pads the two summary cells of DataGridView3 the same way.
                    For kask2 As Integer = 0 To 1
                        ScontoInit = DataGridView3.Rows(0).Cells(kask2).Value
                        ima = ""
                        If Split(ScontoInit, ",").GetUpperBound(0) = 1 Then
                            If ScontoInit.LastIndexOf(",") = ScontoInit.Length - 2 Then
                                ima = "0"
                            ElseIf ScontoInit.LastIndexOf(",") = ScontoInit.Length - 1 Then
                                ima = "00"
                            Else
                                ima = ""
                            End If
                        Else
                            ima = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(kask2).Value = ScontoInit & ima
                    Next
                End If
            Next



        End If



        Exit Sub
Direr:
        ' Shows the error number and appends the same dated line to Error.log; this routine opens
        ' no readers or connections, so there is nothing to close.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else

        End If
    End Sub
End Class
