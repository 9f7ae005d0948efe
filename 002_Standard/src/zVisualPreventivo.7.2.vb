' Loads a saved quote into this form from MySQL. Both loaders resolve the quote ID from the number
' in ComboBox7 and the year in ComboBox1. riempirighefattura fills DataGridView1 with the quote's
' lines, computing each line total from price, quantity, VAT rate and discount. It adds those
' lines up by VAT rate in DataGridView2 and into grand totals in DataGridView3, calling
' sistemadecimaliLOAD after every row to pad amounts to two comma decimals. riempicampicliente
' copies the client fields into text boxes. Both open the shared objConnection if it is closed and
' close it before returning, on success or on error.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub riempirighefattura()
        Dim i As Integer
        Dim risultato As String
        Dim comando As MySqlCommand
        Dim reader As MySqlDataReader
        Dim esportazione As MySqlCommand
        Dim riservatoentrata As Integer
        Dim IVA As Double
        Dim IVAaa As Integer
        Dim riga As Integer
        Dim prezzoservizio As Double
        Dim importoo As Double
        Dim prezzo As Double
        Dim quantita As Double
        Dim ivariga As Integer
        Dim importoiva As Double
        Dim totdocumento As Object
        Dim imponibile As Double
        Dim impostariga As Double
        Dim aliquota As Integer
        Dim j As Integer

        ' Any error from here on jumps to gestisci, which closes the readers and the connection.
        On Error GoTo gestisci

        esportazione = New MySqlCommand

        ' The shared connection is opened only if closed; the normal end and gestisci both close
        ' it again, so it stays open only for the length of the call.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        esportazione.Connection = objConnection
        ' The ID found here keys the Fattura column of ContenutoPreventivo. Read's result is not
        ' checked, so if no quote matches number and year, reading Item(0) raises an error and
        ' control jumps to gestisci.
        risultato = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim prova2 As New MySqlCommand(risultato, objConnection)
        prova2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        prova2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim readerss As MySqlDataReader
        readerss = prova2.ExecuteReader()
        readerss.Read()
        riservatoentrata = readerss.Item(0)
        readerss.Close()

        ' Counting first lets the grid get exactly that many rows before any value is written; at
        ' zero no line rows are added and the loop below does not run.
        risultato = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=@Fattura"
        comando = New MySqlCommand(risultato, objConnection)
        comando.Parameters.AddWithValue("@Fattura", riservatoentrata)
        reader = comando.ExecuteReader()
        reader.Read()

        riga = reader.Item(0)
        If riga > 0 Then DataGridView1.Rows.Add(riga)
        ' Four summary rows give one slot for each value of j from 0 to 3 used below;
        ' DataGridView3 gets a single totals row.
        DataGridView2.Rows.Add(4)
        DataGridView3.Rows.Add(1)

        reader.Close()

        ' With no ORDER BY, rows come in whatever order the server returns. Result row i fills
        ' grid row i, and those are the rows just added only when DataGridView1 starts empty.
        risultato = "SELECT * FROM ContenutoPreventivo WHERE Fattura=@Fattura"
        comando = New MySqlCommand(risultato, objConnection)
        comando.Parameters.AddWithValue("@Fattura", riservatoentrata)
        reader = comando.ExecuteReader()
        For i = 0 To riga - 1
            reader.Read()
            ' Item 4 is the quantity, reused below from cell 1, and item 10 is the unit price.
            DataGridView1.Rows(i).Cells(0).Value = reader.Item(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = reader.Item(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = reader.Item(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = reader.Item(2).ToString
            prezzoservizio = reader.Item(10).ToString
            prezzo = reader.Item(10).ToString
            DataGridView1.Rows(i).Cells(4).Value = Math.Round(prezzoservizio, 2, MidpointRounding.AwayFromZero)
            ' Cell 5 is quantity times unit price before discount and VAT, e.g. 3 x 10 = 30.
            prezzoservizio = reader.Item(4) * reader.Item(10)
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(prezzoservizio, 2, MidpointRounding.AwayFromZero)

            ' Item 6 holds the rate as a fraction, so cell 6 shows a percentage, e.g. 0,22 gives
            ' 22; that text is later matched against the FIVA values.
            If reader.Item(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                IVA = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = reader.Item(6) * 100
                IVA = reader.Item(6)
            End If

            ' Cell 7 is a discount amount subtracted from the line, not a percentage.
            DataGridView1.Rows(i).Cells(7).Value = reader.Item(7)

            prezzoservizio = reader.Item(4) * reader.Item(5) - reader.Item(7) + (reader.Item(4) * reader.Item(5) - reader.Item(7)) * reader.Item(6)

            ' Any discount other than 0, one below 1 included, takes this branch.
            If DataGridView1.Rows(i).Cells(7).Value <> 0 Then

                importoo = prezzo
                importoiva = DataGridView1.Rows(i).Cells(7).Value
                quantita = DataGridView1.Rows(i).Cells(1).Value

                ' Assigning to an Integer rounds the percentage to a whole number, e.g. 0,22 * 100
                ' gives 22.
                IVAaa = IVA * 100

                imponibile = Math.Round(importoo * quantita - importoiva, 2, MidpointRounding.AwayFromZero)

                impostariga = Math.Round(imponibile * IVAaa / 100, 2, MidpointRounding.AwayFromZero)

                ' VAT applies to the unit price less the per-unit share of the discount, so the
                ' result is the taxable amount plus its VAT. Example: price 10, quantity 2,
                ' discount 4, rate 22: (10 + (10 - 2) * 0,22) * 2 - 4 = 23,52 - 4 = 19,52, that is
                ' 16 taxable plus 3,52 VAT.
                totdocumento = Math.Round((importoo + (importoo - importoiva / quantita) * IVAaa / 100) * quantita - importoiva, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows(i).Cells(8).Value = totdocumento

            Else

                ivariga = IVA * 100

                ' With no discount the gross unit price is rounded first and then multiplied by
                ' the quantity with no further rounding: price 10 at 22 percent and quantity 3
                ' gives 12,2 * 3 = 36,6.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round((prezzo + (prezzo * (ivariga / 100)) - DataGridView1.Rows(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value

            End If

            'Caricamento tabella riepilogo sotto 

            j = 0

            Dim risoluzione As String
            risoluzione = DataGridView1.Rows(i).Cells(6).Value.ToString

            ' The rate text matched against the four FIVA values picks the summary row; if none
            ' matches, j keeps 0 and the line is added to the first row.
            If risoluzione = CStr(FIVA1) Then
                j = 0
                aliquota = FIVA1
            ElseIf risoluzione = CStr(FIVA2) Then
                j = 1
                aliquota = FIVA2
            ElseIf risoluzione = CStr(FIVA3) Then
                j = 2
                aliquota = FIVA3
            ElseIf risoluzione = CStr(FIVA4) Then
                j = 3
                aliquota = FIVA4
            End If

            ' Summary row j accumulates gross amount in cell 0, discount in cell 2 and line total
            ' in cell 3; column 1 is not touched. These are late-bound Object sums, since earlier
            ' calls of sistemadecimaliLOAD leave the summary cells holding strings, and the * 1
            ' forces each result to a number.
            DataGridView2.Rows(j).Cells(0).Value = (DataGridView2.Rows(j).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            DataGridView2.Rows(j).Cells(2).Value = (DataGridView2.Rows(j).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value) * 1
            DataGridView2.Rows(j).Cells(3).Value = (DataGridView2.Rows(j).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

            ' Row 0 of DataGridView3 holds the grand totals: all discounts in cell 0 and all line
            ' totals in cell 1.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

            ' Runs after every line, so the summary grids are reformatted each time and the next
            ' line's sums start from the padded strings.
            sistemadecimaliLOAD(i)

        Next

        reader.Close()
        If (objConnection.State = ConnectionState.Open) Then


            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
            vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
            Err.Number & " Line:" & Err.Erl & " in Form " & _
            Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbNewLine)
        End If


        Exit Sub
' Reached only through On Error. Either reader may still be open or, for readerss, not yet
' assigned, hence the checks. The log line in Error.log under the startup folder carries
' day/month/year, hour:minute, Err.Number, Err.Erl, the form name and Err.Description.
gestisci:
        If readerss IsNot Nothing AndAlso Not readerss.IsClosed Then readerss.Close()
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
            Err.Number & " Line:" & Err.Erl & " in Form " & _
            Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Pads amounts as text, treating the comma as decimal separator: with exactly one comma, one
    ''' digit after it gets "0" ("12,5" becomes "12,50") and none gets "00"; otherwise ",00" is
    ''' appended ("12" becomes "12,00"); two or more decimals stay as they are. It handles cells 4,
    ''' 5, 7 and 8 of line row riga, columns 0, 2 and 3 of the four summary rows, and both totals
    ''' cells.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim valdopodopo As Object

        valdopodopo = ""
        ' Assigning the cell Object to a String converts a number with the current culture, so the
        ' comma checks match only where that culture writes decimals with a comma.
        Dim stringa As String = DataGridView1.Rows(riga).Cells(4).Value

        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                valdopodopo = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                valdopodopo = "00"
            Else
                valdopodopo = ""
            End If
        Else
            valdopodopo = ",00"
        End If

        DataGridView1.Rows(riga).Cells(4).Value = stringa & valdopodopo

        valdopodopo = ""
        stringa = DataGridView1.Rows(riga).Cells(5).Value

        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                valdopodopo = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                valdopodopo = "00"
            Else
                valdopodopo = ""
            End If
        Else
            valdopodopo = ",00"
        End If

        DataGridView1.Rows(riga).Cells(5).Value = stringa & valdopodopo

        valdopodopo = ""
        stringa = DataGridView1.Rows(riga).Cells(7).Value

        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                valdopodopo = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                valdopodopo = "00"
            Else
                valdopodopo = ""
            End If
        Else
            valdopodopo = ",00"
        End If

        DataGridView1.Rows(riga).Cells(7).Value = stringa & valdopodopo

        valdopodopo = ""
        stringa = DataGridView1.Rows(riga).Cells(8).Value

        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                valdopodopo = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                valdopodopo = "00"
            Else
                valdopodopo = ""
            End If
        Else
            valdopodopo = ",00"
        End If

        DataGridView1.Rows(riga).Cells(8).Value = stringa & valdopodopo


        stringa = ""

        For j = 0 To 3
            For i = 0 To 3
                ' Column 1 of the summary grid is skipped, as riempirighefattura never fills it.
                If i <> 1 Then
                    stringa = DataGridView2.Rows(j).Cells(i).Value
                    valdopodopo = ""
                    If UBound(Split(stringa, ",")) = 1 Then
                        If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                            valdopodopo = "0"
                        ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                            valdopodopo = "00"
                        Else
                            valdopodopo = ""
                        End If
                    Else
                        valdopodopo = ",00"
                    End If

                    DataGridView2.Rows(j).Cells(i).Value = stringa & valdopodopo

                End If
            Next
        Next
        stringa = ""

        For i = 0 To 1
            stringa = DataGridView3.Rows(0).Cells(i).Value
            valdopodopo = ""
            If UBound(Split(stringa, ",")) = 1 Then
                If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                    valdopodopo = "0"
                ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    valdopodopo = "00"
                Else
                    valdopodopo = ""
                End If
            Else
                valdopodopo = ",00"
            End If

            DataGridView3.Rows(0).Cells(i).Value = stringa & valdopodopo


        Next

    End Sub


    ''' <summary>
    ''' Uses the same quote lookup as riempirighefattura, then reads only the first
    ''' ClientePreventivo row for that ID; a missing quote or client row raises an error handled at
    ''' gestisci, which closes reader and connection and logs as above.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo gestisci
        Dim risultato As String
        Dim comando As MySqlCommand
        Dim reader As MySqlDataReader
        Dim esportazione As MySqlCommand
        Dim riservatoentrata As Integer


        esportazione = New MySqlCommand

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        esportazione.Connection = objConnection
        risultato = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim prova2 As New MySqlCommand(risultato, objConnection)
        prova2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        prova2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim readerss As MySqlDataReader
        readerss = prova2.ExecuteReader()
        readerss.Read()
        riservatoentrata = readerss.Item(0)
        readerss.Close()

        risultato = "SELECT * FROM ClientePreventivo WHERE Fattura=@Fattura"
        comando = New MySqlCommand(risultato, objConnection)
        comando.Parameters.AddWithValue("@Fattura", riservatoentrata)
        reader = comando.ExecuteReader()
        reader.Read()

        ' Columns 4 to 10 fill seven text boxes, with column 10 going to TextBox18 between columns
        ' 7 and 8 in this sequence.
        TextBox3.Text = reader.Item(4).ToString
        TextBox4.Text = reader.Item(5).ToString
        TextBox5.Text = reader.Item(6).ToString
        TextBox7.Text = reader.Item(7).ToString
        TextBox18.Text = reader.Item(10).ToString
        TextBox8.Text = reader.Item(8).ToString
        TextBox9.Text = reader.Item(9).ToString

        reader.Close()

        If (objConnection.State = ConnectionState.Open) Then


            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
            vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
            Err.Number & " Line:" & Err.Erl & " in Form " & _
            Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbNewLine)
        End If


        Exit Sub
gestisci:
        If readerss IsNot Nothing AndAlso Not readerss.IsClosed Then readerss.Close()
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & _
            DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & _
            DateTime.Now.Minute & " - Error Number: " & _
            Err.Number & " Line:" & Err.Erl & " in Form " & _
            Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbNewLine)
        End If
    End Sub


    ''' <summary>
    ''' Choosing in ComboBox8 enables Button3 and runs riempidaticlienti, then enables Button6 only
    ''' when the line grid has rows and ComboBox4 holds text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True

        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
