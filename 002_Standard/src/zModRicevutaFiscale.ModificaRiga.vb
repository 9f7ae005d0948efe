' Edits the selected row of DataGridView1 from the form's input controls and recomputes its
' amounts. Before the row is overwritten, its old total, discount and taxed amount are taken out
' of the per-rate totals in DataGridView2 and the overall totals in DataGridView3. The row's rate
' picks which DataGridView2 row to adjust, by matching it against FIVA1 to FIVA4. A separate
' handler fills TextBox13 from the ARTIVA table when ComboBox6 changes. Errors in the edit are
' shown to the user and appended to Error.log.
Imports MySql.Data.MySqlClient

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its text is copied into column 2 of the edited row.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    Private Sub modificariga()
        ' An error jumps to Err_. A normal run also falls through to Err_, where Err.Number is 0,
        ' so nothing is reported.
        On Error GoTo Err_
        Dim centesimi
        Dim riga As Integer
        Dim IVA As Integer
        Dim perco As Double

        Dim paga As Double
        Dim iva_i_e As Integer
        Dim imposta As Double
        Dim imposta_i_e As Double
        Dim ivaTotale As Double
        Dim PREMEDIO As Double
        Dim PREMEDIOESC As Double
        Dim TPREZZO As Double
        Dim ritorno As Double


        ' ricava il numero riga..
        Dim FIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString()
        ' The row's current rate picks the totals row: FIVA1 gives row 0, and so on up to FIVA4
        ' giving row 3. If no rate matches, riga keeps its default of 0 and IVA stays 0.
        If FIVA = CStr(FIVA1) Then
            riga = 0
            IVA = FIVA1
        ElseIf FIVA = CStr(FIVA2) Then
            riga = 1
            IVA = FIVA2
        ElseIf FIVA = CStr(FIVA3) Then
            riga = 2
            IVA = FIVA3
        ElseIf FIVA = CStr(FIVA4) Then
            riga = 3
            IVA = FIVA4
        End If

        ' FUNZIONI DI RICALCOLO PER IVA INCLUSA 
        ' di questa riga esclusivamente per la IVA utilizzata dovrò ricalcolare il tutto, 
        DataGridView2.Rows(riga).Cells(0).Value = Math.Round(DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        ' These subtractions read the row's old values (column 5 total, column 7 discount, column
        ' 8 taxed amount). They must run before the row cells are overwritten below. Each result
        ' is rounded to cents, away from zero.
        DataGridView2.Rows(riga).Cells(2).Value = Math.Round(DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(riga).Cells(3).Value = Math.Round(DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()

        ' setta i centesimi di euro
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            ' Text with exactly one comma, such as 12,5, gets no suffix. Text with no comma, such
            ' as 12, or with more than one comma gets ,00 appended to the stored strings.
            centesimi = ""
        Else
            centesimi = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Double.TryParse(TextBox12.Text, paga)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(paga, 2, MidpointRounding.AwayFromZero).ToString & centesimi
        ' Column 9 keeps the price to three decimals and feeds the taxed amount computed below.
        ' Column 4 holds it to two decimals and feeds the row total.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(paga, 3, MidpointRounding.AwayFromZero).ToString & centesimi

        ' A rate of 0 stores 0, sets ARTIVA to 1 and disables ComboBox6. Any other rate text is
        ' stored as typed.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            centesimi = ""
        Else
            centesimi = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = CDbl(1.0 * TextBox14.Text) & centesimi
        ' The row total is quantity times the column 4 price, converted from the cell values at
        ' run time. For example, 2 and 10,00 give 20.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        PREMEDIO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Any nonzero discount, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            PREMEDIOESC = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            TPREZZO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            perco = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            iva_i_e = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            imposta_i_e = Math.Round((PREMEDIOESC * perco) - TPREZZO, 2, MidpointRounding.AwayFromZero)
            imposta = Math.Round((imposta_i_e * iva_i_e) / 100, 2, MidpointRounding.AwayFromZero)
            ' Tax applies to the price less the per-unit discount, then the discount is taken off
            ' the whole line. With price 10, quantity 2, discount 4 and rate 22: 10 - 4/2 = 8, 8 x
            ' 22/100 = 1,76, (10 + 1,76) x 2 = 23,52, and 23,52 - 4 = 19,52.
            ritorno = Math.Round((((PREMEDIOESC + ((PREMEDIOESC - (TPREZZO / perco)) * iva_i_e) / 100) * perco) - TPREZZO), 2, MidpointRounding.AwayFromZero)
            ivaTotale = ritorno


            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = ivaTotale
        Else
            Double.TryParse(TextBox12.Text, paga)
            paga = Math.Round(paga, 3, MidpointRounding.AwayFromZero)
            ' With no discount, the unit price plus its tax is rounded and then multiplied by
            ' quantity. With price 10, rate 22 and quantity 2: 10 + 2,2 = 12,2, and 12,2 x 2 =
            ' 24,4.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((paga + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If


Err_:
        ' The log line records day/month/year, hour:minute, error number, Erl, form name and
        ' description, appended to Error.log in the application's startup folder.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Scrittura in file di Log della descrizione dell'errore
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' The shared connection is opened only if closed and is closed again at the end, so it is
        ' left closed after each selection.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCmd As MySqlCommand, objDR As MySqlDataReader, SQL

        Dim COAR As String = ComboBox6.Text
        SQL = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@ARTIVA"
        objCmd = New MySqlCommand(SQL, objConnection)
        objCmd.Parameters.AddWithValue("@ARTIVA", COAR)
        objDR = objCmd.ExecuteReader()
        ' Only the first matching row is read; its CONTENUTO value becomes TextBox13's text.
        objDR.Read()
        TextBox13.Text = objDR.Item(0).ToString()


        objDR.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

End Class
