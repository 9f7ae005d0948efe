Imports System.Data
Imports System.Data.OleDb
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub riempirighefattura()
        On Error GoTo errorHandler

        Dim Sconto As Double = 0
        Dim numerorighe As Integer
        Dim objcomm As OleDbCommand
        Dim objdatareader, objdatareader2, objdatareader3 As OleDbDataReader
        Dim IDFattura As Integer
        Dim stringa_sql As String
        'Leggo il numero della fattura
        Dim objcommand3 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objcommand3.Connection = objConnection
        stringa_sql = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim objcommand4 As New OleDbCommand(stringa_sql, objConnection)
        ' OleDb binds ? parameters by position, not by name, so these two must stay in this order.
        objcommand4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcommand4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objdatareader4 As OleDbDataReader = objcommand4.ExecuteReader
        objdatareader4.Read()
        ' The result of Read is not checked: if no quote matches, reading the column fails and
        ' control passes to errorHandler. If several match, only the first ID is used.
        IDFattura = CInt(objdatareader4(0))
        objdatareader4.Close()
        stringa_sql = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & CStr(IDFattura) & ""
        objcomm = New OleDbCommand(stringa_sql, objConnection)
        objdatareader = objcomm.ExecuteReader
        objdatareader.Read()
        numerorighe = CInt(objdatareader(0))
        ' A quote with no lines adds no rows. Rows are addressed from index 0, so the grids must
        ' be empty before this runs.
        If numerorighe > 0 Then DataGridView1.Rows.Add(numerorighe)
        ' There is one totals row for each of FIVA1 to FIVA4, in the order of rigaiva 0 to 3.
        ' DataGridView3 holds the single grand-total row.
        DataGridView2.Rows.Add(4)
        DataGridView3.Rows.Add(1)

        objdatareader.Close()
        stringa_sql = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & CStr(IDFattura) & ""
        objcomm = New OleDbCommand(stringa_sql, objConnection)
        objdatareader = objcomm.ExecuteReader
        ' The loop trusts the count read above, so the second query must return at least that many
        ' rows.
        For i = 0 To numerorighe - 1
            objdatareader.Read()
            Dim iva As Integer
            'riga dove devo scrivere dato
            Dim imponibile, prezzo, sconto1, sconto2 As Double

            ' SELECT * is read by position, so these indexes follow the column order of
            ' ContenutoPreventivo.
            DataGridView1.Rows(i).Cells(0).Value = objdatareader(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = objdatareader(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = objdatareader(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = objdatareader(2).ToString
            'mette il prezzo unitario
            imponibile = CDbl(objdatareader(10).ToString)
            prezzo = CDbl(objdatareader(10).ToString)

            DataGridView1.Rows(i).Cells(4).Value = Math.Round(imponibile, 2, MidpointRounding.AwayFromZero)
            'mette il totale
            imponibile = CDbl(objdatareader(4) * objdatareader(10))
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(imponibile, 2, MidpointRounding.AwayFromZero)
            'scrive lo sconto
            If objdatareader(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                Sconto = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = objdatareader(6) * 100
                Sconto = CDbl(objdatareader(6))
            End If


            DataGridView1.Rows(i).Cells(7).Value = objdatareader(7)
            'prezzo netto
            imponibile = CDbl((objdatareader(4) * objdatareader(5) - objdatareader(7)) + (objdatareader(4) * objdatareader(5) - objdatareader(7)) * objdatareader(6))


            ' Any discount other than 0, one below 1 included, takes this branch.
            If DataGridView1.Rows(i).Cells(7).Value <> 0 Then


                sconto2 = prezzo
                sconto1 = CDbl(DataGridView1.Rows(i).Cells(7).Value)
                Dim mmmm As Double = CDbl(DataGridView1.Rows(i).Cells(1).Value)
                ' CInt rounds a tie to the even whole number, so a stored 0.125 becomes n = 12.
                Dim n As Integer = CInt(Sconto * 100)
                Dim cccc As Double = Math.Round(sconto2 * mmmm - (sconto1), 2, MidpointRounding.AwayFromZero)

                Dim odosconto As Double = Math.Round(cccc * n / 100, 2, MidpointRounding.AwayFromZero)

                ' The percentage n applies to the unit price less its share of the flat amount,
                ' and then the flat amount comes off the whole line. Example: price 50, quantity
                ' 2, flat 10 and n 10 give (50 + (50 − 10/2) × 10/100) × 2 − 10 = 99.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round(((sconto2 + (sconto2 - sconto1 / mmmm) * n / 100) * mmmm - sconto1), 2, MidpointRounding.AwayFromZero)

            Else

                Dim n As Integer = CInt(Sconto * 100)

                ' Example: price 50, n 10, flat 0 and quantity 3 give round(50 + 5 − 0, 2) × 3 =
                ' 165.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round(prezzo + prezzo * (n / 100) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value

            End If


            '==============================================================================================

            'calcola la codifica appropriata tramite confronto stringa
            Dim rigaiva As Integer = 0

            ' The match is by exact text against the whole numbers FIVA1 to FIVA4. A value with
            ' decimals never matches, and a line that matches none leaves rigaiva at 0 and is
            ' added to the first totals row.
            Dim io As String = DataGridView1.Rows(i).Cells(6).Value.ToString

            If io = CStr(FIVA1) Then
                rigaiva = 0
                iva = FIVA1

            ElseIf io = CStr(FIVA2) Then
                rigaiva = 1
                iva = FIVA2

            ElseIf io = CStr(FIVA3) Then
                rigaiva = 2
                iva = FIVA3

            ElseIf io = CStr(FIVA4) Then
                rigaiva = 3
                iva = FIVA4

            End If

            'scrivo i dati di riga nei totali
            DataGridView2.Rows(rigaiva).Cells(0).Value = (DataGridView2.Rows(rigaiva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            DataGridView2.Rows(rigaiva).Cells(2).Value = (DataGridView2.Rows(rigaiva).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value) * 1
            DataGridView2.Rows(rigaiva).Cells(3).Value = (DataGridView2.Rows(rigaiva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1
            ' Padding runs after this row has been added to the totals, so the row values summed
            ' above are still numbers. After the first pass the total cells hold text, and
            ' late-bound conversion reads them back with the current culture, so the comma must be
            ' the decimal separator.
            sistemadecimaliLOAD(i)
        Next

        objdatareader.Close()


        'CONTROLLO CHE IL SERVER SIA CHIUSO PER NON AVERE CONFLITTI
        If objConnection.State = ConnectionState.Open Then
            ' Closing here makes the next loader reopen the connection at its start. errorHandler
            ' closes it too.
            objConnection.Close()
        End If
        'richiede il passaggio alle mie procedure di gestione errore
        If Err.Number <> 0 Then GoTo errorHandler
        Exit Sub

errorHandler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        'APRO IL FILE DI TESTO DI LOG
        Dim fileerrori As String = Application.StartupPath & "\Error.log"
        'SCRIVO L'EVENTO IN CODA AL FILE DI TESTO DI LOG
        System.IO.File.AppendAllText( _
            fileerrori, _
             DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf _
        )
    End Sub
    ''' <summary>
    ''' Pads the shown line cells and every total to two decimals with a comma, for example "12,5"
    ''' to "12,50", "12," to "12,00" and "12" to "12,00". Longer decimals are left as they are, so
    ''' running it again on totals that are already padded changes nothing.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        'RIGA IMPONIBILE
        Dim testo As String
        Dim ciro As Object = ""
        'PRENDO IL VALORE DELLA RIGA E COLONNA CHE MI SERVE 
        testo = DataGridView1.Rows(riga).Cells(4).Value
        'SPLITTO IL TESTO SEPARATO DA VIRGOLE ( , )
        'CONTROLLO SE CI SONO VIRGOLE O MENO
        If UBound(Split(testo, ",")) = 1 Then
            'CASO CHE CI SONO I DECIMALI


            'se i decimali finiscono con 1 numero aggiungo 0 nella variabile CIRO
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                ciro = "0"
                'altrimenti se non ci sono neanche i decimali


            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                ciro = "00"
            Else
                ciro = ""
            End If
        Else
            'CASO CHE NON CI SONO I DECIMALI
            ciro = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = testo & ciro

        'RIGA TOTALE
        Dim testo2 As String
        'PRENDO IL VALORE DELLA RIGA E COLONNA CHE MI SERVE 
        testo2 = DataGridView1.Rows(riga).Cells(5).Value
        'SPLITTO IL TESTO SEPARATO DA VIRGOLE ( , )
        'CONTROLLO SE CI SONO VIRGOLE O MENO
        ciro = ""
        If UBound(Split(testo2, ",")) = 1 Then
            'CASO CHE CI SONO I DECIMALI


            'se i decimali finiscono con 1 numero aggiungo 0 nella variabile CIRO
            If testo2.LastIndexOf(",") = testo2.Length - 2 Then
                ciro = "0"
                'altrimenti se non ci sono neanche i decimali


            ElseIf testo2.LastIndexOf(",") = testo2.Length - 1 Then
                ciro = "00"
            Else
                ciro = ""
            End If
        Else
            'CASO CHE NON CI SONO I DECIMALI
            ciro = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = testo2 & ciro
        'RIGA SCONTO
        Dim testo7 As String
        'PRENDO IL VALORE DELLA RIGA E COLONNA CHE MI SERVE 
        testo7 = DataGridView1.Rows(riga).Cells(7).Value
        'SPLITTO IL TESTO SEPARATO DA VIRGOLE ( , )
        'CONTROLLO SE CI SONO VIRGOLE O MENO
        ciro = ""
        If UBound(Split(testo7, ",")) = 1 Then
            'CASO CHE CI SONO I DECIMALI


            'se i decimali finiscono con 1 numero aggiungo 0 nella variabile CIRO
            If testo7.LastIndexOf(",") = testo7.Length - 2 Then
                ciro = "0"
                'altrimenti se non ci sono neanche i decimali


            ElseIf testo7.LastIndexOf(",") = testo7.Length - 1 Then
                ciro = "00"
            Else
                ciro = ""
            End If
        Else
            'CASO CHE NON CI SONO I DECIMALI
            ciro = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = testo7 & ciro
        'RIGA SCONTATO
        Dim testo8 As String
        'PRENDO IL VALORE DELLA RIGA E COLONNA CHE MI SERVE 
        testo8 = DataGridView1.Rows(riga).Cells(8).Value
        'SPLITTO IL TESTO SEPARATO DA VIRGOLE ( , )
        'CONTROLLO SE CI SONO VIRGOLE O MENO
        ciro = ""
        If UBound(Split(testo8, ",")) = 1 Then
            'CASO CHE CI SONO I DECIMALI


            'se i decimali finiscono con 1 numero aggiungo 0 nella variabile CIRO
            If testo8.LastIndexOf(",") = testo8.Length - 2 Then
                ciro = "0"
                'altrimenti se non ci sono neanche i decimali


            ElseIf testo8.LastIndexOf(",") = testo8.Length - 1 Then
                ciro = "00"
            Else
                ciro = ""
            End If
        Else
            'CASO CHE NON CI SONO I DECIMALI
            ciro = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = testo8 & ciro
        '=======================================================================================================================================================

        'SCORRO LA GRIGLIA PER OGNI RIGA
        Dim testo3 As String = ""
        ' Column 1 of the VAT totals is never summed by riempirighefattura, so it is left
        ' unpadded.
        For ii = 0 To 3
            'SCORRO I DATI PER COLONNA
            For iii = 0 To 3
                'SALTO LA COLONNA PERCHè NON VA SISTEMATA (E' LA COLONNA DI ECCEZIONE)
                If iii = 1 Then Continue For
                'PRENDO IL VALORE DELLA RIGA E COLONNA CHE MI SERVE 
                testo3 = DataGridView2.Rows(ii).Cells(iii).Value
                'SPLITTO IL TESTO SEPARATO DA VIRGOLE ( , )
                'CONTROLLO SE CI SONO VIRGOLE O MENO
                ciro = ""
                If UBound(Split(testo3, ",")) = 1 Then
                    'CASO CHE CI SONO I DECIMALI


                    'se i decimali finiscono con 1 numero aggiungo 0 nella variabile CIRO
                    If testo3.LastIndexOf(",") = testo3.Length - 2 Then
                        ciro = "0"
                        'altrimenti se non ci sono neanche i decimali

                    ElseIf testo3.LastIndexOf(",") = testo3.Length - 1 Then
                        ciro = "00"
                    Else
                        ciro = ""
                    End If
                Else
                    'CASO CHE NON CI SONO I DECIMALI
                    ciro = ",00"
                End If
                DataGridView2.Rows(ii).Cells(iii).Value = testo3 & ciro
            Next
        Next
        testo3 = ""
        For i = 0 To 1
            'PRENDO IL VALORE DELLA RIGA E COLONNA CHE MI SERVE 
            testo3 = DataGridView3.Rows(0).Cells(i).Value
            'SPLITTO IL TESTO SEPARATO DA VIRGOLE ( , )
            'CONTROLLO SE CI SONO VIRGOLE O MENO
            ciro = ""
            If UBound(Split(testo3, ",")) = 1 Then
                'CASO CHE CI SONO I DECIMALI


                'se i decimali finiscono con 1 numero aggiungo 0 nella variabile CIRO
                If testo3.LastIndexOf(",") = testo3.Length - 2 Then
                    ciro = "0"
                    'altrimenti se non ci sono neanche i decimali

                ElseIf testo3.LastIndexOf(",") = testo3.Length - 1 Then
                    ciro = "00"
                Else
                    ciro = ""
                End If
            Else
                'CASO CHE NON CI SONO I DECIMALI
                ciro = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = testo3 & ciro
        Next

    End Sub

    Private Sub riempicampicliente()

        'se si verifica un errore mando alla procedura indicata dopo
        On Error GoTo errorHandler


        Dim objcomm As OleDbCommand
        Dim objdatareader, objdatareader2 As OleDbDataReader
        Dim IDFattura As Integer
        Dim stringa_sql As String

        'Leggo il numero della fattura
        Dim objcommand3 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objcommand3.Connection = objConnection
        stringa_sql = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim objcommand4 As New OleDbCommand(stringa_sql, objConnection)
        objcommand4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcommand4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objdatareader4 As OleDbDataReader = objcommand4.ExecuteReader
        objdatareader4.Read()
        IDFattura = CInt(objdatareader4(0))
        objdatareader4.Close()
        stringa_sql = "SELECT * FROM ClientePreventivo WHERE Fattura=" & CStr(IDFattura) & ""
        objcomm = New OleDbCommand(stringa_sql, objConnection)
        objdatareader = objcomm.ExecuteReader
        objdatareader.Read()
        ' Customer fields are read by position from ClientePreventivo, and TextBox18 takes column
        ' 10.
        TextBox3.Text = objdatareader(4).ToString
        TextBox4.Text = objdatareader(5).ToString
        TextBox5.Text = objdatareader(6).ToString
        TextBox7.Text = objdatareader(7).ToString
        TextBox18.Text = objdatareader(10).ToString
        TextBox8.Text = objdatareader(8).ToString
        TextBox9.Text = objdatareader(9).ToString
        objdatareader.Close()
        'CONTROLLO CHE IL SERVER SIA CHIUSO PER NON AVERE CONFLITTI
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        'richiede il passaggio alle mie procedure di gestione errore
        If Err.Number <> 0 Then GoTo errorHandler
        Exit Sub

errorHandler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        'APRO IL FILE DI TESTO DI LOG
        Dim fileerrori As String = Application.StartupPath & "\Error.log"
        'SCRIVO L'EVENTO IN CODA AL FILE DI TESTO DI LOG
        System.IO.File.AppendAllText( _
            fileerrori, _
             DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf _
        )
    End Sub


    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        'Riempio i campi con dati presi da Clienti
        Button3.Enabled = True
        riempidaticlienti()
        'abilito o disabilito Salva Preventivo
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

End Class
