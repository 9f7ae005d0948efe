' Issues an invoice straight from the insert form, prints it, and maintains the edit controls
' around that step. Each query method opens the shared objConnection only if it is closed and
' closes it when done, so the connection ends closed even if a caller had opened it. Button2_Click
' checks the recipient data, sets Immediata, emits the invoice, asks about printing and then
' either resets the form or closes it. The other handlers remove VAT from a price, check a
' discount, and pad comma-decimal strings in the grids after a row is changed. richiedistampa sets
' the page and line counters before calling Print.
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When checked, "Via " is put before TextBox4's street text when the recipient is copied into
    ''' InsCliente.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox


    ''' <summary>
    ''' Rebuilds ComboBox8 from the highest-ID row of SistemaTSOpzioni. The table is counted first
    ''' so that Read and Item are never called on an empty result.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()

        ComboBox8.Items.Clear()
        Dim conto As Integer
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SqlString As String = "SELECT count(*) FROM SistemaTSOpzioni"
        Dim mycommand As New OleDb.OleDbCommand(SqlString, objConnection)
        Dim dr As OleDbDataReader
        dr = mycommand.ExecuteReader
        dr.Read()
        conto = dr.Item(0)
        dr.Close()
        ' With no option rows, the combo is left cleared, not even with the blank entry, and the
        ' connection is closed.
        If conto = 0 Then
            objConnection.Close()
            Exit Sub
        End If
        ' Descending ID order makes the single Read below return the newest options row.
        SqlString = "SELECT * FROM SistemaTSOpzioni Order By ID Desc"
        Dim mycommand1 As New OleDb.OleDbCommand(SqlString, objConnection)
        Dim dr1 As OleDbDataReader
        dr1 = mycommand1.ExecuteReader

        dr1.Read()

        ' The blank entry always comes first, so there is a choice meaning no expense type.
        ComboBox8.Items.Add("  ")
        ' Each flag column equal to 1 adds its code, with column 12 checked ahead of columns 1 to
        ' 11. Example: if only columns 6 and 9 hold 1, the list is blank, AD, CT.
        If dr1.Item(12) = 1 Then ComboBox8.Items.Add("AA")
        If dr1.Item(1) = 1 Then ComboBox8.Items.Add("TK")
        If dr1.Item(2) = 1 Then ComboBox8.Items.Add("FC")
        If dr1.Item(3) = 1 Then ComboBox8.Items.Add("FV")
        If dr1.Item(4) = 1 Then ComboBox8.Items.Add("SV")
        If dr1.Item(5) = 1 Then ComboBox8.Items.Add("SP")
        If dr1.Item(6) = 1 Then ComboBox8.Items.Add("AD")
        If dr1.Item(7) = 1 Then ComboBox8.Items.Add("AS")
        If dr1.Item(8) = 1 Then ComboBox8.Items.Add("SR")
        If dr1.Item(9) = 1 Then ComboBox8.Items.Add("CT")
        If dr1.Item(10) = 1 Then ComboBox8.Items.Add("PI")
        If dr1.Item(11) = 1 Then ComboBox8.Items.Add("IC")
        dr1.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Tries to make AD the default. The Catch selects the blank entry only if this assignment
        ' throws.
        Try
            ComboBox8.SelectedItem = "AD"
        Catch ex As Exception
            ComboBox8.SelectedItem = "  "
        End Try
    End Sub
    ''' <summary>
    ''' At least one of TextBox8 or TextBox9 (VAT number or tax code, per the message) must be
    ''' filled before anything is emitted.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If TextBox8.Text = "" And TextBox9.Text = "" Then
            MsgBox("Per poter procedere è necessario inserire almeno un dato tra Partita IVA e Codice Fiscale del destinatario.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Immediata is set before emettifattura runs, so the emission sees the immediate mode.
        Immediata = 1
        ' In VB, And binds tighter than Or, so the middle group passes when TextBox20 is filled,
        ' or when TextBox19 and TextBox21 are both filled. The grid must also have rows and
        ' ComboBox4 must not be empty.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            ' A False result from emettifattura ends the handler with no confirmation and no
            ' printing.
            If Not emettifattura() Then Exit Sub
            ' A nonzero TextBoxFOL in Principale selects the online path, which uploads the
            ' invoice here and closes the form further down.
            If Principale.TextBoxFOL.Text <> 0 Then UpFatturaOnLine()
            MsgBox("Fattura emessa")
            richiedistampa()

            ' Only after a fixed cutoff day does the user get the hint about converting the
            ' invoice, plus a second hint when Principale.TextBox7 is not "SI".
            If Date.Compare(Date.Today, "31/12/2018") > 0 Then
                MsgBox("Per Convertire il documento in Fattura Elettronica (PR) andare in 'Lista Fatture'.", 64)
                If Principale.TextBox7.Text <> "SI" Then
                    MsgBox("Per Generare il file xml è necessario acquistare il modulo Fatturazione Plus.", 64)
                End If
            End If

            ' Only in offline mode does the user get the offer to add the recipient, and only
            ' offline is the form reset for the next invoice.
            If Principale.TextBoxFOL.Text = 0 Then
                Dim r As DialogResult
                If ControlloSeInAnagrafica() = False Then
                    r = MsgBox("Il Destinatario non è presente in Anagrafica." & vbCrLf & "Oppure è presente ma NON con questi dati di Partita IVA o CodiceFiscale." & vbCrLf & "Si desidera Inserirlo?", vbYesNo)
                    If r = vbYes Then
                        ' The recipient fields are copied after Show, so the user can check them
                        ' in InsCliente and save from there.
                        InsCliente.MdiParent = Principale
                        InsCliente.Show()
                        InsCliente.TextBox1.Text = TextBox20.Text
                        InsCliente.TextBox2.Text = TextBox19.Text
                        InsCliente.TextBox3.Text = TextBox21.Text
                        InsCliente.TextBox8.Text = TextBox3.Text
                        InsCliente.TextBox5.Text = TextBox22.Text
                        Dim strviacliente As String = ""
                        If CheckBox1.Checked = True Then strviacliente = "Via "
                        InsCliente.TextBox9.Text = strviacliente & TextBox4.Text
                        InsCliente.TextBox10.Text = TextBox5.Text
                        InsCliente.TextBox11.Text = TextBox7.Text
                        InsCliente.TextBox12.Text = TextBox18.Text
                        InsCliente.TextBox7.Text = TextBox8.Text
                        InsCliente.TextBox4.Text = TextBox9.Text
                        MsgBox("Controllare i dati e procedere con il Salvataggio.", 64)
                    End If
                End If
            Else
                ' Unlocks online invoices only when neither ModFattura nor DelFattura is open.
                ' Then the form closes, skipping the reset.
                If ModFattura.Visible = False And DelFattura.Visible = False Then
                    SbloccaFattureOnline()
                End If
                Close()
                Exit Sub
            End If
            ' Reset order: clear the fields, reload the customer list, then get the next invoice
            ' number.
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere la Fattura!!!", MsgBoxStyle.Critical)

        End If

    End Sub

    ''' <summary>
    ''' Runs two separate counts on Anagrafica and returns True if either the VAT number or the tax
    ''' code matches a row.
    ''' </summary>
    Function ControlloSeInAnagrafica() As Boolean
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The <>'' guard stops an empty TextBox8 from matching rows whose Piva is empty. The
        ' tax-code query uses the same guard.
        Dim SqlString = "SELECT Count(*) FROM Anagrafica WHERE (Piva=? AND Piva<>'')"
        Dim mycommand As New OleDb.OleDbCommand(SqlString, objConnection)
        ' OleDb binds "?" parameters by position, so the name given here has no effect.
        mycommand.Parameters.AddWithValue("?", TextBox8.Text)
        Dim dr As OleDbDataReader
        dr = mycommand.ExecuteReader
        dr.Read()
        Dim contapiva As Integer = dr.Item(0)
        dr.Close()

        SqlString = "SELECT Count(*) FROM Anagrafica WHERE (CodiceFiscale=? AND CodiceFiscale<>'')"

        Dim mycommand1 As New OleDb.OleDbCommand(SqlString, objConnection)
        mycommand1.Parameters.AddWithValue("?", TextBox9.Text)
        Dim dr1 As OleDbDataReader
        dr1 = mycommand1.ExecuteReader
        dr1.Read()
        Dim contacodfis As Integer = dr1.Item(0)
        dr1.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If contapiva > 0 Or contacodfis > 0 Then
            Return (True)
        End If
        Return (False)
    End Function

    ''' <summary>
    ''' Removes VAT from the gross price in TextBox12, using the ComboBox3 rate if it equals one of
    ''' Principale's four rates. If none match, IVAOK stays 0 and the price is unchanged. Example:
    ''' 122 at 22 gives 122 / 1.22 = 100.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim MYA As Double
        Dim TOTVA As Double
        Dim IVAOK As Integer
        Dim MYIVA As String
        MYA = TextBox12.Text
        MYIVA = ComboBox3.Text
        'controllo IVA
        If MYIVA = Principale.IVA1.Text Then
            IVAOK = Principale.IVA1.Text
        ElseIf MYIVA = Principale.IVA2.Text Then
            IVAOK = Principale.IVA2.Text
        ElseIf MYIVA = Principale.IVA3.Text Then
            IVAOK = Principale.IVA3.Text
        ElseIf MYIVA = Principale.IVA4.Text Then
            IVAOK = Principale.IVA4.Text
        End If
        ' FINE controllo IVA
        MYA = MYA / (1 + (IVAOK / 100))
        Math.Round(MYA, 2, MidpointRounding.AwayFromZero)

        ' The result is written back rounded to three decimals, away from zero.
        TextBox12.Text = Math.Round(MYA, 3, MidpointRounding.AwayFromZero)
        ' Disabling the button stops VAT from being removed a second time from the same price.
        Button4.Enabled = False
    End Sub

    ''' <summary>
    ''' Replaces TextBox14 with TextBox12 × TextBox10 / 100 × TextBox14, rounded to two decimals. It
    ''' then adds VAT to that amount and compares it with TextBox12 × TextBox10.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim TOTFINE As Double
        Dim MYQ As Double
        Dim MYS As Double
        Dim MYA As Double
        Dim MYB As Double
        Dim TOTVA As Double
        Dim TOTVASCONTO As Double
        Dim IVAOK As Integer
        Dim MYIVA As String


        MYQ = TextBox14.Text
        MYS = TextBox10.Text
        MYA = TextBox12.Text
        MYB = MYA
        ' Example: TextBox12 = 100, TextBox10 = 10 and TextBox14 = 2 give 100 × 10 / 100 × 2 = 20.
        TOTVA = MYB * MYS / 100 * MYQ
        TOTVA = Math.Round(TOTVA, 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = TOTVA

        MYIVA = ComboBox3.Text
        'controllo IVA
        If MYIVA = Principale.IVA1.Text Then
            IVAOK = Principale.IVA1.Text
        ElseIf MYIVA = Principale.IVA2.Text Then
            IVAOK = Principale.IVA2.Text
        ElseIf MYIVA = Principale.IVA3.Text Then
            IVAOK = Principale.IVA3.Text
        ElseIf MYIVA = Principale.IVA4.Text Then
            IVAOK = Principale.IVA4.Text
        End If
        ' FINE controllo IVA
        TOTVASCONTO = CDbl(TextBox14.Text) * 1 + CDbl(TextBox14.Text) * 1 / 100 * IVAOK
        TOTFINE = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        ' Not binds tighter than Or, so Button5 is enabled exactly when TOTVASCONTO ≤ TOTFINE.
        ' Continuing the example at 22%: 20 + 4.4 = 24.4 against 100 × 10 = 1000, so it is
        ' enabled.
        If Not TOTVASCONTO > TOTFINE Or TOTVASCONTO = TOTFINE Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Button9.Enabled = False
    End Sub
    ''' <summary>
    ''' On Yes, sends two copies by calling Print twice. The MaxLength of TextBox11 picks the
    ''' document: 36 selects PrintDocument2, anything else selects PrintDocument1.
    ''' </summary>
    Private Sub richiedistampa()
        Dim MSG As Integer = 0
        MSG = MsgBox("Si desidera stampare 2 copie della fattura appena emessa?", vbYesNo)
        If MSG = vbYes Then
            If TextBox11.MaxLength = 36 Then
                ' Int(1 + rows / 20 - 0.01) keeps exact multiples from gaining a page. 20 rows
                ' give Int(1.99) = 1 and 21 rows give Int(2.04) = 2.
                If DataGridView1.Rows.Count = 0 Then NumPagine = 1 : NumeroRighe = 0 Else NumeroRighe = DataGridView1.Rows.Count : NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
                PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
                ' The printer name from Principale.TextBox8 is applied before each Print when it
                ' is set. Otherwise the document keeps its existing printer settings.
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.Document.Print()
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.Document.Print()
            Else
                ' These module-level counters are cleared before PrintDocument1 prints, so earlier
                ' print jobs leave no position behind.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0

                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1 : NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    For i As Integer = 0 To DataGridView1.Rows.Count - 1
                        ' Each row takes (length - 1) \ 35 + 1 printed lines for its column 3 text.
                        ' For example, 70 characters count as 2 lines and 34 characters as 1.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows.Item(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next i
                    ' If every row fits on one line, a page holds 20 rows, otherwise 14. Example:
                    ' texts of 10, 70 and 5 characters give 1 + 2 + 1 = 4 lines, which is not 3,
                    ' so 14 per page and Int(1 + 4 / 14 - 0.01) = 1 page.
                    If NumeroRighe = DataGridView1.Rows.Count Then RigheAssegnatePerPagina = 20 Else RigheAssegnatePerPagina = 14

                    NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
                End If
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1
                ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
                PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.Document.Print()
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.Document.Print()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Enables Button6 when Button3 is enabled and ComboBox4 is filled, or when TextBox20 is
    ''' filled, or when TextBox21 and TextBox19 are both filled (And binds before Or).
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False

        End If
        ' The decimal padding runs after the totals are updated, so it formats whatever values
        ' that update wrote.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        ' Hiding Button10 ends edit mode for the row.
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals. Each rule is worked on one value: "12,5" becomes
    ''' "12,50", "12," becomes "12,00", and "12" becomes "12,00". "12,345" is left unchanged. A
    ''' string with two commas also gets ",00" appended, because only exactly one comma leads to the
    ''' digit checks.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim decimali = ""
        ' Works on the current row of DataGridView1 and reads its cells 4, 5, 7 and 8 as strings,
        ' so a current row must exist.
        Dim numeros As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim result1() As String
        result1 = Split(numeros, ",")

        ' UBound = 1 means exactly one comma. LastIndexOf then tells how many characters follow
        ' it.
        If UBound(result1) = 1 Then

            If numeros.LastIndexOf(",") = numeros.Length - 2 Then
                decimali = "0"
            ElseIf numeros.LastIndexOf(",") = numeros.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If

        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = numeros & decimali


        Dim numeros2 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        decimali = ""
        Dim result2() As String
        result2 = Split(numeros2, ",")
        If UBound(result2) = 1 Then

            If numeros2.LastIndexOf(",") = numeros2.Length - 2 Then
                decimali = "0"
            ElseIf numeros2.LastIndexOf(",") = numeros2.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If

        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = numeros2 & decimali


        Dim numeros3 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        decimali = ""
        Dim result3() As String
        result3 = Split(numeros3, ",")
        If UBound(result3) = 1 Then

            If numeros3.LastIndexOf(",") = numeros3.Length - 2 Then
                decimali = "0"
            ElseIf numeros3.LastIndexOf(",") = numeros3.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If

        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = numeros3 & decimali

        Dim numeros4 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        decimali = ""
        Dim result4() As String
        result4 = Split(numeros4, ",")
        If UBound(result4) = 1 Then

            If numeros4.LastIndexOf(",") = numeros4.Length - 2 Then
                decimali = "0"
            ElseIf numeros4.LastIndexOf(",") = numeros4.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If

        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = numeros4 & decimali

        ' Pads rows 0 to 3 of DataGridView2 in columns 0, 2 and 3, skipping column 1, so that grid
        ' needs at least four rows.
        Dim numerobase As String = ""
        Dim r As Integer = 0
        Dim c As Integer
        Do
            c = 0
            Do

                If c <> 1 Then
                    numerobase = DataGridView2.Rows(r).Cells(c).Value
                    decimali = ""
                    Dim result5() As String
                    result5 = Split(numerobase, ",")
                    If UBound(result5) = 1 Then
                        If numerobase.LastIndexOf(",") = numerobase.Length - 2 Then
                            decimali = "0"
                        ElseIf numerobase.LastIndexOf(",") = numerobase.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If

                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(r).Cells(c).Value = numerobase & decimali
                End If
                c = c + 1

            Loop Until c > 3
            r = r + 1
        Loop Until r > 3

        'solo le prime 2 colonne
        numerobase = ""
        c = 0
        Do

            ' Only row 0 of DataGridView3 is padded.
            numerobase = DataGridView3.Rows(0).Cells(c).Value
            decimali = ""
            Dim result5() As String
            result5 = Split(numerobase, ",")
            If UBound(result5) = 1 Then
                If numerobase.LastIndexOf(",") = numerobase.Length - 2 Then
                    decimali = "0"
                ElseIf numerobase.LastIndexOf(",") = numerobase.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If

            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(c).Value = numerobase & decimali

            c = c + 1

        Loop Until c > 1
    End Sub

End Class
