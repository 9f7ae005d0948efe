' Edits quote lines in a Windows form, where amounts are stored as comma-decimal strings in grid
' cells. Button9 turns the percentage in TextBox14 into an amount and checks it against price
' times quantity. Button10 rewrites the selected DataGridView1 row from the input fields, keeps
' the per-rate summary in DataGridView2 and the grand totals in DataGridView3 in step, and then
' pads the edited values to two decimals. The row's VAT rate is looked up among Principale's IVA1
' to IVA4 texts, and that rate picks the DataGridView2 row. Other handlers print two copies of the
' document, fill TextBox13 from the ARTIVA table through the shared objConnection, and give a hint
' when the line grid is empty.
Imports System.Data.OleDb

Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox14 holds a percentage on entry and an amount on exit, so Button9 is disabled at the
    ''' end to stop a second click from applying the percentage to an amount.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        'CALCOLA
        Dim imponibile As Double
        Dim IMPORTOIVA As Double
        Dim IVAART As Integer
        Dim Totaleriga As Double
        Dim maggiorazione As Double
        Dim Quantita As Double

        maggiorazione = CDbl(Me.TextBox14.Text)
        Quantita = CDbl(Me.TextBox10.Text)
        imponibile = CDbl(Me.TextBox12.Text)
        ' Example: price 10, quantity 3, percentage 10 gives 10 × 3 / 100 × 10 = 3,00, rounded
        ' half away from zero to two places.
        Totaleriga = Math.Round(imponibile * Quantita / 100 * maggiorazione, 2, MidpointRounding.AwayFromZero)
        Me.TextBox14.Text = Totaleriga
        ' If ComboBox3 matches none of the four rates, IVAART stays 0 and the amount is used
        ' without VAT.
        Select Case Me.ComboBox3.Text
            Case Principale.IVA1.Text
                IVAART = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVAART = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVAART = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVAART = Principale.IVA4.Text
        End Select
        'Totale riga con IVA
        IMPORTOIVA = CDbl(Me.TextBox14.Text) * 1 + ((CDbl(Me.TextBox14.Text) * 1 / 100 * IVAART))
        'Controllo se il Totale Imponibile e' corretto
        Dim imponibilepagamento As Double
        imponibilepagamento = CDbl(Me.TextBox12.Text) * 1 * CDbl(Me.TextBox10.Text)
        ' The two tests reduce to IMPORTOIVA <= imponibilepagamento. With 3 at 22% (3,66) against
        ' 10 × 3 = 30, Button5 is enabled.
        If Not (IMPORTOIVA > imponibilepagamento) Or IMPORTOIVA = imponibilepagamento Then
            Me.Button5.Enabled = True
        Else
            Me.Button5.Enabled = False
        End If
        Me.Button9.Enabled = False
    End Sub

    ''' <summary>
    ''' Print is called on the document twice, which sends two copies straight to the printer; the
    ''' newly created PrintPreviewDialog only holds the document and is never shown.
    ''' </summary>
    Private Sub richiedistampa()
        If MsgBox("Si desidera stampare 2 copie del preventivo appena emesso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If Me.DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                Me.NumeroRighe = 0
            Else
                Me.NumeroRighe = Me.DataGridView1.Rows.Count
                ' The page count allows for 20 rows per page. With 20 rows, 1 + 1 − 0,01 = 1,99
                ' gives 1 page; with 21 rows, 2,04 gives 2; an empty grid is set to 1 page above.
                NumPagine = Int(1 + ((Me.DataGridView1.Rows.Count / 20) - 0.01))
            End If

            Me.PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = Me.PrintDocument1
            Me.PrintPreviewDialog1.Document.Print()
            Me.PrintPreviewDialog1.Document.Print()
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' And binds tighter than Or, so Button6 is enabled when (Button3 is enabled and ComboBox4
        ' is filled), or TextBox20 is filled, or (TextBox21 and TextBox19 are both filled).
        If Button3.Enabled = True And (Me.ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The order matters: modificariga must rewrite the row and adjust the totals before
        ' sistemadecimaliMOD pads the strings those steps leave in the cells.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads values to two decimals as text, using a comma as the separator. With exactly one comma,
    ''' "12,5" becomes "12,50", "12," becomes "12,00", and "12,345" is left as it is. With no comma
    ''' or more than one, ",00" is appended, so "12" becomes "12,00". It needs a current row in
    ''' DataGridView1 and has no error handler.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim decimali = ""
        'arrotonda IMPORTO UNITARIO riga    
        Dim valoreimportounitario As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        If UBound(Split(valoreimportounitario, ",")) = 1 Then
            If valoreimportounitario.LastIndexOf(",") = valoreimportounitario.Length - 2 Then
                decimali = "0"
            ElseIf valoreimportounitario.LastIndexOf(",") = valoreimportounitario.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = valoreimportounitario & decimali

        'arrotonda PREZZO Totale riga iva esc
        Dim valoreimportoTotale As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        decimali = ""
        If UBound(Split(valoreimportoTotale, ",")) = 1 Then
            If valoreimportoTotale.LastIndexOf(",") = valoreimportoTotale.Length - 2 Then
                decimali = "0"
            ElseIf valoreimportoTotale.LastIndexOf(",") = valoreimportoTotale.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = valoreimportoTotale & decimali

        'arrotonda PREZZO TOTALE IVA ESC
        Dim ivaescludeTOTALE As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        decimali = ""
        If UBound(Split(ivaescludeTOTALE, ",")) = 1 Then
            If ivaescludeTOTALE.LastIndexOf(",") = ivaescludeTOTALE.Length - 2 Then
                decimali = "0"
            ElseIf ivaescludeTOTALE.LastIndexOf(",") = ivaescludeTOTALE.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = ivaescludeTOTALE & decimali

        'arrotonda PREZZO TOTALE IVA INC
        Dim ivainclTOTALE As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        decimali = ""
        If UBound(Split(ivainclTOTALE, ",")) = 1 Then
            If ivainclTOTALE.LastIndexOf(",") = ivainclTOTALE.Length - 2 Then
                decimali = "0"
            ElseIf ivainclTOTALE.LastIndexOf(",") = ivainclTOTALE.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = ivainclTOTALE & decimali

        'arrotonda i RIEPILOGHI CONSULENZA
        Dim CSiva As String = ""
        Dim i As Integer = 0
        Dim z As Integer
        ' Covers DataGridView2 rows 0 to 3 and columns 0, 2 and 3; column 1 is skipped. The grid
        ' must have at least four rows and four columns.
        Do
            z = 0
            Do
                If z <> 1 Then
                    CSiva = DataGridView2.Rows(i).Cells(z).Value
                    decimali = ""
                    If UBound(Split(CSiva, ",")) = 1 Then
                        If CSiva.LastIndexOf(",") = CSiva.Length - 2 Then
                            decimali = "0"
                        ElseIf CSiva.LastIndexOf(",") = CSiva.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(z).Value = CSiva & decimali
                End If
                z += 1
            Loop Until z > 3
            i += 1
        Loop Until i > 3

        'DataGridView2

        CSiva = ""   'DataGridView3
        i = 0
        Do
            ' Only cells 0 and 1 of the single DataGridView3 row are padded.
            CSiva = DataGridView3.Rows(0).Cells(i).Value
            decimali = ""
            If UBound(Split(CSiva, ",")) = 1 Then
                If CSiva.LastIndexOf(",") = CSiva.Length - 2 Then
                    decimali = "0"
                ElseIf CSiva.LastIndexOf(",") = CSiva.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = CSiva & decimali
            i += 1
        Loop Until i > 1     'DataGridView3

    End Sub

    ''' <summary>
    ''' Rewrites the selected line from the input fields. It first removes the row's old amounts
    ''' from the rate summary and grand totals, then writes quantity, price, rate and amount, and
    ''' then computes the total before VAT (cell 5) and the total with VAT (cell 8). Any runtime
    ''' error jumps to defaultMsg.
    ''' </summary>
    Private Sub modificariga()
        Dim DecimaliDaAggiungere
        Dim imponibile As Double
        Dim IndiceAliquota As Integer
        Dim iva As Integer
        Dim ScontoUnitario As Double
        Dim ScontoPercentuale As Double
        Dim Totalescontato
        Dim ImportoUnitarioScontato As Double
        Dim Quantita As Double

        On Error GoTo defaultMsg

        Dim dett As Integer = 0
        ' The rate text in cell 6 picks the summary row: IVA1 to IVA4 map to rows 0 to 3. A rate
        ' that matches none leaves dett at 0, so the first summary row is adjusted.
        Dim valIva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        Select Case valIva
            Case Principale.IVA1.Text
                dett = 0
                iva = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                dett = 1
                iva = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                dett = 2
                iva = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                dett = 3
                iva = CInt(Principale.IVA4.Text)
        End Select

        ' The subtraction must run before cells 5, 7 and 8 are overwritten below; otherwise the
        ' totals would lose the new values instead of the old ones.
        Me.DataGridView2.Rows(dett).Cells(0).Value = Math.Round(Me.DataGridView2.Rows(dett).Cells(0).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        Me.DataGridView2.Rows(dett).Cells(2).Value = Math.Round(Me.DataGridView2.Rows(dett).Cells(2).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        Me.DataGridView2.Rows(dett).Cells(3).Value = Math.Round(Me.DataGridView2.Rows(dett).Cells(3).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        'imposta il totale CS in euro senza iva
        Me.DataGridView3.Rows(0).Cells(0).Value = Math.Round(Me.DataGridView3.Rows(0).Cells(0).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) 'senza iva
        Me.DataGridView3.Rows(0).Cells(1).Value = Math.Round(Me.DataGridView3.Rows(0).Cells(1).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero) 'iva inc

        controlloartiva()
        ' A price typed with exactly one comma gets no suffix, and any other form gets ",00". Any
        ' remaining padding is done later by sistemadecimaliMOD.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            DecimaliDaAggiungere = ""
        Else
            DecimaliDaAggiungere = ",00"
        End If
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        ' If TextBox12 does not parse, imponibile stays 0 and both price cells are written as 0.
        ' Cell 4 keeps two decimals and cell 9 keeps three.
        Double.TryParse(TextBox12.Text, imponibile) 'non possono coesistere due decimali
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(imponibile, 2, MidpointRounding.AwayFromZero).ToString & DecimaliDaAggiungere
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(imponibile, 3, MidpointRounding.AwayFromZero).ToString & DecimaliDaAggiungere
        'MODIFICA
        If ComboBox3.Text = "0" Then
            Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value = (Me.ComboBox3.Text)
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            DecimaliDaAggiungere = ""
        Else
            DecimaliDaAggiungere = ",00"
        End If

        ' The multiplication binds tighter than the &, so the text becomes a number and is then
        ' joined to the suffix. For example, "3" becomes "3,00".
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & DecimaliDaAggiungere   'e' prezzo totale vendita
        ' The cell strings are converted implicitly, so quantity "3" times price "10,00" stores 10
        ' × 3 = 30.
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value * Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(4).Value     'PREZZO TOTALE

        ScontoUnitario = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value 'sconto totale imponibile
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            ImportoUnitarioScontato = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(4).Value
            ScontoPercentuale = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value
            Quantita = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value
            IndiceAliquota = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value
            Dim imponibileTotale As Double = Math.Round(ImportoUnitarioScontato * Quantita - ScontoPercentuale, 2, MidpointRounding.AwayFromZero)
            Dim impsu As Double = Math.Round(imponibileTotale * IndiceAliquota / 100, 2, MidpointRounding.AwayFromZero) 'lo converte in %
            ' This formula reduces to (quantity × price − amount) × (1 + rate / 100). Example:
            ' price 10, quantity 3, amount 3, rate 22 gives (10 + (10 − 1) × 0,22) × 3 − 3 =
            ' 32,94, which equals 27 × 1,22.
            Totalescontato = Math.Round(((ImportoUnitarioScontato + (ImportoUnitarioScontato - (ScontoPercentuale / Quantita)) * IndiceAliquota / 100) * Quantita) - ScontoPercentuale, 2, MidpointRounding.AwayFromZero)
            Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value = Totalescontato 'TOTALE RIGA IVA INC MAGGIORAZIONE
        Else

            ' With a zero amount, the unit price with VAT is rounded first and then multiplied by
            ' the quantity. Example: 10 + 10 × 0,22 = 12,20, times 3 is 36,60.
            Double.TryParse(TextBox12.Text, imponibile)
            imponibile = Math.Round(imponibile, 3, MidpointRounding.AwayFromZero)
            Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(imponibile + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(4).Value) * (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If


        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub
defaultMsg:
        ' There is no Resume, so any grid changes made before the failing statement, such as the
        ' summary subtractions, stay in place. The error is shown to the user and appended to
        ' Error.log in the application's startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number:" & " " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the CONTENUTO of the selected ARTIVA code and shows it in TextBox13. The shared
    ''' connection is opened only if it is closed, and it is closed again afterwards.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim comando As OleDbCommand
        Dim lettore As OleDbDataReader
        Dim Stringa = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        comando = New OleDbCommand(Stringa, objConnection)
        ' OleDb binds the ? placeholders by position, so the "@ARTIVA" name plays no part and only
        ' the order of Add calls counts.
        comando.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        lettore = comando.ExecuteReader
        ' If no row matches, Read returns False and the next Item access throws, because this
        ' handler has no error handling.
        lettore.Read()
        TextBox13.Text = lettore.Item(0).ToString
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' A click on an empty grid only shows a hint to add lines through the fields below; nothing
    ''' else happens.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If Me.DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If
    End Sub

End Class
