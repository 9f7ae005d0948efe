' Loads a saved invoice into the form and keeps the form's controls consistent while it is edited.
' The two loaders first look up the invoice ID from the number, year and numbering shown in
' ComboBox7, ComboBox1 and ComboBox10. riempirighefattura then rebuilds the item grid, computes
' each line's totals, adds them into the per-rate grid (DataGridView2, rows 0 to 3) and the
' overall grid (DataGridView3, row 0), and pads every figure to two decimals. riempicampicliente
' fills the customer boxes and the heading choice. Both loaders open objConnection if it is closed
' and close it again on success or error; the remaining handlers only enable, show or limit
' controls.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds DataGridView1 from the stored lines of the current invoice. It reads the line count
    ''' first, adds that many rows, and then fills them from a second reader. The totals grids are
    ''' only added to, so they must hold zero or nothing before the call.
    ''' </summary>
    Private Sub riempirighefattura()
        ' On success, execution also reaches errHand, but Err.Number is 0 there, so the handler
        ' body is skipped.
        On Error GoTo errHand

        Dim comando As New System.Data.OleDb.OleDbCommand

        ' The connection is opened only if it is closed, and it is closed at the end and in the
        ' handler.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comando.Connection = objConnection

        Dim sql As String
        Dim strSQL As String
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim comando1 As OleDbCommand
        Dim insiemerighe1 As OleDbDataReader
        Dim IDF As Integer
        Dim numerorighe As Integer
        Dim indice As Integer
        Dim prezzonetto As Double
        Dim prezzolordo As Double
        Dim Cod1 As Double
        Dim Aliquotaa As Integer
        Dim Percent As Integer
        Dim totllor As Double
        Dim totlnet As Double
        Dim totnet As Double
        Dim Quantita As Double
        Dim Scontoin As Double
        Dim Percentuale As Integer
        '''''sezione ricerca codice fattura '''''''''''''''''   

        Dim Risultato As String
        Dim comando2 As OleDbCommand
        Dim dr1 As OleDbDataReader
        ' OleDb binds the ? markers by position, so the three AddWithValue calls must stay in this
        ' order; their names are not used for matching.
        sql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        comando1 = New OleDbCommand(sql, objConnection)
        comando1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        comando1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        comando1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        dr1 = comando1.ExecuteReader()
        ' When no invoice matches, Read returns False and dr1(0) raises an error, which jumps to
        ' errHand before any grid is touched.
        dr1.Read()
        IDF = dr1(0)
        dr1.Close()

        strSQL = "SELECT count(*) FROM ContenutoFattura WHERE Fattura=" & IDF & ""

        objCommand = New OleDbCommand(strSQL, objConnection)
        objDataReader = objCommand.ExecuteReader

        objDataReader.Read()
        numerorighe = objDataReader(0)
        objDataReader.Close()

        ' With no stored lines, the grids are left unchanged and only the connection is closed.
        If numerorighe > 0 Then
            ' Adds as many blank rows as there are stored lines.
            DataGridView1.Rows.Add(numerorighe)

            strSQL = "SELECT * FROM ContenutoFattura WHERE Fattura=" & IDF & ""
            comando = New OleDbCommand(strSQL, objConnection)
            insiemerighe1 = comando.ExecuteReader
            ' The loop writes from row index 0, so the added rows line up with the stored lines
            ' only if the grid held no data rows before the call. It reads exactly as many records
            ' as the count returned.
            For indice = 0 To numerorighe - 1
                insiemerighe1.Read()
                ' Fields are taken by ordinal position: 3, 4 (quantity), 8 and 2 go to columns 0
                ' to 3, and 9 (unit price) goes to column 9, so reordering the table's columns
                ' changes what is shown.
                DataGridView1.Rows(indice).Cells(0).Value = insiemerighe1(3).ToString
                DataGridView1.Rows(indice).Cells(1).Value = insiemerighe1(4).ToString
                DataGridView1.Rows(indice).Cells(2).Value = insiemerighe1(8).ToString
                DataGridView1.Rows(indice).Cells(3).Value = insiemerighe1(2).ToString
                DataGridView1.Rows(indice).Cells(9).Value = insiemerighe1(9).ToString
                ' The text of field 9 is converted to Double using the current culture; both
                ' variables start as the unit price before any VAT is added.
                prezzolordo = insiemerighe1(9).ToString
                prezzonetto = insiemerighe1(9).ToString
                ''''' modifica per stampare dovuta a bug 18/12/2014
                DataGridView1.Rows(indice).Cells(4).Value = Math.Round(prezzolordo, 2, MidpointRounding.AwayFromZero)
                ' Taxable amount = quantity × unit price, e.g. 2 × 10 = 20, rounded to two
                ' decimals into column 5.
                prezzolordo = CDbl(insiemerighe1(4) * insiemerighe1(9))
                DataGridView1.Rows(indice).Cells(5).Value = Math.Round(prezzolordo, 2, MidpointRounding.AwayFromZero)
                ' The rate is stored as a fraction and shown as a whole percentage, e.g. 0.22
                ' becomes 22.
                DataGridView1.Rows(indice).Cells(6).Value = insiemerighe1(6) * 100
                Cod1 = insiemerighe1(6)
                DataGridView1.Rows(indice).Cells(7).Value = insiemerighe1(7)
                prezzolordo = (insiemerighe1(4) * insiemerighe1(5)) - insiemerighe1(7) + (((insiemerighe1(4) * insiemerighe1(5)) - insiemerighe1(7)) * insiemerighe1(6))
                ' The branch depends only on the discount in column 7. In both branches the rate
                ' is a whole percentage, and VB's / operator gives a Double, so 22 / 100 is 0.22
                ' and not 0.
                If CDbl(DataGridView1.Rows(indice).Cells(7).Value) <> 0 Then

                    totlnet = prezzonetto
                    Scontoin = DataGridView1.Rows(indice).Cells(7).Value
                    Quantita = DataGridView1.Rows(indice).Cells(1).Value
                    ' Assigning to an Integer rounds the product, e.g. 0.22 × 100 gives 22.
                    Percent = Cod1 * 100
                    totllor = Math.Round((totlnet * Quantita) - Scontoin, 2, MidpointRounding.AwayFromZero)
                    totnet = Math.Round((totllor * Percent) / 100, 2, MidpointRounding.AwayFromZero)

                    ' A discount is spread over the units before VAT is added.
                    ' Example: price 10, quantity 2, discount 4, rate 22: (10 + (10 - 2) * 22 /
                    ' 100) * 2 - 4 = 19.52.
                    DataGridView1.Rows(indice).Cells(8).Value = Math.Round(((prezzonetto + ((prezzonetto - (Scontoin / Quantita)) * Percent / 100)) * Quantita) - Scontoin, 2, MidpointRounding.AwayFromZero)


                Else
                    ''''' modifica per stampare dovuta a bug 18/12/2014
                    Percentuale = Cod1 * 100
                    ' A line without discount comes here: the unit price with VAT is rounded, then
                    ' multiplied by the quantity. Example: price 10, rate 22, quantity 2:
                    ' round(10 + 2.2) * 2 = 24.40.
                    DataGridView1.Rows(indice).Cells(8).Value = Math.Round(prezzonetto + (prezzonetto * (Percentuale / 100)) - DataGridView1.Rows(indice).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(indice).Cells(1).Value
                End If

                ' The displayed rate is compared with FIVA1 to FIVA4 in that order, and the first
                ' match picks DataGridView2 row 0 to 3. A rate matching none of them leaves
                ' Aliquotaa at 0, so the line is counted in row 0.
                Aliquotaa = 0
                Select Case DataGridView1.Rows(indice).Cells(6).Value.ToString()
                    Case Is = FIVA1
                        Aliquotaa = 0
                        Percent = FIVA1
                    Case Is = FIVA2
                        Aliquotaa = 1
                        Percent = FIVA2
                    Case Is = FIVA3
                        Aliquotaa = 2
                        Percent = FIVA3
                    Case Is = FIVA4
                        Aliquotaa = 3
                        Percent = FIVA4
                End Select

                ' Per-rate running sums: cell 0 adds the taxable amount, cell 2 the discount and
                ' cell 3 the amount with VAT. Cell 1 is not changed here. This line's
                ' DataGridView1 values are still numbers at this point, because
                ' sistemadecimaliLOAD turns them into text only afterwards.
                DataGridView2.Rows(Aliquotaa).Cells(0).Value = (DataGridView2.Rows(Aliquotaa).Cells(0).Value + DataGridView1.Rows(indice).Cells(5).Value) * 1
                DataGridView2.Rows(Aliquotaa).Cells(2).Value = DataGridView2.Rows(Aliquotaa).Cells(2).Value + (DataGridView1.Rows(indice).Cells(7).Value) * 1
                DataGridView2.Rows(Aliquotaa).Cells(3).Value = (DataGridView2.Rows(Aliquotaa).Cells(3).Value + DataGridView1.Rows(indice).Cells(8).Value) * 1

                ' Whole-invoice running sums: cell 0 is the total discount and cell 1 the total
                ' with VAT.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + ((DataGridView1.Rows(indice).Cells(7).Value) * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + ((DataGridView1.Rows(indice).Cells(8).Value) * 1)
                ' Called once for each line after that line's sums are added. It reformats all the
                ' totals cells each time, which leaves already padded values unchanged.
                sistemadecimaliLOAD(indice)
            Next

            insiemerighe1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errHand:
        ' Readers that were never opened are still Nothing, hence the IsNot Nothing checks before
        ' closing.
        If Err.Number <> 0 Then
            If dr1 IsNot Nothing AndAlso Not dr1.IsClosed Then dr1.Close()
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If insiemerighe1 IsNot Nothing AndAlso Not insiemerighe1.IsClosed Then insiemerighe1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the startup folder, with day/month/year,
            ' hour:minute, the error number and description, and the form name.
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Pads numbers written with a comma so that they show two decimals. It works on columns 4, 5,
    ''' 7 and 8 of the given row, cells 0, 2 and 3 of DataGridView2 rows 0 to 3, and both cells of
    ''' DataGridView3 row 0. Each value is taken as text and written back as text.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim zeridaaggiungere As Object
        Dim valore As String
        zeridaaggiungere = ""
        valore = DataGridView1.Rows(riga).Cells(4).Value
        ' Only commas are counted. "12,5" has one comma one place from the end and becomes
        ' "12,50"; "12," becomes "12,00"; "12,34" and "12,345" are left as they are.
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                zeridaaggiungere = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                zeridaaggiungere = "00"
            Else
                zeridaaggiungere = ""
            End If
        Else
            ' No comma, or more than one, appends ",00", e.g. "12" becomes "12,00".
            zeridaaggiungere = ",00"
        End If
        Me.DataGridView1.Rows(riga).Cells(4).Value = valore & zeridaaggiungere

        valore = DataGridView1.Rows(riga).Cells(5).Value
        zeridaaggiungere = ""
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                zeridaaggiungere = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                zeridaaggiungere = "00"
            Else
                zeridaaggiungere = ""
            End If
        Else
            zeridaaggiungere = ",00"
        End If
        Me.DataGridView1.Rows(riga).Cells(5).Value = valore & zeridaaggiungere

        valore = DataGridView1.Rows(riga).Cells(7).Value
        zeridaaggiungere = ""
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                zeridaaggiungere = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                zeridaaggiungere = "00"
            Else
                zeridaaggiungere = ""
            End If
        Else
            zeridaaggiungere = ",00"
        End If
        Me.DataGridView1.Rows(riga).Cells(7).Value = valore & zeridaaggiungere

        valore = DataGridView1.Rows(riga).Cells(8).Value
        zeridaaggiungere = ""
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                zeridaaggiungere = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                zeridaaggiungere = "00"
            Else
                zeridaaggiungere = ""
            End If
        Else
            zeridaaggiungere = ",00"
        End If
        Me.DataGridView1.Rows(riga).Cells(8).Value = valore & zeridaaggiungere
        valore = ""
        Dim ind As Integer = 0
        Dim indj As Integer = 0
        ' Visits DataGridView2 rows 0 to 3 and skips cell 1, so the grid must have at least four
        ' rows.
        Do
            For indj = 0 To 3
                If indj <> 1 Then
                    valore = DataGridView2.Rows(ind).Cells(indj).Value
                    zeridaaggiungere = ""
                    If UBound(Split(valore, ",")) = 1 Then
                        If valore.LastIndexOf(",") = valore.Length - 2 Then
                            zeridaaggiungere = "0"
                        ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                            zeridaaggiungere = "00"
                        Else
                            zeridaaggiungere = ""
                        End If
                    Else
                        zeridaaggiungere = ",00"
                    End If
                    Me.DataGridView2.Rows(ind).Cells(indj).Value = valore & zeridaaggiungere
                End If
            Next
            ind += 1
        Loop Until ind > 3
        valore = ""
        ' Both cells of DataGridView3 row 0 get the same padding.
        For indj = 0 To 1
            valore = DataGridView3.Rows(0).Cells(indj).Value
            zeridaaggiungere = ""
            If UBound(Split(valore, ",")) = 1 Then
                If valore.LastIndexOf(",") = valore.Length - 2 Then
                    zeridaaggiungere = "0"
                ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                    zeridaaggiungere = "00"
                Else
                    zeridaaggiungere = ""
                End If
            Else
                zeridaaggiungere = ",00"
            End If
            Me.DataGridView3.Rows(0).Cells(indj).Value = valore & zeridaaggiungere
        Next

    End Sub

    ''' <summary>
    ''' Fills the customer text boxes from the ClienteFattura record of the current invoice. The
    ''' invoice ID is resolved with the same positional query as the lines loader.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errHand

        Dim sql As String
        Dim strSQL As String
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim comando1 As OleDbCommand
        Dim insiemerighe1 As OleDbDataReader
        Dim comando2 As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand

        Dim IDF As Integer
        Dim Risultato As String
        Dim dr1 As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comando2.Connection = objConnection

        sql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        comando1 = New OleDbCommand(sql, objConnection)
        comando1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        comando1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        comando1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        dr1 = comando1.ExecuteReader()
        dr1.Read()
        IDF = dr1(0)
        dr1.Close()

        '''''sezione ricerca codice fattura '''''''''''''''''  
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Fields are read by their position in this SELECT list, so the assignments below depend
        ' on its order.
        strSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & IDF & ""
        objCommand = New OleDbCommand(strSQL, objConnection)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        ' Setting TextBox20 and TextBox19 here runs their TextChanged handlers, which may change
        ' the radio buttons; those handlers see TextBox19 and TextBox21 before they are reloaded.
        TextBox20.Text = objDataReader(0).ToString
        TextBox19.Text = objDataReader(1).ToString
        TextBox21.Text = objDataReader(2).ToString
        TextBox3.Text = objDataReader(6).ToString
        TextBox4.Text = objDataReader(3).ToString
        TextBox5.Text = objDataReader(4).ToString
        TextBox7.Text = objDataReader(5).ToString
        TextBox18.Text = objDataReader(9).ToString
        TextBox8.Text = objDataReader(7).ToString
        TextBox9.Text = objDataReader(8).ToString
        TextBox22.Text = objDataReader(10).ToString
        ' Runs after the text boxes are filled, so the stored heading overrides whatever the
        ' TextChanged handlers chose: "R" checks RadioButton1 and any other value checks
        ' RadioButton2.
        If objDataReader(11).ToString <> "R" Then RadioButton2.Checked = True Else RadioButton1.Checked = True
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errHand:
        If Err.Number <> 0 Then
            If dr1 IsNot Nothing AndAlso Not dr1.IsClosed Then dr1.Close()
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' After riempidaticlienti runs, Button6 is enabled only when the grid has rows and ComboBox4
    ''' is not empty.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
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
    Private Sub ComboBox8_TextChanged(sender As Object, e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Three cases: all three name boxes filled shows the heading choice; TextBox20 filled with
    ''' TextBox19 or TextBox21 empty hides it and checks RadioButton1; an empty TextBox20 hides it
    ''' and checks RadioButton2. controlloradiobutton then repeats the same test for Label29.
    ''' </summary>
    Private Sub TextBox20_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox20.TextChanged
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

    Private Sub TextBox19_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox19.TextChanged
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
    ''' Same three-case test as the TextChanged handlers, but it shows or hides Label29 instead of
    ''' Label28.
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

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Turns a price that includes VAT in TextBox12 into the net price, using the rate in
    ''' ComboBox3, and does nothing if either text is not numeric.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If Not IsNumeric(TextBox12.Text) Or Not IsNumeric(ComboBox3.Text) Then Exit Sub
        Dim prezzo As Double
        Dim codiva As String
        Dim aliq As Integer
        Dim prezzolordo As Double

        prezzo = TextBox12.Text
        codiva = ComboBox3.Text
        aliq = ComboBox3.Text
        ' Example: 122 with rate 22 gives 122 / 1.22 = 100; 10 with rate 22 gives 8.19672...,
        ' which is shown as 8.197 after rounding to three decimals.
        prezzolordo = (prezzo / (1 + (aliq / 100)))
        Math.Round(prezzolordo, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(prezzolordo, 3, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        ' Marks as handled, and so drops, any key whose character does not parse as a number,
        ' except backspace (code 8).
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged
        ' Limits the day to the month in ComboBox9: 30 for April, June, September and November, 29
        ' for February in every year, and 31 otherwise. A ComboBox9 text that is not a number
        ' counts as 0.
        If (Val(ComboBox9.Text) = 11 Or Val(ComboBox9.Text) = 9 Or Val(ComboBox9.Text) = 4 Or Val(ComboBox9.Text) = 6) And TextBox1.Text <> "" Then
            ' Writing TextBox1.Text here raises TextChanged again, but the new value is within the
            ' limit, so the second call changes nothing.
            If CDbl(TextBox1.Text) > 30 Then TextBox1.Text = "30"
        Else
            If TextBox1.Text <> "" Then
                If Val(ComboBox9.Text) = 2 Then
                    ' The February check uses Int, which drops any fraction, while the other
                    ' checks compare the value from CDbl.
                    If Int(TextBox1.Text) > 29 Then TextBox1.Text = "29"
                Else
                    If CDbl(TextBox1.Text) > 31 Then TextBox1.Text = "31"
                End If
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or: Button6 is enabled if Button3 is enabled and ComboBox4 has
        ' text, or if TextBox20 has text, or if both TextBox21 and TextBox19 have text.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Order matters: the line is changed first, then the totals are updated, and then their
        ' decimals are padded.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button2.Visible = False

        ''''''''''''''''''''''''gestione inserimento dati riga
        Dim prezzolordo As Double
        Dim prezzonetto As Double
        Dim codiva As Double
        Dim quantita As Double

        ' Applies only from here on. A text that fails to convert leaves the variable at 0, and
        ' execution continues to the check.
        On Error Resume Next
        prezzonetto = TextBox14.Text * 1
        prezzolordo = TextBox12.Text * 1 * TextBox10.Text
        ' Button5 needs every field filled and the net price no higher than price × quantity, e.g.
        ' TextBox12 5 and TextBox10 3 give 15, so TextBox14 12 passes.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzonetto <= prezzolordo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

End Class
