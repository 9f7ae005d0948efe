' Loads a saved invoice back into this edit form and keeps parts of the form's state in step as
' the user edits. The invoice ID is looked up from the number, year and numbering combos.
' riempirighefattura uses it to rebuild each line in DataGridView1 and to add each line's amounts
' into the per-rate rows of DataGridView2 and the single totals row of DataGridView3.
' riempicampicliente fills the customer fields and the heading radio choice from the same ID.
' After each line, sistemadecimaliLOAD pads the shown amounts to two comma decimals. The remaining
' handlers clamp or filter input and switch buttons, labels and radio buttons as the fields
' change.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the invoice lines from ContenutoFattura. It writes to rows 0..n-1 of DataGridView1,
    ''' so that grid should be empty on entry. DataGridView2 needs at least four rows and
    ''' DataGridView3 at least one, and their totals add onto whatever values they already hold.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim aliquotariga As Double = 0
        ' Any runtime error below jumps to errore, which closes the connection and logs the error
        ' instead of letting it propagate.
        On Error GoTo errore
        Dim pippo As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        pippo.Connection = objConnection
        Dim selezidfattura As String = "SELECT ID FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        Dim comandoid As New MySqlCommand(selezidfattura, objConnection)
        comandoid.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comandoid.Parameters.AddWithValue("@anno", ComboBox1.Text)
        comandoid.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        ' If no invoice matches the three combo values, Read returns False and reading field 0
        ' raises an error, so control goes to errore before any row is added.
        Dim readeridfattura As MySqlDataReader = comandoid.ExecuteReader
        readeridfattura.Read()
        Dim idfattura As Integer = readeridfattura(0)
        ' Each reader is closed before the next ExecuteReader, because the MySQL connector allows
        ' only one open reader per connection.
        readeridfattura.Close()
        ' The rows are counted first so the grid can be sized in one call. The loop below then
        ' reads exactly that many rows from the SELECT * on the same table.
        Dim selezione As String = "SELECT count(*) FROM ContenutoFattura WHERE Fattura=" & idfattura & ""
        Dim comando As New MySqlCommand(selezione, objConnection)
        Dim reader As MySqlDataReader = comando.ExecuteReader
        reader.Read()
        Dim numerorighe As Integer = reader(0)
        reader.Close()
        If numerorighe > 0 Then
            DataGridView1.Rows.Add(numerorighe)
            Dim contenutofatt As String = "SELECT * FROM ContenutoFattura WHERE Fattura=" & idfattura & ""
            Dim selezionecontenutoFatt As New MySqlCommand(contenutofatt, objConnection)
            Dim readercontenutofatt As MySqlDataReader = selezionecontenutoFatt.ExecuteReader
            Dim a As Integer
            For a = 0 To numerorighe - 1
                Dim totaleriga As Double
                Dim totalerigaivaess As Double
                Dim percentualeiva As Integer
                Dim totalerigacondiva As Object
                readercontenutofatt.Read()
                ' The reader's fields are taken by position, not by name, so a change to the
                ' ContenutoFattura column order shifts every cell. Field 4 is used as the quantity
                ' and field 9 as the unit price in the sums below.
                DataGridView1.Rows(a).Cells(0).Value = readercontenutofatt(3).ToString
                DataGridView1.Rows(a).Cells(1).Value = readercontenutofatt(4).ToString
                DataGridView1.Rows(a).Cells(2).Value = readercontenutofatt(8).ToString
                DataGridView1.Rows(a).Cells(3).Value = readercontenutofatt(2).ToString
                DataGridView1.Rows(a).Cells(9).Value = readercontenutofatt(9).ToString
                totaleriga = CType(readercontenutofatt(9).ToString, Double)
                totalerigaivaess = CType(readercontenutofatt(9).ToString, Double)

                ' Cell 4 shows the unit price, and cell 5 shows quantity times unit price before
                ' tax. For example, quantity 2 and price 10 give 20.
                DataGridView1.Rows(a).Cells(4).Value = Math.Round(totaleriga, 2, MidpointRounding.AwayFromZero)
                totaleriga = readercontenutofatt(4) * readercontenutofatt(9)
                DataGridView1.Rows(a).Cells(5).Value = Math.Round(totaleriga, 2, MidpointRounding.AwayFromZero)
                ' Field 6 holds the rate as a fraction, so 0.22 is shown as 22. The same text is
                ' matched against FIVA1–FIVA4 further down.
                DataGridView1.Rows(a).Cells(6).Value = readercontenutofatt(6) * 100
                aliquotariga = readercontenutofatt(6)
                DataGridView1.Rows(a).Cells(7).Value = readercontenutofatt(7)
                totaleriga = readercontenutofatt(4) * readercontenutofatt(5) - readercontenutofatt(7) + (readercontenutofatt(4) * readercontenutofatt(5) - readercontenutofatt(7)) * readercontenutofatt(6)
                ' Cell 7 is subtracted once from the whole line, so the two branches differ only
                ' in whether that amount must be spread over the quantity before tax is added.
                If CDbl(DataGridView1.Rows(a).Cells(7).Value) <> 0 Then
                    Dim totalerigacondiva1 As Double = totalerigaivaess
                    Dim iva As Double = DataGridView1.Rows(a).Cells(7).Value
                    Dim qta As Double = DataGridView1.Rows(a).Cells(1).Value
                    ' The conversion to Integer rounds away binary noise, for example 0.07*100 =
                    ' 7.000000000000001 becomes 7. It also means a fractional rate such as 0.055
                    ' becomes 6.
                    Dim percentualeiva1 As Integer = aliquotariga * 100
                    Dim scontoappl As Double = Math.Round(totalerigacondiva1 * qta - iva, 2, MidpointRounding.AwayFromZero)
                    Dim ivaesenteqta As Double = Math.Round(scontoappl * percentualeiva1 / 100, 2, MidpointRounding.AwayFromZero)
                    ' Tax is applied to the unit price less its share of cell 7, then the result
                    ' is multiplied by the quantity and cell 7 is removed. With price 10, quantity
                    ' 2, cell 7 = 4 and rate 22: 10-2=8, 8*0.22=1.76, (10+1.76)*2=23.52, and
                    ' 23.52-4=19.52.
                    totalerigacondiva = Math.Round(((totalerigacondiva1 + (totalerigacondiva1 - (iva / qta)) * percentualeiva1 / 100) * qta) - iva, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(a).Cells(8).Value = totalerigacondiva
                Else
                    Dim percentualeiva1 As Integer = aliquotariga * 100
                    ' With cell 7 at zero, the unit price plus tax is rounded to cents first and
                    ' only then multiplied by the quantity. For example, price 10, rate 22 and
                    ' quantity 3 give 12.2*3 = 36.6.
                    DataGridView1.Rows(a).Cells(8).Value = Math.Round((totalerigaivaess + totalerigaivaess * (percentualeiva1 / 100)) - DataGridView1.Rows(a).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * (DataGridView1.Rows(a).Cells(1).Value)
                End If
                ' The rate text chooses row 0–3 of DataGridView2. A rate that equals none of
                ' FIVA1–FIVA4 keeps the default of 0 and is added into the first row.
                Dim isiva1aliquota As Integer = 0
                Select Case DataGridView1.Rows(a).Cells(6).Value.ToString
                    Case FIVA1
                        isiva1aliquota = 0
                        percentualeiva = FIVA1
                    Case FIVA2
                        isiva1aliquota = 1
                        percentualeiva = FIVA2
                    Case FIVA3
                        isiva1aliquota = 2
                        percentualeiva = FIVA3
                    Case FIVA4
                        isiva1aliquota = 3
                        percentualeiva = FIVA4
                End Select
                ' The per-rate row accumulates the pre-tax amount in column 0, cell 7 in column 2
                ' and the taxed total in column 3. Column 1 is not touched here.
                DataGridView2.Rows(isiva1aliquota).Cells(0).Value = (DataGridView2.Rows(isiva1aliquota).Cells(0).Value + DataGridView1.Rows(a).Cells(5).Value) * 1
                DataGridView2.Rows(isiva1aliquota).Cells(2).Value = DataGridView2.Rows(isiva1aliquota).Cells(2).Value + (DataGridView1.Rows(a).Cells(7).Value * 1)
                DataGridView2.Rows(isiva1aliquota).Cells(3).Value = (DataGridView2.Rows(isiva1aliquota).Cells(3).Value + DataGridView1.Rows(a).Cells(8).Value) * 1
                ' The running totals were turned into strings like "12,50" by the previous call to
                ' sistemadecimaliLOAD. Multiplying the new value by 1 keeps it numeric, so + adds
                ' instead of joining text.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(a).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(a).Cells(8).Value * 1)
                ' Padding runs after every line, including on the running totals, so they always
                ' show two decimals. Totals that are already padded gain nothing on later passes.
                sistemadecimaliLOAD(a)
            Next
            readercontenutofatt.Close()
        End If
        ' On the normal path the connection is left closed, matching the error path below.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Only a non-zero error number gets the message box and the log entry, which is appended
        ' to Error.log in the application's startup folder.
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + (Err.Description) + vbCrLf)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Pads amounts to two decimals using a comma as the separator. It works on one DataGridView1
    ''' row (cells 4, 5, 7 and 8) and on all totals in DataGridView2 and DataGridView3. The text is
    ''' checked for the comma, so the current culture must write decimals with one.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim stringa As Object = ""
        Dim esatta1 As String = DataGridView1.Rows(riga).Cells(4).Value
        ' With exactly one comma the text is padded by place: "12,5" becomes "12,50", "12,"
        ' becomes "12,00", and "12,345" is left as it is. With no comma, "7" becomes "7,00".
        If UBound(Split(esatta1, ",")) = 1 Then
            If esatta1.LastIndexOf(",") = esatta1.Length - 2 Then
                stringa = "0"
            ElseIf esatta1.LastIndexOf(",") = esatta1.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If
        Else
            stringa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = esatta1 & stringa


        Dim esatta2 As String = DataGridView1.Rows(riga).Cells(5).Value
        stringa = ""
        If UBound(Split(esatta2, ",")) = 1 Then
            If esatta2.LastIndexOf(",") = esatta2.Length - 2 Then
                stringa = "0"
            ElseIf esatta2.LastIndexOf(",") = esatta2.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If
        Else
            stringa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = esatta2 & stringa

        Dim esatta4 As String = DataGridView1.Rows(riga).Cells(7).Value
        stringa = ""
        If UBound(Split(esatta4, ",")) = 1 Then
            If esatta4.LastIndexOf(",") = esatta4.Length - 2 Then
                stringa = "0"
            ElseIf esatta4.LastIndexOf(",") = esatta4.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If
        Else
            stringa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = esatta4 & stringa

        Dim esatta5 As String = DataGridView1.Rows(riga).Cells(8).Value
        stringa = ""
        If UBound(Split(esatta5, ",")) = 1 Then
            If esatta5.LastIndexOf(",") = esatta5.Length - 2 Then
                stringa = "0"
            ElseIf esatta5.LastIndexOf(",") = esatta5.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If
        Else
            stringa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = esatta5 & stringa

        Dim esatta6 As String = ""

        For recupero As Integer = 0 To 3
            For sistemacolonna As Integer = 0 To 3
                ' Column 1 of DataGridView2 is skipped because riempirighefattura never adds into
                ' it.
                If Not sistemacolonna = 1 Then
                    esatta6 = DataGridView2.Rows(recupero).Cells(sistemacolonna).Value
                    stringa = ""
                    If UBound(Split(esatta6, ",")) = 1 Then
                        If esatta6.LastIndexOf(",") = esatta6.Length - 2 Then
                            stringa = "0"
                        ElseIf esatta6.LastIndexOf(",") = esatta6.Length - 1 Then
                            stringa = "00"
                        Else
                            stringa = ""
                        End If
                    Else
                        stringa = ",00"
                    End If
                    DataGridView2.Rows(recupero).Cells(sistemacolonna).Value = esatta6 & stringa
                End If
            Next
        Next

        esatta6 = ""

        For sistemacolonna As Integer = 0 To 1
            esatta6 = DataGridView3.Rows(0).Cells(sistemacolonna).Value
            stringa = ""
            If UBound(Split(esatta6, ",")) = 1 Then
                If esatta6.LastIndexOf(",") = esatta6.Length - 2 Then
                    stringa = "0"
                ElseIf esatta6.LastIndexOf(",") = esatta6.Length - 1 Then
                    stringa = "00"
                Else
                    stringa = ""
                End If
            Else
                stringa = ",00"
            End If
            DataGridView3.Rows(0).Cells(sistemacolonna).Value = esatta6 & stringa
        Next
    End Sub
    ''' <summary>
    ''' Fills the customer fields from ClienteFattura, using the same invoice lookup as
    ''' riempirighefattura. Like that method, it reads fields by position and sends any failure,
    ''' including no matching invoice, to errore.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errore
        Dim pippo As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        pippo.Connection = objConnection
        Dim selezidfattura As String = "SELECT ID FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        Dim comandoid As New MySqlCommand(selezidfattura, objConnection)
        comandoid.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comandoid.Parameters.AddWithValue("@anno", ComboBox1.Text)
        comandoid.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        Dim readeridfattura As MySqlDataReader = comandoid.ExecuteReader
        readeridfattura.Read()
        Dim idfattura As Integer = readeridfattura(0)
        readeridfattura.Close()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'FATTURA BASE CLIENTE
        Dim contenutofatt As String = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & idfattura & ""
        Dim selezionecontenutoFatt As New MySqlCommand(contenutofatt, objConnection)
        Dim readercontenutofatt As MySqlDataReader = selezionecontenutoFatt.ExecuteReader
        ' Only the first ClienteFattura row for the invoice is read. The TextBox order below
        ' follows the field positions in the SELECT list, not the order of the TextBoxes.
        readercontenutofatt.Read()
        'riempe i dati del Cliente
        TextBox20.Text = readercontenutofatt(0).ToString
        TextBox19.Text = readercontenutofatt(1).ToString
        TextBox21.Text = readercontenutofatt(2).ToString
        TextBox3.Text = readercontenutofatt(6).ToString
        TextBox4.Text = readercontenutofatt(3).ToString
        TextBox5.Text = readercontenutofatt(4).ToString
        TextBox7.Text = readercontenutofatt(5).ToString
        TextBox18.Text = readercontenutofatt(9).ToString
        TextBox8.Text = readercontenutofatt(7).ToString
        TextBox9.Text = readercontenutofatt(8).ToString
        TextBox22.Text = readercontenutofatt(10).ToString
        ' Field 11 equal to "R" selects RadioButton1. Any other value, including an empty one,
        ' selects RadioButton2.
        If readercontenutofatt(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        readercontenutofatt.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + (Err.Description) + vbCrLf)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        ' Button6 needs both at least one invoice line and a non-empty ComboBox4. VB's And
        ' evaluates both sides.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' When all three name boxes are filled, the picture, label and radio buttons are shown. When
    ''' only TextBox20 is filled, they are hidden and RadioButton1 is forced. When TextBox20 is
    ''' empty, they are hidden and RadioButton2 is forced.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True


        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' controlloradiobutton repeats the same three cases for Label29, so Label28 and Label29
        ' end up with the same visibility.
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True


        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Shared check called by both name TextChanged handlers. It applies the three-case visibility
    ''' and radio rule, using Label29 in place of Label28.
    ''' </summary>
    Private Sub controlloradiobutton()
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
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Turns a tax-inclusive price in TextBox12 into a price before tax, using the rate in
    ''' ComboBox3. It does nothing unless both are numeric.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Not IsNumeric(TextBox12.Text) Or Not IsNumeric(ComboBox3.Text) Then Exit Sub

        Dim TotalerigaIVAess As Double = TextBox12.Text 'parto con IVA 
        Dim Aliquota As Integer
        Dim AliquotaI As String = ComboBox3.Text
        Aliquota = ComboBox3.Text
        ' The price is divided by 1 plus the rate, for example 122 / (1 + 22/100) = 100. Because
        ' Aliquota is an Integer, a rate typed as 5,5 is rounded to 6 first.
        Dim toto As Double = TotalerigaIVAess / (1 + (Aliquota / 100))
        Math.Round(toto, 2, MidpointRounding.AwayFromZero)
        ' The displayed value keeps three decimals, so 10 at rate 22 shows 8.197 (8.19672...
        ' rounded away from zero).
        TextBox12.Text = Math.Round(toto, 3, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        ' Only digit keys and backspace (character code 8) get through. Every other key is marked
        ' handled and dropped.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clamps the day in TextBox1 to the month in ComboBox9: 30 for months 4, 6, 9 and 11, 29 for
    ''' month 2, and 31 otherwise. Writing the clamped value fires this handler again, but it is
    ''' then within range and stays unchanged.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If (Val(ComboBox9.Text) = 11 Or Val(ComboBox9.Text) = 9 Or Val(ComboBox9.Text) = 4 Or Val(ComboBox9.Text) = 6) And TextBox1.Text <> "" Then
            ' The text is compared as a number, so "31" with month 4 becomes "30". The February
            ' limit is 29 in every year.
            If TextBox1.Text > 30 Then
                TextBox1.Text = "30"
            End If
        ElseIf Not TextBox1.Text = "" Then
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
    End Sub

    ''' <summary>
    ''' Applies the edited line to the grid, then recomputes totals and padding in that order, and
    ''' hides Button2 once the edit is done.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or, so Button6 is enabled if Button3 is enabled and ComboBox4 is
        ' filled, or TextBox20 is filled, or both TextBox21 and TextBox19 are filled.
        If Button3.Enabled And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button2.Visible = False
        ' From here on, a failed conversion leaves the variable at 0 and execution carries on.
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text * 1
        Dim prezzoivacompresa As Double = TextBox12.Text * 1 * TextBox10.Text
        ' Button5 is enabled only when all the input fields are filled and the value in TextBox14
        ' does not exceed TextBox12 times TextBox10.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not prezzo > prezzoivacompresa Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
End Class
