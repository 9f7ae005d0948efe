' Edits one line of an order on this form and keeps the order totals in step with it. Key and
' click handlers keep the input boxes numeric, Button4 strips the chosen rate from the unit price,
' and Button9 turns a percentage discount into an amount and enables Button5 only if that amount
' fits the line. Button10 calls modificariga, aggiornatotaliMOD and sistemadecimaliMOD in that
' order, all on the current row of DataGridView1, so that row must stay selected throughout.
' Button2 issues the order, offers two printed copies, then resets the form. Amounts are handled
' as text that uses a comma as the decimal separator.
Imports System.IO

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by Button2_Click just before an order is issued.
    ''' </summary>
    Private Immediata As Integer

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Clears the "0,00" placeholder on click so the user can type at once; any other text is
        ' left as it is.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Only digits, Backspace (code 8) and the comma (code 44, the decimal separator) get
        ' through; setting Handled drops every other key, including the dot.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same placeholder clearing as TextBox16.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Shown fires once, after the form is first displayed, so controlloDS runs after loading has
    ''' finished.
    ''' </summary>
    Private Sub InsOrdinazione_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Immediata = 1

        ' And binds tighter than Or, so the middle group needs TextBox20 filled, or both TextBox19
        ' and TextBox21 filled. The grid also needs at least one row, and ComboBox4 must be
        ' non-empty.
        If Not DataGridView1.RowCount <= 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            ' If emettifattura returns False, the routine stops before the message, print prompt
            ' and reset, so the entered data stays on the form.
            If Not emettifattura() Then Exit Sub
            MsgBox("Ordinazione emessa")
            ' Runs before cancellatutto, so the row count that richiedistampa reads from
            ' DataGridView1 is still the count for the issued order.
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere l'Ordinazione!!!", 16)

        End If
    End Sub

    ''' <summary>
    ''' Turns the gross unit price in TextBox12 into a price without the rate chosen in ComboBox3,
    ''' for example 122 at rate 22 gives 122 / 1,22 = 100. If ComboBox3 matches none of the four
    ''' Principale values, IVApassss stays 0 and the price is divided by 1. CDbl throws on empty or
    ''' non-numeric text.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim TOTPRE As Double

        TOTPRE = CDbl(TextBox12.Text)

        Dim IVApassss As Integer
        Dim iva1 As String

        iva1 = ComboBox3.Text

        Select Case iva1

            Case Principale.IVA1.Text

                IVApassss = Principale.IVA1.Text

            Case Principale.IVA2.Text

                IVApassss = Principale.IVA2.Text

            Case Principale.IVA3.Text

                IVApassss = Principale.IVA3.Text

            Case Principale.IVA4.Text

                IVApassss = Principale.IVA4.Text


        End Select

        Dim RISULT As Double

        RISULT = TOTPRE / (1 + (IVApassss / 100))
        Math.Round(RISULT, 2, MidpointRounding.AwayFromZero)
        ' The value is written back rounded to three decimals, so 100 / 1,22 = 81,967213… becomes
        ' 81,967.
        TextBox12.Text = Math.Round(RISULT, 3, MidpointRounding.AwayFromZero)
        ' Disabling the button keeps the rate from being removed a second time from a price that
        ' is already net.
        Button4.Enabled = False
    End Sub

    ''' <summary>
    ''' Converts the percentage in TextBox14 into a discount amount for the line and decides whether
    ''' Button5 may be enabled.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim TOTAIVA As Double
        Dim TOTESPIVA As Double
        Dim IVApassss As Integer

        Dim sconto1 As Double
        Dim IVA3 As Double
        Dim RISULT As Double
        Dim scontosuparziale As Double

        'CALCOLO IVA SU TOTALE PREVISTO

        sconto1 = TextBox14.Text
        Dim numerosconto As Double = TextBox10.Text


        IVA3 = TextBox12.Text


        ' Unit price times quantity, divided by 100, times the percentage: price 10, quantity 3
        ' and discount 5 give 10*3/100*5 = 1,5.
        scontosuparziale = IVA3 * numerosconto / 100 * sconto1

        scontosuparziale = Math.Round(scontosuparziale, 2, MidpointRounding.AwayFromZero)

        ' TextBox14 now holds the amount rather than the percentage, which is why Button9 disables
        ' itself at the end: a second click would treat 1,5 as a percentage.
        TextBox14.Text = scontosuparziale


        Dim iva1 As String

        iva1 = ComboBox3.Text


        Select Case iva1

            Case Principale.IVA1.Text

                IVApassss = Principale.IVA1.Text

            Case Principale.IVA2.Text

                IVApassss = Principale.IVA2.Text

            Case Principale.IVA3.Text

                IVApassss = Principale.IVA3.Text

            Case Principale.IVA4.Text

                IVApassss = Principale.IVA4.Text

        End Select

        ' TOTAIVA is the discount amount plus the rate applied to it; TOTESPIVA is price times
        ' quantity, with no rate added.
        TOTAIVA = CDbl(TextBox14.Text) * 1 + CDbl(TextBox14.Text) * 1 / 100 * IVApassss
        TOTESPIVA = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        ' The test works out to TOTAIVA <= TOTESPIVA. A discount of 1,5 at rate 22 gives 1,83,
        ' which is at most 30, so Button5 is enabled.
        If Not TOTAIVA > TOTESPIVA Or TOTAIVA = TOTESPIVA Then
            Button5.Enabled = True
        Else : Button5.Enabled = False
        End If

        Button9.Enabled = False
    End Sub

    ''' <summary>
    ''' Asks whether to print; on Yes it sets NumeroRighe and NumPagine from DataGridView1 and
    ''' prints PrintDocument1 twice.
    ''' </summary>
    Private Sub richiedistampa()

        Dim SN As MsgBoxResult
        SN = MsgBox("Si desidera stampare 2 copie dell'ordinazione appena emessa?", MsgBoxStyle.YesNo)
        If SN = MsgBoxResult.Yes Then
            Dim i As Integer
            Dim a As Integer

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Pages hold 20 rows, and the -0.01 stops an exact multiple from rolling into an
                ' extra page: 20 rows give Int(1,99) = 1, 21 rows give Int(2,04) = 2, 40 rows give
                ' 2.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If

            ' A new dialog is made on each call but never shown; it serves only to reach the
            ' document and print it directly.
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()

            ' Each Print call produces one copy, so these two calls give the two copies offered in
            ' the prompt.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()
        End If


    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        ' With And binding tighter than Or, Button6 is enabled when Button3 is enabled and
        ' ComboBox4 is filled, or when TextBox20 is filled, or when both TextBox21 and TextBox19
        ' are filled.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' Order matters: modificariga takes the old amounts out of the totals and rewrites the
        ' row, then the totals are updated and the decimals padded for the same current row.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads amounts to two decimals: cells 4, 5, 7 and 8 of the current row, columns 0, 2 and 3 of
    ''' DataGridView2 rows 0 to 3, and columns 0 and 1 of DataGridView3 row 0.
    ''' </summary>
    Private Sub sistemadecimaliMOD()

        Dim STRINGA As Object = ""

        Dim RIGARIGA As String

        RIGARIGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        ' With exactly one comma, "12,5" becomes "12,50", "12," becomes "12,00" and "12,345" is
        ' left alone. With no comma, or more than one, ",00" is appended, so "12" becomes "12,00".
        If UBound(Split(RIGARIGA, ",")) = 1 Then
            If RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 2 Then
                STRINGA = "0"
            ElseIf RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 1 Then
                STRINGA = "00"
            Else
                STRINGA = ""
            End If
        Else
            STRINGA = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = RIGARIGA & STRINGA

        RIGARIGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value

        STRINGA = ""

        If UBound(Split(RIGARIGA, ",")) = 1 Then
            If RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 2 Then
                STRINGA = "0"
            ElseIf RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 1 Then
                STRINGA = "00"
            Else
                STRINGA = ""
            End If
        Else
            STRINGA = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = RIGARIGA & STRINGA


        RIGARIGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        STRINGA = ""

        If UBound(Split(RIGARIGA, ",")) = 1 Then
            If RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 2 Then
                STRINGA = "0"
            ElseIf RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 1 Then
                STRINGA = "00"
            Else
                STRINGA = ""
            End If
        Else
            STRINGA = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = RIGARIGA & STRINGA

        RIGARIGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

        STRINGA = ""

        If UBound(Split(RIGARIGA, ",")) = 1 Then
            If RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 2 Then
                STRINGA = "0"
            ElseIf RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 1 Then
                STRINGA = "00"
            Else
                STRINGA = ""
            End If
        Else
            STRINGA = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = RIGARIGA & STRINGA


        'datagridview2
        RIGARIGA = ""
        Dim i As Integer
        Dim a As Integer
        For i = 0 To 3
            For a = 0 To 3
                ' Column 1 of DataGridView2 is never padded.
                If a <> 1 Then
                    RIGARIGA = DataGridView2.Rows(i).Cells(a).Value

                    STRINGA = ""

                    If UBound(Split(RIGARIGA, ",")) = 1 Then
                        If RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 2 Then
                            STRINGA = "0"
                        ElseIf RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 1 Then
                            STRINGA = "00"
                        Else
                            STRINGA = ""
                        End If
                    Else
                        STRINGA = ",00"
                    End If

                    DataGridView2.Rows(i).Cells(a).Value = RIGARIGA & STRINGA
                End If
            Next
        Next

        'datagridview3
        RIGARIGA = ""

        For a = 0 To 1
            RIGARIGA = DataGridView3.Rows(0).Cells(a).Value

            STRINGA = ""

            If UBound(Split(RIGARIGA, ",")) = 1 Then
                If RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 2 Then
                    STRINGA = "0"
                ElseIf RIGARIGA.LastIndexOf(",") = RIGARIGA.Length() - 1 Then
                    STRINGA = "00"
                Else
                    STRINGA = ""
                End If
            Else
                STRINGA = ",00"
            End If

            DataGridView3.Rows(0).Cells(a).Value = RIGARIGA & STRINGA
        Next


    End Sub

    ''' <summary>
    ''' Replaces the current row's values with those in the input fields. The row's old amounts are
    ''' first subtracted from the per-rate totals in DataGridView2 and the overall totals in
    ''' DataGridView3, then cells 5 and 8 are recomputed. Any runtime error jumps to deshestr, which
    ''' shows a message and appends to Error.log.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo deshestr
        Dim IVA1 As String
        Dim IVApassss As Integer
        Dim tipoiva As Integer = 0
        Dim totaleNettoPrevMod, totaleLordopagatoMOD, TotaleNettoPagatoMOD, scontato1MOD, scontato2MOD As Double
        Dim PREZZOUNITARIO, NETTOPREV, NETTOPAGATO As Double
        Dim STRINGA As String
        Dim sconto1 As Double
        Dim NUMEROSCONTI100 As Integer
        Dim totaleNettoPrevMod100 As Double
        Dim IVAPerc4 As Double
        Dim LORDOIVAMOD100 As Double
        Dim iperiva As Double
        Dim PREZZOconSCONTO, LORDOPREZZOconSCONTO, SCONTONUM100 As Double
        Dim ivapassssunipassss As Double
        Dim TOTREALE As Double


        'datagridview 1
        IVA1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString


        ' Maps the row's old rate to a DataGridView2 row index from 0 to 3. If no Principale value
        ' matches, tipoiva stays 0 and the first row is the one adjusted.
        If IVA1 = Principale.IVA1.Text Then

            IVApassss = Principale.IVA1.Text
            tipoiva = 0

        ElseIf IVA1 = Principale.IVA2.Text Then

            IVApassss = Principale.IVA2.Text
            tipoiva = 1

        ElseIf IVA1 = Principale.IVA3.Text Then

            IVApassss = Principale.IVA3.Text
            tipoiva = 2

        ElseIf IVA1 = Principale.IVA4.Text Then

            IVApassss = Principale.IVA4.Text
            tipoiva = 3

        End If

        Dim scontoInserito As Double = CDbl(TextBox14.Text)
        ' Must run before the cells below are overwritten, because it reads the row's old cell 5,
        ' 7 and 8 values.
        DataGridView2.Rows(tipoiva).Cells(0).Value = Math.Round((DataGridView2.Rows(tipoiva).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(tipoiva).Cells(2).Value = Math.Round((DataGridView2.Rows(tipoiva).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(tipoiva).Cells(3).Value = Math.Round((DataGridView2.Rows(tipoiva).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

        'FINO A QUI CONTA E CALCOLA SOLo sull'iva

        controlloartiva()


        ' ",00" is appended to the price cells only when TextBox12 has no comma, so "12" is stored
        ' as "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then

            STRINGA = ""

        Else

            STRINGA = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Double.TryParse(TextBox12.Text, PREZZOUNITARIO)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(PREZZOUNITARIO, 2, MidpointRounding.AwayFromZero).ToString & STRINGA
        ' Cell 9 keeps the price to three decimals, alongside the two-decimal copy in cell 4.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(PREZZOUNITARIO, 3, MidpointRounding.AwayFromZero).ToString & STRINGA

        ' A rate of "0" stores a numeric 0 in cell 6, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text

        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then

            STRINGA = ""

        Else

            STRINGA = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * CDbl(TextBox14.Text) & STRINGA

        ' Cell 5 becomes quantity times unit price, worked out late-bound from the cell values.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        TOTREALE = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then


            PREZZOUNITARIO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            SCONTONUM100 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            NUMEROSCONTI100 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            IVAPerc4 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value

            'sottototale 
            TOTREALE = Math.Round((PREZZOUNITARIO * NUMEROSCONTI100) - (SCONTONUM100), 2, MidpointRounding.AwayFromZero)

            totaleNettoPrevMod100 = Math.Round(TOTREALE * (IVAPerc4 / 100), 2, MidpointRounding.AwayFromZero) 'COMPARE SOLO NEL SOTTOTOTALE(2) PER APPROSSIMAZIONI STRANE...

            ' Cell 8 is the price with the rate added, times quantity, minus the discount: price
            ' 10, rate 22, quantity 3 and discount 1,5 give (10 + 2,2) * 3 - 1,5 = 35,1.
            LORDOIVAMOD100 = Math.Round(((PREZZOUNITARIO + (PREZZOUNITARIO * (IVAPerc4 / 100))) * NUMEROSCONTI100) - SCONTONUM100, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = LORDOIVAMOD100

        Else

            Double.TryParse(TextBox12.Text, PREZZOUNITARIO)
            PREZZOUNITARIO = Math.Round(PREZZOUNITARIO, 3, MidpointRounding.AwayFromZero)
            ' Without a discount, price 10 at rate 22 and quantity 3 give (10 + 2,2) * 3 = 36,6.
            ' Exit Sub then skips the error block.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round((PREZZOUNITARIO + ((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100#) - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)))) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
            Exit Sub

        End If
deshestr:

        ' The discount branch reaches this label without any error, so this check keeps the
        ' message and log entry to real failures.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sw As StreamWriter
            sw = File.AppendText(Application.StartupPath & "\Error.log")
            ' Each entry records day/month/year, hour:minute, the error number, Err.Erl, the form
            ' name and the description.
            sw.WriteLine(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            sw.Close()
        End If

    End Sub

    ''' <summary>
    ''' Looks up CONTENUTO for the selected ComboBox6 entry with a parameterized OleDb query and
    ''' shows it in TextBox13. Finally closes the reader and the shared connection, even if the
    ''' connection was already open before this handler ran.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim QUALEAR As String = ComboBox6.Text
        Dim strsql As Object = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        Dim strselect As New OleDb.OleDbCommand(strsql, objConnection)
        strselect.Parameters.AddWithValue("?", QUALEAR)
        Dim strrsr As OleDb.OleDbDataReader = Nothing
        Try
            strrsr = strselect.ExecuteReader()
            ' The result of Read is not checked, so when no row matches, Item(0) throws; the
            ' Finally block still runs.
            strrsr.Read()
            TextBox13.Text = strrsr.Item(0).ToString

        Finally
            If strrsr IsNot Nothing Then strrsr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try

    End Sub

    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        ' Clicking an empty grid explains that rows are added through the fields below and the
        ' "inserisci riga" button.
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If
    End Sub
End Class
