' Manages the line items of a DDT form. ComboBox5 looks up unit and price in the Materiale table,
' and inserisciriga turns the input controls into a new DataGridView1 row with amount and total. A
' cell click copies a row back into the inputs, and a right click deletes it after subtracting its
' figures from the per-rate totals in DataGridView2 and the summary row in DataGridView3. The
' ARTIVA field and the visibility of the exempt controls follow whether any row has VAT 0.
' Database work shares objConnection, opening it when closed and closing it again before
' returning.
Imports MySql.Data.MySqlClient
Partial Public Class zInsDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown when a row is clicked, and hidden again after a right click on a non-empty grid or a
    ''' full clear.
    ''' </summary>
    Friend WithEvents Button10 As System.Windows.Forms.Button

    ''' <summary>
    ''' Appends one row built from the input controls: the amount is quantity times price, and the
    ''' total in cell 8 applies VAT and subtracts the DS amount in cell 7. Any runtime error jumps
    ''' to exitsub, where the error is shown and logged.
    ''' </summary>
    Private Sub inserisciriga()

        On Error GoTo exitsub

        Dim divisore As Double
        ' Untyped so that it can hold the decimal suffix first for the price and then for the DS
        ' text.
        Dim valorecella8
        Dim rigaAggiunta As Boolean = False


        DataGridView1.Rows.Add(1)
        ' Set only after Rows.Add succeeds, so the error handler removes the last row only when
        ' this call really added one.
        rigaAggiunta = True


        'CONTROLLO SE IL VALORE E' CON DECIMALE O INTERO, SE INTERO CI AGGIUNGO ,00
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            valorecella8 = "" 'ASSEGNO COME VALORE LA STRINGA VUOTA
        Else
            valorecella8 = ",00" 'ASSEGNO COME VALORE ,00 (DECIMALE DEL NUMERO)
        End If

        ' Cells 0 to 4 take code, quantity, description, unit and price straight from the inputs
        ' as text.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text   'COD. ART
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text     'QUANTITA
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text 'DESCRIZIONE
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text     'UNITA MISURA
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & valorecella8    'PREZZO UNITARIO
        ' An exempt row stores the number 0 in cell 6, and ARTIVA is raised at once rather than
        ' waiting for controlloartiva.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        ' Any other ComboBox3 text leaves cell 6 without a value.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text  'IVA
        End If

        'MODIFICA DEL 05/09/2014 PER GESTIRE IL DS
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            valorecella8 = "" 'ASSEGNO COME VALORE LA STRINGA VUOTA
        Else
            valorecella8 = ",00" 'ASSEGNO COME VALORE ,00 (DECIMALE DEL NUMERO)
        End If

        ' Multiplying by 1 forces a numeric conversion, so non-numeric text raises here; the
        ' number is then turned back into text, so "5" gives "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & valorecella8   'QUANTITA DA CONSEGNARE

        ' Both cells hold text and are converted when multiplied: quantity "2" and price "10,00"
        ' give 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value) * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)  'IMPORTO

        divisore = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Any amount other than 0, including one under 1 such as 0,50, takes this branch. An empty
        ' TextBox14 already fails at the conversion above, and the handler takes the row added at
        ' the start back out.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim costounitario, qtafatta, imponibile, ivaimp, qta As Double
            Dim iva As Integer
            Dim totale


            ' The values are read back from the cells just written, suffixes included, and
            ' converted to Double.
            costounitario = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
            qtafatta = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            qta = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' A rate that is not listed leaves iva at its default 0.
            Select Case ComboBox3.Text   'IVA
                Case "Esente"
                    iva = 0
                Case "4"
                    iva = 4
                Case "10"
                    iva = 10
                Case "20"
                    iva = 20
            End Select

            imponibile = Math.Round(costounitario * qta - qtafatta, 2, MidpointRounding.AwayFromZero)
            ivaimp = Math.Round(imponibile * iva / 100, 2, MidpointRounding.AwayFromZero)
            ' Expanding the terms gives (price × qty − DS) × (1 + VAT/100): price 10, qty 2, DS 4
            ' and VAT 10 give (10 + (10 − 4/2) × 0,1) × 2 − 4 = 17,6, the same as (20 − 4) × 1,1.
            totale = Math.Round((costounitario + ((costounitario - qtafatta / qta) * iva / 100)) * qta - qtafatta, 2, MidpointRounding.AwayFromZero)

            'TOTALE 
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = totale

        Else
            ' Here the down payment is 0, and the per-unit amount is rounded before multiplying by
            ' the quantity. Example: price 10, VAT 10, qty 2: round(10 + 1) × 2 = 22.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
        End If

' Normal completion also falls through to this label, with Err.Number still 0.
exitsub:

        ' Each handler in this class reports the same way: a message box, then one line appended
        ' to Error.log in the application's startup folder, stamped day/month/year and
        ' hour:minute.
        If Err.Number <> 0 Then 'GESTIONE DELL'ERRORE
            If rigaAggiunta Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitori del Software per segnalare l'errore.")
            'write message to log
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Empties the quantity, unit, price and DS inputs and the code and VAT combos; ComboBox5 keeps
    ''' its text.
    ''' </summary>
    Private Sub cancellariga()

        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""

        ComboBox2.Text = ""
        ComboBox3.Text = ""


    End Sub

    ''' <summary>
    ''' Loads the current row back into the input controls; it reads CurrentRow rather than the
    ''' index carried in e.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString  'COD. ART
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString  'QUANTITA
            ' ComboBox5 is set before TextBox11 and TextBox12, so if its SelectedIndexChanged
            ' handler loads unit and price from the database, the row's own values written next
            ' replace them.
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString  'DESCRIZIONE
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString  'UNITA MISURA
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value.ToString  'P. UNITARIO
            ' An exempt row holds 0, shown as "Esente".
            If DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString = "0" Then
                ComboBox3.SelectedItem = "Esente"
            Else
                ComboBox3.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString  'IVA
            End If
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString  'MODIFICA DEL 05/09/2014

            Button10.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' A right click on a non-empty grid asks to delete the current row, and its figures are
    ''' subtracted from the totals before it is removed.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo exitsub

        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                Dim r, rigacorrente, iva As Integer

                r = 0
                rigacorrente = 0
                ' An exempt row holds 0, which matches no case, but r already starts at 0, the
                ' same summary row that "Esente" selects.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString     'prendo il valore dell'iva della riga corrente
                    Case "Esente" : r = 0 : iva = 0
                    Case "4" : r = 1 : iva = 4
                    Case "10" : r = 2 : iva = 10
                    Case "20" : r = 3 : iva = 20
                End Select

                'TOGLIE IL VALORE DELLA CELLA IMPONIBILE SVILUPPO ALL'IVA SPECIFICA DI QUELLA CELLA
                DataGridView2.Rows.Item(r).Cells(0).Value = Math.Round((DataGridView2.Rows.Item(r).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                'TOGLIE IL VALORE DELLA CELLA DS ALL'IVA SPECIFICA DI QUELLA CELLA 
                DataGridView2.Rows.Item(r).Cells(2).Value = Math.Round((DataGridView2.Rows.Item(r).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                'TOGLIE IL VALORE DELL'IVA DA QUELLA DELL'IVA SPECIFICA RIGA IVA IN QUELLA CELLA DELL'IVA IVA SPECIFICA
                DataGridView2.Rows.Item(r).Cells(3).Value = Math.Round((DataGridView2.Rows.Item(r).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                'TOGLIE IL VALORE DELLA RIGA RIEPILOGATIVA DATA PER SOTTRAZIONE AL VALORE DELLA BANCA
                DataGridView3.Rows.Item(0).Cells(0).Value = Math.Round((DataGridView3.Rows.Item(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                'TOGLIE IL VALORE DELLA RIGA RIEPILOGATIVA DATA PER SOTTRAZIONE AL VALORE DELLA BANCA
                DataGridView3.Rows.Item(0).Cells(1).Value = Math.Round((DataGridView3.Rows.Item(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

                ' Removal must come after the subtractions, which read the row through CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index) 'ELIMINA LA RIGA DEL GRID

                ' With no rows left, every total is rewritten as the text "0,00", so no rounding
                ' remainder survives, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then 'SETTA I VALORI DELLE TABELLE DEL PIE' PAGINA RESETTANDOLI
                    For rigacorrente = 0 To 3
                        DataGridView2.Rows(rigacorrente).Cells(0).Value = "0,00"
                        DataGridView2.Rows(rigacorrente).Cells(2).Value = "0,00"
                        DataGridView2.Rows(rigacorrente).Cells(3).Value = "0,00"
                    Next

                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Runs even when the user answers No.
            Button10.Visible = False 'RENDO INVISIBILE IL TASTO ELIMINA RIGA
        End If
        ' This call is outside the right-click test, so every mouse press on the grid re-evaluates
        ' ARTIVA and the exempt controls.
        Call controlloartiva()
exitsub:

        If Err.Number <> 0 Then 'GESTIONE DELL'ERRORE
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitori del Software per segnalare l'errore.")
            'write message to log
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Sets ARTIVA to 1 and shows ComboBox6, TextBox13, Label17 and Label18 as soon as any row has
    ''' VAT 0. Otherwise the last pass, or with an empty grid the check before the loop, leaves
    ''' ARTIVA 0 and hides them.
    ''' </summary>
    Private Sub controlloartiva()
        Dim r As Integer
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For r = 0 To DataGridView1.RowCount - 1
            ' The stored 0 is a number while "0" is text; the late-bound comparison converts the
            ' text to a number, so exempt rows match.
            If DataGridView1.Rows(r).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only a Yes answer clears the rows, the totals and the customer fields.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = vbYes Then
            Call cancellatutto()
        End If
    End Sub

    ''' <summary>
    ''' Empties the grid, writes "0,00" into the three totals of each of the four rate rows and into
    ''' both summary cells, then clears the customer fields.
    ''' </summary>
    Private Sub cancellatutto()

        Dim i As Integer

        DataGridView1.Rows.Clear()

        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        Call cancelladaticliente()

        Button10.Visible = False

    End Sub

    ''' <summary>
    ''' Empties the ten customer text boxes.
    ''' </summary>
    Private Sub cancelladaticliente()

        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox22.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key as handled blocks typing, so a value can only be picked from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while Button3 and Button5 are both enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then

            Button6.Enabled = True
        Else

            Button6.Enabled = False

        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click, and nothing here reads its result.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Looks up the item whose CodInterno equals ComboBox5's text and copies its unit (column 1)
    ''' and price (column 3) into TextBox11 and TextBox12.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo exitsub

        ' State 0 is Closed; the connection is opened here and closed again below, so nothing
        ' stays open between lookups.
        If objConnection.State = 0 Then
            objConnection.Open()
        End If

        Dim acmd As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim strSQL As String
        Dim ty As String
        ty = ComboBox5.Text

        strSQL = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"


        acmd = New MySqlCommand(strSQL, objConnection)
        ' The text is passed as a parameter and is not spliced into the SQL string.
        acmd.Parameters.AddWithValue("@CodInterno", ty)
        myReader = acmd.ExecuteReader()
        ' The Read result is not checked; with no matching item, reading column 1 raises, and the
        ' handler below closes the reader and the connection.
        myReader.Read()

        TextBox11.Text = myReader(1).ToString  'UNITA MISURA
        TextBox12.Text = myReader(3).ToString  'PREZZO

        myReader.Close()

        If objConnection.State = 1 Then
            objConnection.Close()
        End If

