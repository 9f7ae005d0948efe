' Loads a saved quote back into the form. The quote's ID is found from the number and year combo
' boxes. Its lines then fill DataGridView1, per-bucket totals build up in DataGridView2 and grand
' totals in DataGridView3, and its customer data fills the text boxes. Both loaders open the
' shared objConnection only when it is closed, and close it when they finish normally; any error
' jumps to a handler that shows a message and appends a line to Error.log beside the executable.
' sistemadecimaliLOAD runs after each line so the amounts written back as text end in two comma
' decimals. The remaining handlers keep buttons, the customer-type radio buttons and the day field
' in step with the other inputs.
Imports System.IO
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    'INSERIRE QUI LE DICHIARAZIONI A LIVELLO DI FORM

    'QUI LE DICHIARAZIONI DELLE SUBROUTINE GENERALI/PARTICOLARI
    Private Sub riempirighefattura()
        ' Rows are written from index 0 after numrighe new ones are added, so the line grid is
        ' expected to start empty. DataGridView2 needs at least four rows and DataGridView3 at
        ' least one, since totals are added onto their existing values rather than set.
        Dim imponibileriga As Double
        Dim PERCENTUALEsconto As Double
        On Error GoTo L0
        Dim objCommand As New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection


        Dim myCommand, myCommand1, myCommand2 As System.Data.OleDb.OleDbCommand
        Dim myReader, myReader1, myReader2 As System.Data.OleDb.OleDbDataReader
        Dim myCommandtext As String
        Dim intIDNuovaFattura, numrighe, r As Integer
        Dim SCA1, SCA2, SCA3, prezzoacquisto, SCA5, SCA6 As Double
        Dim SCA4, scontointero As Integer
        Dim SCA7 As Object
        Dim PercentualeIVA, VALOREIVA As Integer

        ' The quote is identified by the text of ComboBox7 (number) and ComboBox1 (year). The
        ' result of Read is not checked, so when no quote matches, Item(0) raises and execution
        ' lands at L0.
        myCommandtext = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        myCommand1 = New System.Data.OleDb.OleDbCommand(myCommandtext, objConnection)
        myCommand1.Parameters.AddWithValue("?", ComboBox7.Text)
        myCommand1.Parameters.AddWithValue("?", ComboBox1.Text)
        myReader1 = myCommand1.ExecuteReader
        myReader1.Read()

        intIDNuovaFattura = myReader1.Item(0)
        myReader1.Close()

        'riempimento fattura
        myCommandtext = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & intIDNuovaFattura & ""
        ' Counting first lets the grid be sized with one Rows.Add call; the loop below then reads
        ' exactly that many records from the second query.
        myCommand = New System.Data.OleDb.OleDbCommand(myCommandtext, objConnection)
        myReader = myCommand.ExecuteReader
        myReader.Read()
        numrighe = myReader.Item(0)
        myReader.Close()

        If numrighe > 0 Then
            DataGridView1.Rows.Add(numrighe)


            'riempimento righe
            myCommandtext = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & intIDNuovaFattura & ""
            myCommand2 = New System.Data.OleDb.OleDbCommand(myCommandtext, objConnection)
            myReader2 = myCommand2.ExecuteReader
            ' Reader columns are used by position: 3, 4, 8 and 2 fill the first four cells, and 10
            ' is the price shown in cells 9 and 4. Column 4 times column 10 gives the rounded
            ' amount in cell 5, 6 is a fraction shown times 100 in cell 6, and 7 is an amount
            ' copied to cell 7.
            For r = 0 To numrighe - 1 Step 1
                myReader2.Read()

                DataGridView1.Rows(r).Cells(0).Value = myReader2.Item(3).ToString
                DataGridView1.Rows(r).Cells(1).Value = myReader2.Item(4).ToString
                DataGridView1.Rows(r).Cells(2).Value = myReader2.Item(8).ToString
                DataGridView1.Rows(r).Cells(3).Value = myReader2.Item(2).ToString
                DataGridView1.Rows(r).Cells(9).Value = myReader2.Item(10).ToString

                imponibileriga = myReader2.Item(10).ToString
                prezzoacquisto = myReader2.Item(10).ToString
                DataGridView1.Rows(r).Cells(4).Value = Math.Round(imponibileriga, 2, MidpointRounding.AwayFromZero)
                imponibileriga = myReader2.Item(4) * myReader2.Item(10)
                DataGridView1.Rows(r).Cells(5).Value = Math.Round(imponibileriga, 2, MidpointRounding.AwayFromZero)
                ' A zero fraction shows as "0"; otherwise, for example, 0.22 shows as 22.
                ' PERCENTUALEsconto keeps the raw fraction for the cell 8 formulas.
                If myReader2.Item(6) = 0 Then
                    DataGridView1.Rows(r).Cells(6).Value = "0"
                    PERCENTUALEsconto = 0
                Else
                    DataGridView1.Rows(r).Cells(6).Value = myReader2.Item(6) * 100
                    PERCENTUALEsconto = myReader2.Item(6)
                End If
                DataGridView1.Rows(r).Cells(7).Value = myReader2.Item(7)

                imponibileriga = myReader2.Item(4) * myReader2.Item(5) - myReader2.Item(7) + (myReader2.Item(4) * myReader2.Item(5) - myReader2.Item(7)) * myReader2.Item(6)

                ' Cell 8 depends on whether cell 7 holds an amount. With price 10, cell 7 = 6,
                ' cell 1 = 3 and percent 20, it becomes (10 + (10 − 6/3)·20/100)·3 − 6 = 11.6·3 −
                ' 6 = 28.8, so the percentage applies to the price less the cell 7 amount spread
                ' per unit. A cell 1 of zero takes the first form, which does not divide by it.
                If CDbl(DataGridView1.Rows(r).Cells(7).Value) <> 0 Then
                    SCA1 = prezzoacquisto
                    SCA2 = DataGridView1.Rows(r).Cells(7).Value
                    SCA3 = DataGridView1.Rows(r).Cells(1).Value
                    ' SCA4 is an Integer, so the percentage is rounded to a whole number here.
                    SCA4 = PERCENTUALEsconto * 100
                    SCA5 = Math.Round((SCA1 * SCA3) - (SCA2), 2, MidpointRounding.AwayFromZero)
                    SCA6 = Math.Round(SCA5 * SCA4 / 100, 2, MidpointRounding.AwayFromZero)
                    SCA7 = Math.Round(If(SCA3 = 0, (SCA1 * SCA3 + (SCA1 * SCA3 - SCA2) * SCA4 / 100) - SCA2, (SCA1 + (((SCA1 - (SCA2 / SCA3)) * SCA4) / 100)) * SCA3 - SCA2), 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(r).Cells(8).Value = SCA7
                Else
                    ' Without a cell 7 amount, the price plus its percentage is rounded to cents
                    ' before multiplying by cell 1: price 10, fraction 0.2 and cell 1 = 3 give
                    ' round(10 + 2, 2) × 3 = 36.
                    scontointero = PERCENTUALEsconto * 100
                    DataGridView1.Rows(r).Cells(8).Value = Math.Round(prezzoacquisto + prezzoacquisto * (scontointero / 100) - DataGridView1.Rows(r).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(r).Cells(1).Value
                End If

                ' The text of cell 6 is compared with FIVA1 to FIVA4, and the match picks row 0 to
                ' 3 of DataGridView2; a value matching none of them stays on row 0.
                PercentualeIVA = 0
                Select Case DataGridView1.Rows(r).Cells(6).Value.ToString
                    Case FIVA1
                        PercentualeIVA = 0
                        VALOREIVA = FIVA1
                    Case FIVA2
                        PercentualeIVA = 1
                        VALOREIVA = FIVA2
                    Case FIVA3
                        PercentualeIVA = 2
                        VALOREIVA = FIVA3
                    Case FIVA4
                        PercentualeIVA = 3
                        VALOREIVA = FIVA4

                End Select

                ' Sums per bucket: cell 5 goes into column 0, cell 7 into column 2 and cell 8 into
                ' column 3. Each addition starts from the current cell value, which
                ' sistemadecimaliLOAD has turned into padded text after earlier lines.
                DataGridView2.Rows(PercentualeIVA).Cells(0).Value = (DataGridView2.Rows(PercentualeIVA).Cells(0).Value + (DataGridView1.Rows(r).Cells(5).Value)) * 1
                DataGridView2.Rows(PercentualeIVA).Cells(2).Value = (DataGridView2.Rows(PercentualeIVA).Cells(2).Value + (DataGridView1.Rows(r).Cells(7).Value) * 1)
                DataGridView2.Rows(PercentualeIVA).Cells(3).Value = (DataGridView2.Rows(PercentualeIVA).Cells(3).Value + (DataGridView1.Rows(r).Cells(8).Value)) * 1


                ' Grand totals add cells 7 and 8 of every line, whatever its bucket.
                DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(r).Cells(7).Value * 1))
                DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(r).Cells(8).Value * 1))
                ' Formatting runs per line because the totals grids are re-padded on every call.
                ' Padding leaves a value that already has two decimals unchanged, so repeating it
                ' does no harm.
                sistemadecimaliLOAD(r)
            Next
            myReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Normal completion also reaches L0, where Err.Number is 0 and nothing happens. On error the
