' Loads a stored document's line items and customer record from MySQL into the form, and handles
' the form's field and button events. Both loaders first look up the document ID in DDT from the
' number in ComboBox7 and the year in ComboBox1, then read ContenutoDDT or ClienteDDT rows keyed
' by that ID through the Fattura column. The line loader fills DataGridView1 with one row per item
' and adds each item into per-rate totals in DataGridView2 and grand totals in DataGridView3. Each
' loader opens the shared connections it needs and closes them again, on success and in its error
' block. The event handlers toggle buttons, show or hide the customer-type radio buttons, convert
' a gross price to net and cap a day value typed into TextBox1.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

#Region "Riempi Campi"
    ''' <summary>
    ''' Runs three queries in turn: the document ID, the count of its item rows, then the rows
    ''' themselves. The count sets how many grid rows are added and how many times the reader is
    ''' advanced, so nothing is added to the grids when the count is zero.
    ''' </summary>
    Private Sub riempirighefattura()

        ' Any runtime error jumps to Descrizionerr; on success, execution falls through that label
        ' with Err.Number at 0, so the error block is skipped.
        On Error GoTo Descrizionerr

        Dim objCmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmd.Connection = objConnection
        Dim stringasql As String
        stringasql = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim command As New MySqlCommand(stringasql, objConnection)
        command.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        command.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader As MySqlDataReader
        reader = command.ExecuteReader
        ' If no DDT row matches, Read returns False and reader(0) raises an error, which lands in
        ' the error block before any grid is touched.
        reader.Read()
        Dim IDFatt As Integer
        IDFatt = reader(0)
        reader.Close()

        stringasql = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=@Fattura"
        Dim crrp As New MySqlCommand(stringasql, objConnection)
        crrp.Parameters.AddWithValue("@Fattura", IDFatt)
        Dim drrp As MySqlDataReader
        drrp = crrp.ExecuteReader
        drrp.Read()
        Dim quanterisub As Integer
        quanterisub = drrp(0)
        drrp.Close()
        If quanterisub > 0 Then
            ' Rows are written by index from 0, so they line up with the added rows only when the
            ' grid starts empty.
            DataGridView1.Rows.Add(quanterisub)
            ' DataGridView2 gets one row per rate slot (exempt, 4, 10, 20) and DataGridView3 a
            ' single row of grand totals.
            DataGridView2.Rows.Add(4)
            DataGridView3.Rows.Add(1)
            stringasql = "SELECT * FROM ContenutoDDT WHERE Fattura=@Fattura"
            Dim comm As New MySqlCommand(stringasql, objConnection)
            comm.Parameters.AddWithValue("@Fattura", IDFatt)
            Dim readers As MySqlDataReader
            readers = comm.ExecuteReader
            For r = 0 To quanterisub - 1
                readers.Read()
                ' Cell 1 takes column 4, which later formulas use as the quantity. Cell 4 is the
                ' unit price from column 5, and cell 5 is their product rounded to two places.
                DataGridView1.Rows(r).Cells(0).Value = readers(3).ToString
                DataGridView1.Rows(r).Cells(1).Value = readers(4).ToString
                DataGridView1.Rows(r).Cells(2).Value = readers(8).ToString
                DataGridView1.Rows(r).Cells(3).Value = readers(2).ToString
                Dim prezzo1 As Double
                prezzo1 = readers(5).ToString
                DataGridView1.Rows(r).Cells(4).Value = Math.Round(prezzo1, 2, MidpointRounding.AwayFromZero)
                prezzo1 = readers(4) * readers(5)
                DataGridView1.Rows(r).Cells(5).Value = Math.Round(prezzo1, 2, MidpointRounding.AwayFromZero)
                ' The rate column holds a fraction, so 0.2 is shown as 20; a zero rate is shown as
                ' the string "0".
                If readers(6) = 0 Then
                    DataGridView1.Rows(r).Cells(6).Value = "0"
                Else
                    DataGridView1.Rows(r).Cells(6).Value = readers(6) * 100
                End If

                DataGridView1.Rows(r).Cells(7).Value = readers(7)
                prezzo1 = (readers(4) * readers(5)) - readers(7) + ((readers(4) * readers(5) - readers(7)) * readers(6))

                ' A discount (cell 7) other than 0 takes this branch. Here the line total is price
                ' times quantity, less the discount, plus VAT on that net amount. Example: price
                ' 10, quantity 2, discount 4, rate 20 gives a net of 16, VAT of 3.2 and a total
                ' of 19.2.
                If DataGridView1.Rows(r).Cells(7).Value <> 0 Then
                    Dim prezzodop, scontos, scontoperc, prezzoprimasenzaiva, prezzocomuneIVA As Double
                    Dim percentualeiva As Integer
                    prezzodop = DataGridView1.Rows(r).Cells(4).Value
                    scontos = DataGridView1.Rows(r).Cells(7).Value
                    scontoperc = DataGridView1.Rows(r).Cells(1).Value
                    ' A rate matching no case leaves percentualeiva at its default of 0, so that
                    ' line gets no VAT.
                    Select Case DataGridView1.Rows(r).Cells(6).Value
                        Case 0
                            percentualeiva = 0
                        Case 4
                            percentualeiva = 4
                        Case 10
                            percentualeiva = 10
                        Case 20
                            percentualeiva = 20
                    End Select
                    prezzoprimasenzaiva = Math.Round(prezzodop * scontoperc - scontos, 2, MidpointRounding.AwayFromZero)
                    prezzocomuneIVA = Math.Round(((prezzoprimasenzaiva * percentualeiva) / 100), 2, MidpointRounding.AwayFromZero)
                    prezzo1 = Math.Round(((prezzodop + (prezzodop - (scontos / scontoperc)) * percentualeiva / 100) * scontoperc - scontos), 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(r).Cells(8).Value = prezzo1

                Else
                    Dim percentualeiva As Integer
                    Dim prezzol As String = DataGridView1.Rows(r).Cells(6).Value.ToString
                    Select Case prezzol
                        Case "Esente"
                            percentualeiva = 0
                        Case "4"
                            percentualeiva = 4
                        Case "10"
                            percentualeiva = 10
                        Case "20"
                            percentualeiva = 20
                    End Select
                    ' With no discount, the unit price plus VAT is rounded before it is multiplied
                    ' by the quantity. Example: price 10, rate 20, quantity 3 gives round(12)
                    ' times 3 = 36.
                    DataGridView1.Rows(r).Cells(8).Value = Math.Round(((DataGridView1.Rows(r).Cells(4).Value + (DataGridView1.Rows(r).Cells(4).Value * (percentualeiva / 100))) - DataGridView1.Rows(r).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(r).Cells(1).Value
                End If


                Dim numero As Integer = 0
                Dim percentualeiva2 As Integer
                ' A zero rate is stored in cell 6 as "0", which matches no case here, so numero
                ' stays 0 and the line is totalled in the first slot along with "Esente".
                Select Case DataGridView1.Rows(r).Cells(6).Value.ToString
                    Case "Esente"
                        numero = 0
                        percentualeiva2 = 0
                    Case "4"
                        numero = 1
                        percentualeiva2 = 4
                    Case "10"
                        numero = 2
                        percentualeiva2 = 10
                    Case "20"
                        numero = 3
                        percentualeiva2 = 20
                End Select
                ' Empty cells start as Nothing, which late-bound addition treats as zero, so the
                ' first item of each rate starts that row's running sums of net amount, discount
                ' and total.
                DataGridView2.Rows(numero).Cells(0).Value = (DataGridView2.Rows(numero).Cells(0).Value + DataGridView1.Rows(r).Cells(5).Value) * 1
                DataGridView2.Rows(numero).Cells(2).Value = DataGridView2.Rows(numero).Cells(2).Value + DataGridView1.Rows(r).Cells(7).Value * 1
                DataGridView2.Rows(numero).Cells(3).Value = (DataGridView2.Rows(numero).Cells(3).Value + DataGridView1.Rows(r).Cells(8).Value) * 1

                ' Across all rates, DataGridView3 collects the summed discounts in cell 0 and the
                ' summed line totals in cell 1.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(r).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(r).Cells(8).Value * 1)

            Next
            readers.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Descrizionerr:
        If Err.Number <> 0 Then
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine _
                & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error with day/month/year, hour:minute, error number and
            ' description to Error.log in the startup folder.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' Fills the customer text boxes and the customer-type radio buttons from the ClienteDDT row of
    ''' the document chosen in ComboBox7 and ComboBox1. Both queries run on objConnectionbis.
    ''' </summary>
    Private Sub riempicampicliente()

        On Error GoTo Descrizionerr
        Dim objCmd As New MySqlCommand
        If objConnectionbis.State = ConnectionState.Closed Then objConnectionbis.Open()
        objCmd.Connection = objConnection
        Dim stringasql As String
        Dim IDFatt As Integer
        stringasql = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim command As New MySqlCommand(stringasql, objConnectionbis)
        command.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        command.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader As MySqlDataReader
        reader = command.ExecuteReader
        reader.Read()
        IDFatt = reader(0)
        reader.Close()
        ' objConnection is opened here, and the label block below closes it on both the success
        ' and the error path.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim comm As MySqlCommand
        stringasql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=@Fattura"
        comm = New MySqlCommand(stringasql, objConnectionbis)
        comm.Parameters.AddWithValue("@Fattura", IDFatt)
        Dim readers As MySqlDataReader
        readers = comm.ExecuteReader
        readers.Read()
        ' Setting TextBox20 and TextBox19 fires their handlers, so any visibility pass from
        ' controlloradiobutton runs before TextBox21 is filled.
        TextBox20.Text = readers(0).ToString
        TextBox19.Text = readers(1).ToString
        TextBox21.Text = readers(2).ToString
        TextBox3.Text = readers(6).ToString
        TextBox4.Text = readers(3).ToString
        TextBox5.Text = readers(4).ToString
        TextBox7.Text = readers(5).ToString
        TextBox18.Text = readers(9).ToString
        TextBox8.Text = readers(7).ToString
        TextBox9.Text = readers(8).ToString
        TextBox22.Text = readers(10).ToString
        ' The radio buttons are set after the text boxes, so the stored value wins over whatever
        ' controlloradiobutton checked. "R" selects RadioButton1, and any other value, including
        ' empty, selects RadioButton2.
        If readers(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If


        readers.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
Descrizionerr:
        ' The label block runs on success too, so objConnection is always closed on exit.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine _
                & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

#End Region
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged

        riempidaticlienti()

        ' Button6 is enabled only while DataGridView1 has rows and ComboBox4 is not empty; both
        ' are tested again after riempidaticlienti runs.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        ' Button3, which opens ModFornitore, is usable only while ComboBox8 has text.
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' All three of TextBox20, TextBox19 and TextBox21 filled shows the choice. TextBox20 filled
    ''' with either of the others empty hides it and forces RadioButton1. TextBox20 empty hides it
    ''' and forces RadioButton2. Example: "X", "", "Y" selects RadioButton1.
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

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Converts the gross price in TextBox12 to net in place, removing the VAT chosen in
        ' ComboBox3. An unmatched rate leaves percentualeiva at 0, so the value is only rounded.
        If TextBox12.Text = "" Then Exit Sub
        Dim prezzolordo As Double = TextBox12.Text
        Dim percentualeiva As Integer
        Select Case ComboBox3.Text
            Case "Esente"
                percentualeiva = 0
            Case "4"
                percentualeiva = 4
            Case "10"
                percentualeiva = 10
            Case "20"
                percentualeiva = 20
        End Select

        ' Example: 122 at "20" gives 122 / 1.2 = 101.666..., shown as 101.67. Each click divides
        ' the current box value again, so two clicks at 20 take 120 to 100 and then 83.33.
        Dim prezzonetto As Double = prezzolordo / (1 + (percentualeiva / 100))
        Math.Round(prezzonetto, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(prezzonetto, 2, MidpointRounding.AwayFromZero)



    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModFornitore.Show()
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If ComboBox9.Text = "" Then Exit Sub
        ' The cap depends on ComboBox9: 30 for 4, 6, 9 or 11, 29 for 2, and 31 otherwise. Example:
        ' ComboBox9 "2" with TextBox1 "31" becomes "29". An empty ComboBox9 or TextBox1 leaves the
        ' text unchanged.
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            If TextBox1.Text > 30 Then
                ' Writing the capped value fires this handler again, but the new value passes the
                ' check, so it does not loop.
                TextBox1.Text = "30"
            End If
        ElseIf TextBox1.Text <> "" Then
            If ComboBox9.Text = 2 Then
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
End Class