exitsub:


        If Err.Number <> 0 Then 'GESTIONE DELL'ERRORE
            ' Both are closed here because the jump skips the closing steps above.
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitori del Software per segnalare l'errore.")
            'write message to log
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

    ''' <summary>
    ''' The rest runs only when emettifattura returns True; after the message come printing,
    ''' clearing, refilling the customer list and the next number, in that order.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Not emettifattura() Then Exit Sub
        MsgBox("DDT emesso")
        Call richiedistampa()
        Call cancellatutto()
        Call riempicomboclienti()
        Call numerofattura()
    End Sub

    ''' <summary>
    ''' Checks that DatiDDT has at least one row, and otherwise closes this form, first opening
    ''' DatiFatt when the user agrees.
    ''' </summary>
    Private Sub controlloDS()

        On Error GoTo exitsub

        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim comand As New MySqlCommand()
        Dim strsql2, valore As Object


        If objConnection.State = 0 Then 'apre una connessione al database
            objConnection.Open()
        End If
        comand.Connection = objConnection

        strsql2 = "SELECT count(*) FROM DatiDDT"

        cmd = New MySqlCommand(strsql2, objConnection)
        ' count(*) returns one row with one column, which is read once.
        dr = cmd.ExecuteReader
        dr.Read()
        valore = dr(0)
        dr.Close()

        ' Zero means no header data: with Yes, DatiFatt opens as an MDI child of Principale, and
        ' the form closes on either answer.
        If valore = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere DDT è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = vbYes Then

                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If

        'CLOSE CONNECTION 
        If objConnection.State = 1 Then
            objConnection.Close()
        End If

exitsub:
        If Err.Number <> 0 Then 'GESTIONE DELL'ERRORE
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitori del Software per segnalare l'errore.")
            'write message to log
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

End Class
