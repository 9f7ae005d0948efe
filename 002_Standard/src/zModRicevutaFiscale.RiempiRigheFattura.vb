' Loads a saved record from the RicevuteFiscali tables into this form and keeps some form controls
' consistent while the user edits. Both loaders first turn the number and year in ComboBox7 and
' ComboBox1 into a record ID, then read rows keyed by that ID through the shared objConnection,
' which they open when closed and close again on success or error. The line loader fills
' DataGridView1, adds each line into one of four per-rate rows of DataGridView2 and into the
' totals row of DataGridView3, and then pads the shown amounts to two comma decimals. The
' remaining handlers switch buttons and radio buttons on or off, convert a gross amount to net,
' and cap the day of the month.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three queries in order: the record ID, the count of its lines, then the lines
    ''' themselves. The count adds that many grid rows and sets how many times the reader loop runs.
    ''' </summary>
    Private Sub riempirighefattura()
        ' Any runtime failure jumps to err_eh, which closes the connection and logs the error.
        ' Grid rows and totals already written stay as they are.
        On Error GoTo err_eh
        Dim Command1 As New MySqlCommand ' creazione nuovo comando
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() 'attivazione connessione
        Command1.Connection = objConnection 'collegamento connessione
        Dim stringasql As String
        Dim ID As Integer
        stringasql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim Command4 As New MySqlCommand(stringasql, objConnection)
        Command4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Command4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim Reader4 As MySqlDataReader
        Reader4 = Command4.ExecuteReader 'effettua la ricerca e la salva nel Reader
        Reader4.Read() 'legge il Reader
        ' If no record matches the number and year, Read returns False and reading Item(0) raises
        ' an error, which err_eh handles.
        ID = Reader4.Item(0)
        ' The reader has to be closed before the next command runs, because the MySQL connector
        ' allows only one open reader per connection.
        Reader4.Close()
        Dim FIVA As Double
        FIVA = 0
        Dim Righe As Integer
        stringasql = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=@Fattura"
        Dim Command As New MySqlCommand(stringasql, objConnection)
        Command.Parameters.AddWithValue("@Fattura", ID)
        Dim Reader As MySqlDataReader
        Reader = Command.ExecuteReader 'effettua la ricerca e la salva nel Reader
        Reader.Read() 'legge il Reader
        Righe = Reader.Item(0)
        Reader.Close()
        If Righe > 0 Then
            ' Rows are then written at indices 0 to Righe-1, so DataGridView1 is expected to be
            ' empty on entry.
            DataGridView1.Rows.Add(Righe)
            stringasql = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=@Fattura"
            Dim Command1_1 As New MySqlCommand(stringasql, objConnection)
            Command1_1.Parameters.AddWithValue("@Fattura", ID)
            Dim Reader1_1 As MySqlDataReader
            Reader1_1 = Command1_1.ExecuteReader() 'effettua la ricerca e la salva nel Reader
            Dim i, val As Integer
            Dim cambq, PrezzoTmp, TotPrec, TotSc, tmpVal As Double
            Dim IndexFIVA As Integer
            For i = 0 To Righe - 1 Step 1
                Reader1_1.Read()
                DataGridView1.Item(0, i).Value = Reader1_1.Item(3).ToString
                DataGridView1.Item(1, i).Value = Reader1_1.Item(4).ToString
                DataGridView1.Item(2, i).Value = Reader1_1.Item(8).ToString
                DataGridView1.Item(3, i).Value = Reader1_1.Item(2).ToString
                DataGridView1.Item(9, i).Value = Reader1_1.Item(9).ToString
                ' The value is converted from text to Double, so the result depends on the current
                ' culture's decimal separator.
                cambq = Reader1_1.Item(9).ToString
                TotPrec = Reader1_1.Item(9).ToString
                ' Column 4 shows field 9 rounded to two decimals away from zero, so 2.345 becomes
                ' 2.35.
                DataGridView1.Item(4, i).Value = Math.Round(cambq, 2, MidpointRounding.AwayFromZero)
                ' Column 5 is field 4 times field 9, for example 3 × 2.5 = 7.5, which is later
                ' padded to "7,50".
                cambq = Reader1_1.Item(4) * Reader1_1.Item(9)
                DataGridView1.Item(5, i).Value = Math.Round(cambq, 2, MidpointRounding.AwayFromZero)
                ' Field 6 is a fraction that is shown as a percentage, so 0.22 is shown as 22.
                ' FIVA keeps the raw fraction for the net calculations below.
                If Reader1_1.Item(6) = 0 Then
                    DataGridView1.Item(6, i).Value = "0"
                    FIVA = 0
                Else
                    DataGridView1.Item(6, i).Value = Reader1_1.Item(6) * 100
                    FIVA = Reader1_1.Item(6)
                End If
                DataGridView1.Item(7, i).Value = Reader1_1.Item(7)
                cambq = ((Reader1_1.Item(4) * Reader1_1.Item(5)) - Reader1_1.Item(7)) + (((Reader1_1.Item(4) * Reader1_1.Item(5)) - Reader1_1.Item(7)) * Reader1_1.Item(6))
                ' When a discount is present, the net is computed once on the whole line.
                If CDbl(DataGridView1.Item(7, i).Value) <> 0 Then
                    PrezzoTmp = TotPrec
                    TotSc = DataGridView1.Item(7, i).Value
                    tmpVal = DataGridView1.Item(1, i).Value
                    ' val is an Integer, so FIVA*100 is rounded to a whole number; 0.22*100 gives
                    ' 22.
                    val = FIVA * 100
                    Dim tmp1, tmp As Double
                    tmp1 = Math.Round((PrezzoTmp * tmpVal) - TotSc, 2, MidpointRounding.AwayFromZero)
                    tmp = Math.Round(tmp1 * val / 100, 2, MidpointRounding.AwayFromZero)
                    Dim NettoUnitario As Object
                    ' net = round((P + (P - S/q)·val/100)·q - S, 2). With P=10, q=2, S=4 and
                    ' val=22: 10 - 2 = 8, 8·0.22 = 1.76, (10 + 1.76)·2 = 23.52, and 23.52 - 4 =
                    ' 19.52.
                    NettoUnitario = Math.Round((((PrezzoTmp) + ((PrezzoTmp - (TotSc / tmpVal)) * val / 100)) * tmpVal) - TotSc, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Item(8, i).Value = NettoUnitario
                Else
                    val = FIVA * 100
                    ' Without a discount, the per-unit gross is rounded before it is multiplied by
                    ' the quantity: P=10, val=22, q=3 gives round(12.2)·3 = 36.6.
                    DataGridView1.Item(8, i).Value = Math.Round(((TotPrec) + ((TotPrec) * (val / 100))) - DataGridView1.Item(7, i).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Item(1, i).Value
                End If
                'se non è stata applicato lo sconto devo lasciare il netto qui
                Dim x As Integer
                x = 0
                ' The percentage text in column 6 picks the summary row of DataGridView2, tested
                ' against FIVA1 to FIVA4 in that order. If nothing matches, x stays 0 and the line
                ' is added to the first row.
                Select Case DataGridView1.Item(6, i).Value.ToString
                    Case FIVA1
                        x = 0
                        IndexFIVA = FIVA1
                    Case FIVA2
                        x = 1
                        IndexFIVA = FIVA2
                    Case FIVA3
                        x = 2
                        IndexFIVA = FIVA3
                    Case FIVA4
                        x = 3
                        IndexFIVA = FIVA4
                End Select
                ' The line cells are still numbers here, because sistemadecimaliLOAD pads this row
                ' only after the sums. The late-bound addition therefore turns any summary text
                ' padded on earlier passes back into a number.
                DataGridView2.Item(0, x).Value = (DataGridView2.Item(0, x).Value + DataGridView1.Item(5, i).Value) * 1
                DataGridView2.Item(2, x).Value = DataGridView2.Item(2, x).Value + (DataGridView1.Item(7, i).Value * 1)
                DataGridView2.Item(3, x).Value = (DataGridView2.Item(3, x).Value + DataGridView1.Item(8, i).Value) * 1
                ' DataGridView3 row 0 keeps the running totals of discounts in column 0 and nets
                ' in column 1 across all lines.
                DataGridView3.Item(0, 0).Value = DataGridView3.Item(0, 0).Value + (DataGridView1.Item(7, i).Value * 1)
                DataGridView3.Item(1, 0).Value = DataGridView3.Item(1, 0).Value + (DataGridView1.Item(8, i).Value * 1)
                ' Pads row i plus every summary cell again after each line, because each addition
                ' above has just replaced their padded text with a plain number.
                Call sistemadecimaliLOAD(i)
            Next i
            Reader1_1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
err_eh:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' Appends day/month/year, hour:minute, the error number and its description to Error.log
        ' in the startup folder. AppendAllText creates the file if it does not exist.
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Brings text values to exactly two comma decimals. "7,5" becomes "7,50", "7," becomes "7,00"
    ''' and "7" becomes "7,00", while "7,25" and "7,255" stay unchanged. The check only recognises a
    ''' comma, so it relies on the current culture writing numbers with a comma.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim aggiunta As Object
        aggiunta = ""
        Dim testo As String
        ' Assigning the cell value to a String formats a Double with the current culture.
        testo = DataGridView1.Item(4, riga).Value
        If UBound(Split(testo, ",")) = 1 Then
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                aggiunta = "0"
            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                aggiunta = "00"
            Else
                aggiunta = ""
            End If
        Else
            aggiunta = ",00"
        End If
        DataGridView1.Item(4, riga).Value = testo & aggiunta
        testo = DataGridView1.Item(5, riga).Value
        aggiunta = ""
        If UBound(Split(testo, ",")) = 1 Then
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                aggiunta = "0"
            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                aggiunta = "00"
            Else
                aggiunta = ""
            End If
        Else
            aggiunta = ",00"
        End If
        DataGridView1.Item(5, riga).Value = testo & aggiunta
        testo = DataGridView1.Item(7, riga).Value
        aggiunta = ""
        If UBound(Split(testo, ",")) = 1 Then
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                aggiunta = "0"
            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                aggiunta = "00"
            Else
                aggiunta = ""
            End If
        Else
            aggiunta = ",00"
        End If
        DataGridView1.Item(7, riga).Value = testo & aggiunta
        testo = DataGridView1.Item(8, riga).Value
        aggiunta = ""
        If UBound(Split(testo, ",")) = 1 Then
            If testo.LastIndexOf(",") = testo.Length - 2 Then
                aggiunta = "0"
            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                aggiunta = "00"
            Else
                aggiunta = ""
            End If
        Else
            aggiunta = ",00"
        End If
        DataGridView1.Item(8, riga).Value = testo & aggiunta
        Dim testo1 As String
        testo1 = ""
        ' Covers all four rate rows of DataGridView2, but only columns 0, 2 and 3, the ones filled
        ' by the loader. Column 1 is left as it is.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    testo1 = DataGridView2.Item(j, i).Value
                    aggiunta = ""
                    If UBound(Split(testo1, ",")) = 1 Then
                        If testo1.LastIndexOf(",") = testo1.Length - 2 Then
                            aggiunta = "0"
                        ElseIf testo1.LastIndexOf(",") = testo1.Length - 1 Then
                            aggiunta = "00"
                        Else
                            aggiunta = ""
                        End If
                    Else
                        aggiunta = ",00"
                    End If
                    DataGridView2.Item(j, i).Value = testo1 & aggiunta
                End If
            Next
        Next
        testo1 = ""
        ' Pads the two totals cells of DataGridView3.
        For j = 0 To 1
            testo1 = DataGridView3.Item(j, 0).Value
            aggiunta = ""
            If UBound(Split(testo1, ",")) = 1 Then
                If testo1.LastIndexOf(",") = testo1.Length - 2 Then
                    aggiunta = "0"
                ElseIf testo1.LastIndexOf(",") = testo1.Length - 1 Then
                    aggiunta = "00"
                Else
                    aggiunta = ""
                End If
            Else
                aggiunta = ",00"
            End If
            DataGridView3.Item(j, 0).Value = testo1 & aggiunta
        Next
    End Sub
    ''' <summary>
    ''' Uses the same ID lookup as the line loader, then reads one ClienteRicevutaFiscale row for
    ''' that ID. Its columns go to the text boxes in a fixed, non-sequential mapping; for example
    ''' Città (index 6) goes to TextBox3.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo err_eh
        Dim Command1 As New MySqlCommand ' creazione nuovo comando
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() 'attivazione connessione
        Command1.Connection = objConnection 'collegamento connessione
        Dim stringasql As String
        Dim ID As Integer
        stringasql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim Command4 As New MySqlCommand(stringasql, objConnection)
        Command4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Command4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim Reader4 As MySqlDataReader
        Reader4 = Command4.ExecuteReader 'effettua la ricerca e la salva nel Reader
        Reader4.Read() 'legge il Reader
        ID = Reader4.Item(0)
        Reader4.Close()
        ' The connection is already open at this point, so this check normally does nothing.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        stringasql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=@Fattura"
        Dim Command As New MySqlCommand(stringasql, objConnection)
        Command.Parameters.AddWithValue("@Fattura", ID)
        Dim Reader As MySqlDataReader
        Reader = Command.ExecuteReader() 'effettua la ricerca e la salva nel Reader
        ' If the record has no customer row, Read returns False and the Item access below raises
        ' an error, which err_eh handles.
        Reader.Read() 'legge il Reader
        TextBox20.Text = Reader.Item(0).ToString
        TextBox19.Text = Reader.Item(1).ToString
        TextBox21.Text = Reader.Item(2).ToString
        TextBox3.Text = Reader.Item(6).ToString
        TextBox4.Text = Reader.Item(3).ToString
        TextBox5.Text = Reader.Item(4).ToString
        TextBox7.Text = Reader.Item(5).ToString
        TextBox18.Text = Reader.Item(9).ToString
        TextBox8.Text = Reader.Item(7).ToString
        TextBox9.Text = Reader.Item(8).ToString
        TextBox22.Text = Reader.Item(10).ToString
        ' controlloradiobutton runs before the stored Intestazione is applied, because it can set
        ' Checked itself. Running it later would overwrite the loaded choice.
        controlloradiobutton()
        If Reader.Item(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        Reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
err_eh:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

    ''' <summary>
    ''' After reloading, Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Button3 is enabled exactly when ComboBox8 has text.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        Call controlloradiobutton()
    End Sub
    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        Call controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Handles three cases in order. When TextBox20, TextBox19 and TextBox21 are all filled, the
    ''' radio panel is shown. When TextBox20 is filled but one of the others is empty, the panel is
    ''' hidden and RadioButton1 is selected. Otherwise the panel is hidden and RadioButton2 is
    ''' selected.
    ''' </summary>
    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And (TextBox19.Text <> "" And TextBox21.Text <> "") Then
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

    ''' <summary>
    ''' Treats TextBox12 as an amount that includes the rate in ComboBox3 and replaces it with the
    ''' net amount: 122 at 22 gives 122/1.22 = 100. If either field is not numeric, the method exits
    ''' without changes.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim ivato As Double
        Dim percentuale As String
        Dim aliquota As Integer
        If Not IsNumeric(TextBox12.Text) Or Not IsNumeric(ComboBox3.Text) Then Exit Sub
        ivato = TextBox12.Text
        percentuale = ComboBox3.Text
        ' aliquota is an Integer, so a fractional rate in ComboBox3 is rounded to a whole number
        ' before the division.
        aliquota = ComboBox3.Text
        Dim imponibile As Double
        imponibile = ivato / (1 + (aliquota / 100))
        Math.Round(imponibile, 2, MidpointRounding.AwayFromZero)
        ' The value written back is rounded to three decimals.
        TextBox12.Text = Math.Round(imponibile, 3, MidpointRounding.AwayFromZero)
    End Sub
    ''' <summary>
    ''' Lets through only characters that IsNumeric accepts, plus backspace (code 8); every other
    ''' key press is dropped. On Error Resume Next skips any conversion error raised by the check.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Caps the day in TextBox1 by the month in ComboBox9: 30 for months 4, 6, 9 and 11, 29 for
    ''' month 2, and 31 otherwise.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        'mese Aprile Giugno Settembre Novembre
        If IsNumeric(ComboBox9.Text) And IsNumeric(TextBox1.Text) Then
        If (ComboBox9.Text = 11 Or (ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6)) And TextBox1.Text <> "" Then
            If TextBox1.Text > 30 Then
                ' Setting Text inside this handler raises TextChanged again. The nested call sees
                ' a value already within range, so it does not cap again, but it calls MODrighe
                ' and MODrighe2 before the outer call does, so both run twice after a cap.
                TextBox1.Text = 30
            End If
        ElseIf TextBox1.Text <> "" Then
            If ComboBox9.Text = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = 29
                End If
            Else
                If TextBox1.Text > 31 Then
                    TextBox1.Text = 31
                End If
            End If
        End If
        End If
        ' MODrighe and then MODrighe2 run after every change that leaves a numeric day.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) Then
            Call MODrighe()
            Call MODrighe2()
        End If
    End Sub
End Class