' message is shown and a dated line with the number, Erl and description is appended to Error.log.
L0:     If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + _
                           "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Pads text to two decimals with a comma as separator. With one comma, "12,5" gets "0", "12,"
    ''' gets "00" and "12,34" is left as is; text with no comma, or with several, gets ",00", so
    ''' "12" becomes "12,00". The check relies on the cell value's string form using a comma decimal
    ''' separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim testo As String
        Dim dec As Object = ""
        testo = DataGridView1.Rows(riga).Cells(4).Value
        If UBound(Split(testo, ",")) = 1 Then
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                dec = "0"
            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                dec = "00"
            Else
                dec = ""
            End If
        Else
            dec = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = testo & dec

        testo = DataGridView1.Rows(riga).Cells(5).Value
        dec = ""
        If UBound(Split(testo, ",")) = 1 Then
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                dec = "0"
            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                dec = "00"
            Else
                dec = ""
            End If
        Else
            dec = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = testo & dec

        testo = DataGridView1.Rows(riga).Cells(7).Value
        dec = ""
        If UBound(Split(testo, ",")) = 1 Then
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                dec = "0"
            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                dec = "00"
            Else
                dec = ""
            End If
        Else
            dec = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = testo & dec


        testo = DataGridView1.Rows(riga).Cells(8).Value
        dec = ""
        If UBound(Split(testo, ",")) = 1 Then
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                dec = "0"
            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                dec = "00"
            Else
                dec = ""
            End If
        Else
            dec = ",00"
        End If

        DataGridView1.Rows(riga).Cells(8).Value = testo & dec

        ' Every cell except column 1 in all four bucket rows, plus both grand-total cells, is
        ' re-padded, not just those the current line changed.
        testo = ""
        For row = 0 To 3
            For col = 0 To 3
                If col <> 1 Then
                    testo = DataGridView2.Rows(row).Cells(col).Value
                    dec = ""
                    If UBound(Split(testo, ",")) = 1 Then
                        If testo.LastIndexOf(",") = testo.Length - 2 Then
                            dec = "0"
                        ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                            dec = "00"
                        Else
                            dec = ""
                        End If
                    Else
                        dec = ",00"
                    End If
                    DataGridView2.Rows(row).Cells(col).Value = testo & dec
                End If
            Next
        Next
        testo = ""

        For i = 0 To 1
            testo = DataGridView3.Rows(0).Cells(i).Value
            dec = ""
            If UBound(Split(testo, ",")) = 1 Then
                If testo.LastIndexOf(",") = testo.Length - 2 Then
                    dec = "0"
                ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                    dec = "00"
                Else
                    dec = ""
                End If
            Else
                dec = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = testo & dec
        Next
    End Sub
    ''' <summary>
    ''' Fills the customer fields of the loaded quote, found by the same number-and-year lookup; as
    ''' in the line loader, a missing record makes Item raise and go to L0.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo L0
        Dim myCommand, myCommand1 As System.Data.OleDb.OleDbCommand
        Dim myReader, myReader1 As System.Data.OleDb.OleDbDataReader
        Dim myCommandtext As String
        Dim objCommand As New System.Data.OleDb.OleDbCommand
        Dim IDPreventivo As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        myCommandtext = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        myCommand1 = New System.Data.OleDb.OleDbCommand(myCommandtext, objConnection)
        myCommand1.Parameters.AddWithValue("?", ComboBox7.Text)
        myCommand1.Parameters.AddWithValue("?", ComboBox1.Text)
        myReader1 = myCommand1.ExecuteReader
        myReader1.Read()
        IDPreventivo = myReader1.Item(0)
        myReader1.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Reader indexes follow this SELECT's column order, so index 6 is Città for TextBox3 and
        ' 11 is Intestazione; reordering the list means remapping the assignments below.
        myCommandtext = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione " & _
        "FROM ClientePreventivo WHERE Fattura=" & IDPreventivo & ""
        myCommand = New System.Data.OleDb.OleDbCommand(myCommandtext, objConnection)
        myReader = myCommand.ExecuteReader

        myReader.Read()

        TextBox20.Text = myReader.Item(0).ToString
        TextBox19.Text = myReader.Item(1).ToString
        TextBox21.Text = myReader.Item(2).ToString
        TextBox3.Text = myReader.Item(6).ToString
        TextBox4.Text = myReader.Item(3).ToString
        TextBox5.Text = myReader.Item(4).ToString
        TextBox7.Text = myReader.Item(5).ToString
        TextBox18.Text = myReader.Item(9).ToString
        TextBox8.Text = myReader.Item(7).ToString
        TextBox9.Text = myReader.Item(8).ToString
        TextBox22.Text = myReader.Item(10).ToString

        ' Setting TextBox20 and TextBox19 above fires controlloradiobutton, which forces one of
        ' the radio buttons. Choosing from Intestazione afterwards makes the stored value win: "R"
        ' selects RadioButton1 and anything else selects RadioButton2.
        If myReader.Item(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        myReader.Close()


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:     If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + _
                           "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        ' Button6 needs both loaded lines and text in ComboBox4, and this check runs after
        ' riempidaticlienti returns.
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        ' Button3 is enabled whenever ComboBox8 has any text.
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    Private Sub controlloradiobutton()
        ' The radio choice is shown only when TextBox20, TextBox19 and TextBox21 all have text.
        ' With TextBox20 filled but either of the others empty, RadioButton1 is forced; with
        ' TextBox20 empty, RadioButton2 is forced. In both of these cases the choice is hidden.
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
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim importo, totale As Double
        Dim aliquota As Integer
        Dim risultato As String
        ' Takes the rate out of a gross amount: 122 with a ComboBox3 rate of 22 gives 122 / 1.22 =
        ' 100, written back into TextBox12 rounded to three decimals. Non-numeric text in either
        ' control makes CDbl or CInt raise, and this handler has no error trap.
        importo = CDbl(TextBox12.Text)
        risultato = ComboBox3.Text
        aliquota = CInt(ComboBox3.Text)
        totale = importo / (1 + (aliquota / 100))
        Math.Round(totale, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(totale, 3, MidpointRounding.AwayFromZero)

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        ' Only digit keys and backspace (code 8) reach the box.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' TextBox1 holds a day that is capped by the month number in ComboBox9. Months 4, 6, 9 and
        ' 11 cap at 30, month 2 caps at 29 whatever the year, and other months cap at 31; for
        ' example, month 4 with day 31 becomes "30". Writing Text re-enters this handler once, and
        ' the capped value then passes unchanged.
        If (Val(ComboBox9.Text) = 11 Or Val(ComboBox9.Text) = 9 Or Val(ComboBox9.Text) = 4 Or Val(ComboBox9.Text) = 6) And IsNumeric(TextBox1.Text) Then
            If TextBox1.Text > 30 Then
                TextBox1.Text = "30"
            End If
        ElseIf IsNumeric(TextBox1.Text) Then
            If Val(ComboBox9.Text) = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If TextBox1.Text > 31 Then
                    TextBox1.Text = "31"
                End If
            End If
        End If

        ' MODrighe and MODrighe2 run only for a numeric day; after a cap they run in the nested
        ' call and again here.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) Then
            MODrighe()
            MODrighe2()
        End If

    End Sub
End Class
