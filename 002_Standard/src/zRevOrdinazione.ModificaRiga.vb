' Edits the selected order line in DataGridView1 from the form's input controls, keeps the
' per-rate summary grid DataGridView2 and the totals grid DataGridView3 in step, and fills
' TextBox13 from the database when ComboBox6 changes. modificariga first removes the row's old
' amounts from both summary grids and calls controlloartiva. It then rewrites the row's cells and
' recomputes its gross amount. The order matters: the totals are adjusted from the old values
' before the row is overwritten. The combo handler uses the shared objConnection and closes it
' when done.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

#Region "Input Dati"
    ''' <summary>
    ''' Returns True once the discount in TextBox14 has parsed. An error before that, such as no
    ''' current row or a non-numeric discount, leaves it False. Errors after that are reported but
    ''' still return True.
    ''' </summary>
    Private Function modificariga() As Boolean
        'testo imposta il contenuto del datagridivew
        On Error GoTo Errore

        'modifico aliquota dopo che l'ho fatto scorrare prima del cambiamento
        Dim TESTO As String
        Dim ALIQ As Integer
        Dim I As Integer = 0

        TESTO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString()
        If TESTO = CStr(FIVA1) Then
            'campo fiva1
            I = 0
            ALIQ = FIVA1

        ElseIf TESTO = CStr(FIVA2) Then
            'campo fiva2
            I = 1
            ALIQ = FIVA2
        ElseIf TESTO = CStr(FIVA3) Then
            'campo fiva3
            I = 2
            ALIQ = FIVA3
        ElseIf TESTO = CStr(FIVA4) Then
            'campo fiva4
            I = 3
            ALIQ = FIVA4
        End If

        ' The discount is parsed before the row changes, so the branch at the end follows the
        ' discount now typed. CDbl fails on non-numeric text and jumps to Errore.
        Dim sconto As Double = CDbl(TextBox14.Text)
        modificariga = True
        ' The old contributions are subtracted using the values still in the row: column 5
        ' (quantity times price) from summary column 0, column 7 (discount) from column 2, and
        ' column 8 (gross) from column 3. For example, a summary of 100 less a row gross of 24.4
        ' leaves 75.6.
        DataGridView2.Rows(I).Cells(0).Value = Math.Round(DataGridView2.Rows(I).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)

        DataGridView2.Rows(I).Cells(2).Value = Math.Round(DataGridView2.Rows(I).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(I).Cells(3).Value = Math.Round(DataGridView2.Rows(I).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)


        'aggiorno imponibile con sottotraendo totale
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        'aggiorno iva con stotrazionetotale
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
        controlloartiva()

        Dim denghhhhh As Object

        ' With exactly one comma in the price text, Split yields two parts and UBound is 1, so no
        ' suffix is added. Otherwise ",00" is appended, so a price of 10 is stored as "10,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then

            denghhhhh = ""
        Else

            denghhhhh = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Dim seno As Double
        ' TryParse leaves seno at 0 when the text is not a number, so the price cells become 0
        ' instead of raising. Column 4 keeps two decimals, while column 9 keeps three and feeds
        ' the gross calculations.
        Double.TryParse(TextBox12.Text, seno)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(seno, 2, MidpointRounding.AwayFromZero).ToString & denghhhhh
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(seno, 3, MidpointRounding.AwayFromZero).ToString & denghhhhh

        ' A rate of "0" stores 0 in column 6, sets the form field ARTIVA to 1 and disables
        ' ComboBox6. Any other rate text is stored as typed.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False

        Else

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then

            denghhhhh = ""
        Else

            denghhhhh = ",00"
        End If

        ' Multiplying by 1D turns the text into a number before the suffix is concatenated. The
        ' suffix follows the same comma rule as the price.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1D * CDbl(TextBox14.Text) & denghhhhh
        ' Column 5 is quantity times the column 4 price string, relying on late-bound conversion
        ' of both cells.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        'importante contiene lo scconto senz'iva
        Dim PRIMOTEST As Double
        PRIMOTEST = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        '.........................................................................................


        If sconto <> 0 Then
            Dim PD7 As Double
            Dim PD1, PD2, PD3 As Double
            Dim PD5 As Integer
            Dim PD6, PD7A As Double
            Dim PD8 As Object

            ' With a discount, the gross is computed once on the whole line from the three-decimal
            ' price, the discount, the quantity and the rate read back from the row. PD5 is an
            ' Integer, so the rate is taken as a whole number.
            PD1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            PD2 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            PD3 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            PD5 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value

            PD6 = Math.Round(PD1 * PD3 - PD2, 2, MidpointRounding.AwayFromZero)
            PD7 = Math.Round(PD6 * PD5 / 100, 2, MidpointRounding.AwayFromZero)
            ' Example: price 10, quantity 2, discount 4, rate 22 gives 20 + (20 - 4) * 0.22 - 4 =
            ' 19.52. It does not divide by the quantity, so a quantity of 0 gives a finite value.
            PD7A = Math.Round(PD1 * PD3 + (PD1 * PD3 - PD2) * PD5 / 100 - (PD2), 2, MidpointRounding.AwayFromZero)
            PD8 = PD7A
            'giusta
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = PD8
        Else
            ' Without a discount, the gross per unit is rounded first and then multiplied by the
            ' quantity. For price 10, rate 22 and quantity 2: 10 + 2.2 - 0 = 12.2, then 24.4.
            Double.TryParse(TextBox12.Text, seno)
            seno = Math.Round(seno, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((seno + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

Errore:
        ' This label is reached by normal fall-through as well as by error, so the Err.Number
        ' check keeps a normal run silent. On error, a message is shown and one line with the
        ' date, time, number, Erl and description is appended to Error.log in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percpath As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(percpath, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & CType(Err.Number, String) & " Line:" & CType(Err.Erl, String) & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Function

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        ' This local ARTIVA hides the form field of the same name, so the selection leaves that
        ' field unchanged.
        Dim ARTIVA As String = ComboBox6.Text
        Dim STRINCQ As Object

        STRINCQ = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@ARTIVA"
        objCommand = New MySqlCommand(STRINCQ, objConnection)
        ' The combo text is passed as a query parameter, not spliced into the SQL string.
        objCommand.Parameters.AddWithValue("@ARTIVA", ARTIVA)
        objReader = objCommand.ExecuteReader()
        Try
            ' Only the first returned row is read into TextBox13; with none it is left as it is.
            If objReader.Read() Then TextBox13.Text = objReader.Item(0).ToString
        Finally
            objReader.Close()

            ' The connection is closed whenever it is open at this point, even if it was already
            ' open before this handler ran.
            If objConnection.State = ConnectionState.Open Then

                objConnection.Close()

            End If
        End Try

    End Sub

#End Region

End Class
