' Issues an immediate receipt from this form: Button2 checks the recipient's tax identifiers and
' address fields, calls emettifattura, offers two printed copies, then queries the Anagrafica
' table through ControlloSeInAnagrafica and can open InsCliente prefilled from this form's fields
' before resetting the form. Button4 and Button9 work on the line being entered: Button4 turns a
' VAT-inclusive price into a net one, and Button9 decides whether Button5 may be used. Button10
' applies an edit to a grid row, recomputes totals and then pads the comma-decimal strings in all
' three grids. Database access uses the shared objConnection, which ControlloSeInAnagrafica opens
' and closes itself.
Imports System.Data.OleDb
Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' At least one of TextBox8 (matched against Piva) or TextBox9 (matched against
        ' CodiceFiscale) must be filled; the same two values drive the Anagrafica lookup later.
        If TextBox8.Text = "" And TextBox9.Text = "" Then
            MsgBox("Per poter procedere è necessario inserire almeno un dato tra Partita IVA e Codice Fiscale del destinatario.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Immediata = 1
        ' And binds tighter than Or, so this needs grid rows, ComboBox4, and either TextBox20
        ' alone or both TextBox19 and TextBox21; with TextBox20 empty, TextBox19 filled and
        ' TextBox21 empty, it is rejected.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            emettifattura()

            MsgBox("Rivevuta Fiscale emessa")
            richiedistampa()
            ' The lookup and prefill come before the reset calls at the end, while the text boxes
            ' still hold the data of the receipt just issued.
            If ControlloSeInAnagrafica() = False Then
                If MsgBox("Il Destinatario non è presente in Anagrafica." & vbCrLf & "Oppure è presente ma NON con questi dati di Partita IVA o CodiceFiscale." & vbCrLf & "Si desidera Inserirlo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    InsCliente.MdiParent = Principale
                    InsCliente.Show()
                    InsCliente.TextBox1.Text = TextBox20.Text
                    InsCliente.TextBox2.Text = TextBox19.Text
                    InsCliente.TextBox3.Text = TextBox21.Text
                    InsCliente.TextBox8.Text = TextBox3.Text
                    InsCliente.TextBox5.Text = TextBox22.Text

                    ' The street gets a "Via " prefix only when CheckBox1 is ticked; otherwise
                    ' TextBox4 is copied as is.
                    Dim appoggioVia As String = ""
                    If CheckBox1.Checked = True Then
                        appoggioVia = "Via "
                    End If
                    InsCliente.TextBox9.Text = appoggioVia & TextBox4.Text

                    InsCliente.TextBox10.Text = TextBox5.Text
                    InsCliente.TextBox11.Text = TextBox7.Text
                    InsCliente.TextBox12.Text = TextBox18.Text
                    InsCliente.TextBox7.Text = TextBox8.Text
                    InsCliente.TextBox4.Text = TextBox9.Text

                    MsgBox("Controllare i dati e procedere con il Salvataggio.", MsgBoxStyle.Information)
                End If
            End If

            ' These run once per issued receipt, whether or not the recipient was found or added.
            cancellatutto()
            riempicomboclienti()
            numerofattura()

        Else
            MsgBox("Dati insufficienti per emettere la Rivevuta Fiscale!!!", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Counts rows whose Piva equals TextBox8 and, separately, rows whose CodiceFiscale equals
    ''' TextBox9, and returns True if either count is positive; the &lt;&gt;'' conditions mean a
    ''' blank identifier never matches a record with an empty field.
    ''' </summary>
    Public Function ControlloSeInAnagrafica() As Boolean
        Dim sSQL As Object
        ' The connection is closed at the end whether or not it was open on entry, so callers
        ' cannot rely on it staying open.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        sSQL = "SELECT Count(*) FROM Anagrafica WHERE (Piva=? AND Piva<>'')"
        Dim objComma As New OleDb.OleDbCommand(sSQL, objConnection)
        ' OleDb parameters are bound by position, so the single ? takes this value regardless of
        ' the name given.
        objComma.Parameters.AddWithValue("?", TextBox8.Text)
        Dim objReady As OleDbDataReader = objComma.ExecuteReader()
        objReady.Read()
        Dim NumRecordPiva As Integer = objReady(0)
        objReady.Close()

        sSQL = "SELECT Count(*) FROM Anagrafica WHERE (CodiceFiscale=? AND CodiceFiscale<>'')"
        Dim objComma2 As New OleDb.OleDbCommand(sSQL, objConnection)
        objComma2.Parameters.AddWithValue("?", TextBox9.Text)
        Dim objReady2 As OleDbDataReader = objComma2.ExecuteReader()
        objReady2.Read()
        Dim NumRecordCodFisc As Integer = objReady2(0)
        objReady2.Close()


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If NumRecordPiva > 0 Or NumRecordCodFisc > 0 Then 'SONO PRESENTI DELLE OCCORRENZE IDENTICHE
            ControlloSeInAnagrafica = True
        Else
            ControlloSeInAnagrafica = False
        End If
    End Function

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Text converts implicitly to Double, so non-numeric text in TextBox12 raises an exception
        ' before anything changes.
        Dim Lordo As Double = TextBox12.Text
        Dim Iva As Integer
        ' ComboBox3 is matched against the four rates on Principale; if none match, Iva stays 0
        ' and the price is unchanged.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                Iva = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                Iva = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                Iva = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                Iva = CInt(Principale.IVA4.Text)
        End Select

        Dim Netto As Double
        ' Removes VAT from a gross price: TextBox12 at 122 with a 22 rate gives 122 / 1.22 = 100.
        Netto = Lordo / (1.0 + (Iva / 100.0))

        Math.Round(Netto, 2, MidpointRounding.AwayFromZero)

        ' The net value is written back with three decimals; disabling Button4 stops the division
        ' from being applied again to an already net price.
        TextBox12.Text = Math.Round(Netto, 3, MidpointRounding.AwayFromZero)
        Button4.Enabled = False
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim IVA As Integer
        Dim Sconto As Double = TextBox14.Text
        Dim Netto As Double = TextBox10.Text
        Dim Lordo As Double = TextBox12.Text
        ' Co is TextBox12 times TextBox10 times TextBox14 percent, rounded to two decimals, and
        ' replaces TextBox14: 10, 2 and 50 give 10.
        Dim Co As Double = Math.Round(Lordo * Netto / 100.0 * Sconto, 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = Co
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                IVA = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                IVA = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                IVA = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                IVA = CInt(Principale.IVA4.Text)
        End Select
        ' TOT1 is Co plus its VAT, TOT2 the plain product of TextBox12 and TextBox10; continuing
        ' the example with a 22 rate, TOT1 is 12.2 and TOT2 is 20.
        Dim TOT1 As Double = CDbl(TextBox14.Text) * 1.0 + CDbl(TextBox14.Text) * 1.0 / 100.0 * IVA
        Dim TOT2 As Double = CDbl(TextBox12.Text) * 1.0 * CDbl(TextBox10.Text)
        ' Not applies before Or, so the test reduces to TOT1 <= TOT2; Button5 is enabled in the
        ' example, and a larger TOT1 disables it.
        If Not TOT1 > TOT2 Or TOT1 = TOT2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' TextBox14 now holds the computed amount, so a second click would start from that instead
        ' of the original input.
        Button9.Enabled = False
    End Sub

    Private Sub richiedistampa()
        If MsgBox("Si desidera stampare 2 copie della Rivevuta Fiscale appena emessa?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' An empty grid counts as one page with no rows, since the formula below would give 0
            ' pages for 0 rows.
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Pages hold 20 rows; subtracting 0.01 before truncating rounds up except on exact
                ' multiples: 20 rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1

            'STAMPO SENZA PREVIEW
            PrintPreviewDialog1.Document.Print()
            ' The second call sends another identical copy straight to the printer; the preview
            ' dialog only carries the document and is never shown.
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click


        ' By precedence, Button6 is enabled when Button3 is enabled with ComboBox4 filled, or when
        ' TextBox20 is filled, or when TextBox21 and TextBox19 are both filled, the last two
        ' regardless of Button3.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or ((TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "")) Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The row is changed first, totals are recomputed from it, and only then are the displayed
        ' strings padded.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub
    ''' <summary>
    ''' Pads comma-decimal strings to two places in cells 4, 5, 7 and 8 of the current DataGridView1
    ''' row, in DataGridView2 rows 0 to 3 except column 1, and in DataGridView3 row 0; it needs a
    ''' current row and at least four DataGridView2 rows.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim appoggio As String
        Dim TOTALE As Object = ""

        '*** PREZZO UNITARIO ***
        appoggio = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        ' With exactly one comma, "12,5" gets "0", "12," gets "00" and "12,345" is left alone;
        ' with no comma or several, ",00" is appended, so "12" becomes "12,00".
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = (appoggio.Length - 2) Then
                TOTALE = "0"
            ElseIf appoggio.LastIndexOf(",") = (appoggio.Length - 1) Then
                TOTALE = "00"
            Else
                TOTALE = ""
            End If
        Else
            TOTALE = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = appoggio & TOTALE

        '*** SCONTO PRODOTTO ***
        appoggio = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        TOTALE = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = (appoggio.Length - 2) Then
                TOTALE = "0"
            ElseIf appoggio.LastIndexOf(",") = (appoggio.Length - 1) Then
                TOTALE = "00"
            Else
                TOTALE = ""
            End If
        Else
            TOTALE = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = appoggio & TOTALE

        '*** TOTALE PRODOTTO ***
        appoggio = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        TOTALE = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = (appoggio.Length - 2) Then
                TOTALE = "0"
            ElseIf appoggio.LastIndexOf(",") = (appoggio.Length - 1) Then
                TOTALE = "00"
            Else
                TOTALE = ""
            End If
        Else
            TOTALE = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = appoggio & TOTALE

        '*** TOTALE PRODOTTO (SCONTATO) ***
        appoggio = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        TOTALE = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = (appoggio.Length - 2) Then
                TOTALE = "0"
            ElseIf appoggio.LastIndexOf(",") = (appoggio.Length - 1) Then
                TOTALE = "00"
            Else
                TOTALE = ""
            End If
        Else
            TOTALE = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = appoggio & TOTALE

        appoggio = ""
        ' Same padding rule for each cell of the fixed 4 by 4 block, skipping column 1.
        For riga As Integer = 0 To 3
            For colonna As Integer = 0 To 3
                If colonna <> 1 Then
                    appoggio = DataGridView2.Rows(riga).Cells(colonna).Value
                    TOTALE = ""
                    If UBound(Split(appoggio, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = (appoggio.Length - 2) Then
                            TOTALE = "0"
                        ElseIf appoggio.LastIndexOf(",") = (appoggio.Length - 1) Then
                            TOTALE = "00"
                        Else
                            TOTALE = ""
                        End If
                    Else
                        TOTALE = ",00"
                    End If
                    DataGridView2.Rows(riga).Cells(colonna).Value = appoggio & TOTALE
                End If
            Next
        Next
        appoggio = ""
        For colonna As Integer = 0 To 1
            appoggio = DataGridView3.Rows(0).Cells(colonna).Value
            TOTALE = ""
            If UBound(Split(appoggio, ",")) = 1 Then
                If appoggio.LastIndexOf(",") = (appoggio.Length - 2) Then
                    TOTALE = "0"
                ElseIf appoggio.LastIndexOf(",") = (appoggio.Length - 1) Then
                    TOTALE = "00"
                Else
                    TOTALE = ""
                End If
            Else
                TOTALE = ",00"
            End If
            DataGridView3.Rows(0).Cells(colonna).Value = appoggio & TOTALE
        Next
    End Sub
End Class
