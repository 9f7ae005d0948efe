' Loads a stored fiscal receipt into the form. Both loaders first look up the receipt's ID in
' RicevuteFiscali from the number in ComboBox7 and the year in ComboBox1. They then read its line
' items or its customer record through the shared objConnection, opening it if closed and closing
' it when done. riempirighefattura fills one DataGridView1 row per item and adds per-rate totals
' into DataGridView2 and grand totals into DataGridView3, calling sistemadecimaliLOAD after each
' row to pad the shown amounts to two comma decimals. riempicampicliente fills the customer boxes
' and the heading radio buttons, which controlloradiobutton shows or hides from the name fields.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' DataGridView2 and DataGridView3 are added to and never reset here, so their cells must
    ''' already hold numbers or numeric text before this runs.
    ''' </summary>
    Private Sub riempirighefattura()
        ' On success, control falls through to errGestisci with Err.Number at 0, so the handler
        ' block is skipped. On an error it jumps there, possibly with readers still open.
        On Error GoTo errGestisci
        Dim scarico0 As MySqlDataReader
        Dim comando0 As MySqlCommand
        Dim sql As String
        Dim scarico As MySqlDataReader
        Dim comando As MySqlCommand
        Dim comando2 As MySqlCommand
        Dim scarico2 As MySqlDataReader
        Dim numerol As Integer
        Dim IVA As Double = 0
        Dim i As Integer
        Dim fiva1q As Integer
        Dim fiva As Integer
        Dim prezzo As Double
        Dim scontoart As Integer
        Dim totimporto As Double
        Dim totsconto As Double
        Dim quantita As Double
        Dim totpostsconto As Object
        Dim ivacalc As Double
        Dim sconto As Double
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ' The ID found here, not the receipt number, is the key stored as Fattura in
        ' ContenutoRicevutaFiscale.
        sql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@numero AND Anno=@anno)"
        comando0 = New MySqlCommand(sql, objConnection)
        comando0.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comando0.Parameters.AddWithValue("@anno", ComboBox1.Text)
        scarico0 = comando0.ExecuteReader()
        ' If no receipt matches, Read returns False and Item(0) raises, which sends control to the
        ' handler.
        scarico0.Read()
        numerol = scarico0.Item(0)
        scarico0.Close()
        ' numerol is an Integer, so concatenating it adds only digits. The count sizes the grid
        ' before any item is read.
        sql = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=" & numerol & ""

        comando = New MySqlCommand(sql, objConnection)
        scarico = comando.ExecuteReader()
        scarico.Read()
        Dim numrighe As Integer
        numrighe = scarico.Item(0)
        ' Rows are appended, never cleared here.
        If numrighe > 0 Then DataGridView1.Rows.Add(numrighe)
        scarico.Close()

        sql = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=" & numerol & ""
        comando2 = New MySqlCommand(sql, objConnection)
        scarico2 = comando2.ExecuteReader

        ' Runs numrighe times, calling Read once per pass without checking its result, and writes
        ' rows from index 0 upward.
        For i = 0 To numrighe - 1
            scarico2.Read()
            ' Reader columns are taken by position: 3, 4, 8 and 2 go to cells 0 to 3. Column 4 is
            ' the quantity (used in the products below), 9 the unit price, 6 the VAT rate as a
            ' fraction and 7 the line discount amount.
            DataGridView1.Rows.Item(i).Cells(0).Value = scarico2.Item(3).ToString
            DataGridView1.Rows.Item(i).Cells(1).Value = scarico2.Item(4).ToString
            DataGridView1.Rows.Item(i).Cells(2).Value = scarico2.Item(8).ToString
            DataGridView1.Rows.Item(i).Cells(3).Value = scarico2.Item(2).ToString
            ' Assigning ToString text to a Double converts it back under the current culture.
            ' prezzo keeps the unrounded unit price for the totals below.
            totimporto = scarico2.Item(9).ToString
            prezzo = scarico2.Item(9).ToString
            DataGridView1.Rows.Item(i).Cells(4).Value = Math.Round(totimporto, 2, MidpointRounding.AwayFromZero)
            totimporto = scarico2.Item(4) * scarico2.Item(9)
            DataGridView1.Rows.Item(i).Cells(5).Value = Math.Round(totimporto, 2, MidpointRounding.AwayFromZero)
            ' The stored rate is a fraction shown as a percentage, e.g. 0.22 becomes 22. Cell 6 is
            ' matched as text in the Select Case further down.
            If scarico2.Item(6) = 0 Then
                DataGridView1.Rows.Item(i).Cells(6).Value = "0"
                IVA = 0
            Else
                DataGridView1.Rows.Item(i).Cells(6).Value = scarico2.Item(6) * 100
                IVA = scarico2.Item(6)
            End If
            DataGridView1.Rows.Item(i).Cells(7).Value = scarico2.Item(7)
            totimporto = ((scarico2.Item(4) * scarico2.Item(5)) - scarico2.Item(7)) + (((scarico2.Item(4) * scarico2.Item(5)) - scarico2.Item(7)) * (scarico2.Item(6)))
            ' With a discount, the gross total applies VAT to the discounted net. For price 10,
            ' quantity 2, discount 4 and VAT 22: 10 - 4/2 = 8, 8 * 22/100 = 1.76, (10 + 1.76) * 2
            ' - 4 = 19.52, which equals the net of 16 plus 3.52 VAT.
            If DataGridView1.Rows.Item(i).Cells(7).Value <> 0 Then
                totimporto = prezzo
                totsconto = DataGridView1.Rows.Item(i).Cells(7).Value
                quantita = DataGridView1.Rows.Item(i).Cells(1).Value
                ' scontoart holds the VAT percentage as an Integer, so 0.22 * 100 becomes 22.
                scontoart = IVA * 100
                ivacalc = Math.Round(totimporto * quantita - totsconto, 2, MidpointRounding.AwayFromZero)
                sconto = Math.Round(ivacalc * scontoart / 100, 2, MidpointRounding.AwayFromZero)
                totpostsconto = Math.Round(((totimporto + (totimporto - (totsconto / quantita)) * scontoart / 100) * quantita - totsconto), 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows.Item(i).Cells(8).Value = totpostsconto
            Else
                scontoart = IVA * 100
                ' The gross unit price is rounded before it is multiplied by the quantity. With
                ' price 10, VAT 22 and quantity 3: 12.20 * 3 = 36.60. Only a line with no
                ' discount reaches this branch.
                DataGridView1.Rows.Item(i).Cells(8).Value = Math.Round(((prezzo + (prezzo * (scontoart / 100))) - DataGridView1.Rows.Item(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows.Item(i).Cells(1).Value
            End If


            ' Reset for each row, so a rate matching none of the cases is added to row 0.
            fiva = 0

            ' The case order maps FIVA1 to FIVA4 onto DataGridView2 rows 0 to 3, so that grid must
            ' have at least four rows.
            Select Case DataGridView1.Rows.Item(i).Cells(6).Value.ToString
                Case FIVA1
                    fiva = 0
                    fiva1q = FIVA1
                Case FIVA2
                    fiva = 1
                    fiva1q = FIVA2
                Case FIVA3
                    fiva = 2
                    fiva1q = FIVA3
                Case FIVA4
                    fiva = 3
                    fiva1q = FIVA4
            End Select

            ' For each rate row, cell 0 sums the pre-discount amounts from cell 5, cell 2 the
            ' discounts and cell 3 the gross totals. Cell 1 is left untouched. Earlier passes may
            ' leave padded text here, which the late-bound addition turns back into a number.
            DataGridView2.Rows.Item(fiva).Cells(0).Value = (DataGridView2.Rows.Item(fiva).Cells(0).Value + DataGridView1.Rows.Item(i).Cells(5).Value) * 1
            DataGridView2.Rows.Item(fiva).Cells(2).Value = DataGridView2.Rows.Item(fiva).Cells(2).Value + (DataGridView1.Rows.Item(i).Cells(7).Value * 1)
            DataGridView2.Rows.Item(fiva).Cells(3).Value = (DataGridView2.Rows.Item(fiva).Cells(3).Value + DataGridView1.Rows.Item(i).Cells(8).Value) * 1


            ' Row 0 of DataGridView3 holds the overall discount in cell 0 and the overall gross
            ' total in cell 1.
            DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + (DataGridView1.Rows.Item(i).Cells(7).Value * 1)
            DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + (DataGridView1.Rows.Item(i).Cells(8).Value * 1)

            ' Pads this row and all total cells after each item. Totals that already have two
            ' decimals come back unchanged, so repeating this per row is harmless.
            sistemadecimaliLOAD(i)

        Next

        ' On the normal path the reader and connection are closed here. The handler below closes
        ' them only after an error.
        scarico2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errGestisci:

        If Err.Number <> 0 Then
            ' Each reader is closed only if it was created and is still open, since the failure
            ' may come before some readers exist.
            If scarico0 IsNot Nothing AndAlso Not scarico0.IsClosed Then scarico0.Close()
            If scarico IsNot Nothing AndAlso Not scarico.IsClosed Then scarico.Close()
            If scarico2 IsNot Nothing AndAlso Not scarico2.IsClosed Then scarico2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFileName As String = Application.StartupPath & "\Error.log"

            ' Appends one line to Error.log next to the executable, creating the file if missing.
            ' The date and time parts are not zero-padded.
            File.AppendAllText(sFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub


    ''' <summary>
    ''' Turns a number's text into one with two comma decimals and writes it back as a string:
    ''' "12,2" becomes "12,20", "12," becomes "12,00", "12" becomes "12,00" and "12,25" stays as it
    ''' is. Only a comma is recognised as the separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim nodec As Object = ""
        Dim numtotimp As String = DataGridView1.Rows.Item(riga).Cells(4).Value
        ' Split giving an upper bound of 1 means exactly one comma. Its position from the end
        ' shows how many decimal digits follow.
        If UBound(Split(numtotimp, ",")) = 1 Then
            If numtotimp.LastIndexOf(",") = (numtotimp.Length - 2) Then
                nodec = "0"
            ElseIf numtotimp.LastIndexOf(",") = (numtotimp.Length - 1) Then
                nodec = "00"
            Else
                nodec = ""
            End If
        Else
            ' Text with no comma (or more than one) gets ",00" appended, so a whole value like 36
            ' becomes "36,00".
            nodec = ",00"
        End If
        DataGridView1.Rows.Item(riga).Cells(4).Value = numtotimp & nodec

        numtotimp = DataGridView1.Rows.Item(riga).Cells(5).Value
        nodec = ""
        If UBound(Split(numtotimp, ",")) = 1 Then
            If numtotimp.LastIndexOf(",") = (numtotimp.Length - 2) Then
                nodec = "0"
            ElseIf numtotimp.LastIndexOf(",") = (numtotimp.Length - 1) Then
                nodec = "00"
            Else
                nodec = ""
            End If
        Else
            nodec = ",00"
        End If
        DataGridView1.Rows.Item(riga).Cells(5).Value = numtotimp & nodec

        numtotimp = DataGridView1.Rows.Item(riga).Cells(7).Value
        nodec = ""
        If UBound(Split(numtotimp, ",")) = 1 Then
            If numtotimp.LastIndexOf(",") = (numtotimp.Length - 2) Then
                nodec = "0"
            ElseIf numtotimp.LastIndexOf(",") = (numtotimp.Length - 1) Then
                nodec = "00"
            Else
                nodec = ""
            End If
        Else
            nodec = ",00"
        End If
        DataGridView1.Rows.Item(riga).Cells(7).Value = numtotimp & nodec

        numtotimp = DataGridView1.Rows.Item(riga).Cells(8).Value
        nodec = ""
        If UBound(Split(numtotimp, ",")) = 1 Then
            If numtotimp.LastIndexOf(",") = (numtotimp.Length - 2) Then
                nodec = "0"
            ElseIf numtotimp.LastIndexOf(",") = (numtotimp.Length - 1) Then
                nodec = "00"
            Else
                nodec = ""
            End If
        Else
            nodec = ",00"
        End If
        DataGridView1.Rows.Item(riga).Cells(8).Value = numtotimp & nodec

        numtotimp = ""

        ' Covers the four rate rows. Cell 1 is skipped because riempirighefattura never fills it.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    numtotimp = DataGridView2.Rows.Item(i).Cells(j).Value
                    nodec = ""
                    If UBound(Split(numtotimp, ",")) = 1 Then
                        If numtotimp.LastIndexOf(",") = (numtotimp.Length - 2) Then
                            nodec = "0"
                        ElseIf numtotimp.LastIndexOf(",") = (numtotimp.Length - 1) Then
                            nodec = "00"
                        Else
                            nodec = ""
                        End If
                    Else
                        nodec = ",00"
                    End If
                    DataGridView2.Rows.Item(i).Cells(j).Value = numtotimp & nodec
                End If
            Next
        Next

        numtotimp = ""

        ' Covers the two grand-total cells filled by riempirighefattura.
        For j = 0 To 1
            numtotimp = DataGridView3.Rows.Item(0).Cells(j).Value
            nodec = ""
            If UBound(Split(numtotimp, ",")) = 1 Then
                If numtotimp.LastIndexOf(",") = (numtotimp.Length - 2) Then
                    nodec = "0"
                ElseIf numtotimp.LastIndexOf(",") = (numtotimp.Length - 1) Then
                    nodec = "00"
                Else
                    nodec = ""
                End If
            Else
                nodec = ",00"
            End If
            DataGridView3.Rows.Item(0).Cells(j).Value = numtotimp & nodec
        Next

    End Sub
    ''' <summary>
    ''' Uses the same ID lookup as riempirighefattura, then reads one customer row keyed by that ID.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errGestisci
        Dim scarico0 As MySqlDataReader
        Dim comando0 As MySqlCommand
        Dim sql As String
        Dim scarico As MySqlDataReader
        Dim comando As MySqlCommand
        Dim numerol As Integer
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection


        sql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@numero AND Anno=@anno)"
        comando0 = New MySqlCommand(sql, objConnection)
        comando0.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comando0.Parameters.AddWithValue("@anno", ComboBox1.Text)
        scarico0 = comando0.ExecuteReader()
        scarico0.Read()
        numerol = scarico0.Item(0)
        scarico0.Close()
        ' The connection was opened above, so this check only matters if it was closed in between.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The text boxes below take these fields by their position in this SELECT, not in the
        ' order the boxes are filled.
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & numerol & ""
        comando = New MySqlCommand(sql, objConnection)
        scarico = comando.ExecuteReader()
        scarico.Read()
        ' Setting TextBox20 and TextBox19 fires their TextChanged handlers before TextBox21 is
        ' filled. The explicit controlloradiobutton call afterwards judges all three name fields
        ' together.
        TextBox20.Text = scarico.Item(0).ToString
        TextBox19.Text = scarico.Item(1).ToString
        TextBox21.Text = scarico.Item(2).ToString
        TextBox3.Text = scarico.Item(6).ToString
        TextBox4.Text = scarico.Item(3).ToString
        TextBox5.Text = scarico.Item(4).ToString
        TextBox7.Text = scarico.Item(5).ToString
        TextBox18.Text = scarico.Item(9).ToString
        TextBox8.Text = scarico.Item(7).ToString
        TextBox9.Text = scarico.Item(8).ToString
        TextBox22.Text = scarico.Item(10).ToString
        controlloradiobutton()


        ' Comes after controlloradiobutton so the stored heading overrides the default check that
        ' it sets: "R" selects RadioButton1 and any other value selects RadioButton2.
        If scarico.Item(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        scarico.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


' Unlike riempirighefattura, the cleanup after the error report runs on both the success and the
' error path.
errGestisci:

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFileName As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(sFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        If scarico0 IsNot Nothing AndAlso Not scarico0.IsClosed Then scarico0.Close()
        If scarico IsNot Nothing AndAlso Not scarico.IsClosed Then scarico.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Button6 is enabled only when item rows are loaded and ComboBox4 has text. Otherwise it is
    ''' disabled again.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged

    End Sub
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub
    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' All three name boxes filled shows the heading choice for the user. TextBox20 filled with
    ''' either of the others empty hides it and checks RadioButton1. An empty TextBox20 hides it and
    ''' checks RadioButton2.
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
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged

        ' The two fixed texts are placeholder entries. A real year loads the months, then empties
        ' and disables the receipt-number combo before clearing the shown receipt.
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna ricevuta fiscale emessa" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna ricevuta fiscale emessa" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False

        End If

    End Sub
End Class
