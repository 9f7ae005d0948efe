' Loads a saved Preventivi record into the form, using the number in ComboBox7 and the year in
' ComboBox1 to find its ID. riempirighefattura fills DataGridView1 with one row per
' ContenutoPreventivo line, adds each row into a DataGridView2 row chosen by its percentage and
' into the single DataGridView3 totals row, and after each row calls sistemadecimaliLOAD to pad
' the grid text to two decimals after a comma. riempicampicliente fills the customer text boxes
' and radio buttons from ClientePreventivo for the same ID. Both methods open the shared
' objConnection if it is closed and close it on success. The remaining handlers enable buttons,
' show or hide the heading choice, convert a price and cap TextBox1 at 30, 29 or 31 depending on
' ComboBox9.
Imports MySql.Data.MySqlClient

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the line grid and both totals grids from the database. DataGridView2 is indexed by
    ''' rows 0 to 3 and DataGridView3 by row 0, so those rows must already exist before this runs.
    ''' </summary>
    Private Sub riempirighefattura()

        ' Any runtime error, including no matching row, jumps to ERRORE. The connection-closing
        ' steps at the end are then skipped.
        On Error GoTo ERRORE

        Dim objCmdSelect As New MySqlCommand

        Dim conto As Integer
        Dim IDFatturaAttuale As Integer
        Dim DaRiEp As String
        Dim objCommand2 As MySqlCommand
        Dim objReader2 As MySqlDataReader
        Dim Appoggio As Integer
        Dim Appoggioiva As Integer
        Dim i As Integer
        Dim appoggio3 As Double

        Dim RitornoF, ScontoIvato, ScontoFinale, SommaSconti As Double
        Dim Quantità As Double
        Dim percentuale As Integer
        Dim Imponibile As Double
        Dim Aliquota As Double
        Dim appoggio8 As Double
        Dim appoggio10 As Integer

        Dim ScontoF As Double = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmdSelect.Connection = objConnection

        DaRiEp = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"

        objCommand2 = New MySqlCommand(DaRiEp, objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader2 = objCommand2.ExecuteReader

        ' The result of Read is not checked. If no Preventivi row matches, Item(0) raises an error
        ' and control passes to ERRORE.
        objReader2.Read()

        IDFatturaAttuale = CInt(objReader2.Item(0))

        objReader2.Close()

        ' The count fixes how many grid rows are added and how many times the loop calls Read.
        DaRiEp = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & CStr(IDFatturaAttuale) & ""
        objCommand2 = New MySqlCommand(DaRiEp, objConnection)
        objReader2 = objCommand2.ExecuteReader

        objReader2.Read()

        conto = objReader2.Item(0)

        objReader2.Close()

        If conto > 0 Then

            ' Rows.Add(n) appends n rows. The loop below indexes from 0, so the grid must start
            ' empty.
            DataGridView1.Rows.Add(conto)

            DaRiEp = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & CStr(IDFatturaAttuale) & ""
            objCommand2 = New MySqlCommand(DaRiEp, objConnection)
            objReader2 = objCommand2.ExecuteReader

            ' Each pass reads one ContenutoPreventivo row by column position. Item(4) fills
            ' Cells(1), which is read back later as Quantità. Item(10) becomes Imponibile.
            For i = 0 To conto - 1
                objReader2.Read()
                DataGridView1.Rows(i).Cells(0).Value = objReader2.Item(3).ToString
                DataGridView1.Rows(i).Cells(1).Value = objReader2.Item(4).ToString
                DataGridView1.Rows(i).Cells(2).Value = objReader2.Item(8).ToString
                DataGridView1.Rows(i).Cells(3).Value = objReader2.Item(2).ToString

                DataGridView1.Rows(i).Cells(9).Value = objReader2.Item(10).ToString

                ' Assigning the ToString text to a Double converts it back under the current
                ' culture.
                appoggio3 = objReader2.Item(10).ToString
                Imponibile = objReader2.Item(10).ToString

                DataGridView1.Rows(i).Cells(4).Value = Math.Round(appoggio3, 2, MidpointRounding.AwayFromZero)

                ' Line total is Item(4) times Item(10), rounded away from zero. For example, 3 ×
                ' 2.5 gives 7.5, which sistemadecimaliLOAD later turns into "7,50".
                appoggio3 = objReader2.Item(4) * objReader2.Item(10)

                DataGridView1.Rows(i).Cells(5).Value = Math.Round(appoggio3, 2, MidpointRounding.AwayFromZero)


                ' Item(6) is held as a fraction. A stored 0.22 is shown as 22 in Cells(6), while
                ' ScontoF keeps 0.22 for the calculations below.
                If objReader2.Item(6) = 0 Then
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                    ScontoF = 0
                Else
                    DataGridView1.Rows(i).Cells(6).Value = objReader2.Item(6) * 100
                    ScontoF = objReader2.Item(6)
                End If


                DataGridView1.Rows(i).Cells(7).Value = objReader2.Item(7)

                appoggio3 = (objReader2.Item(4) * objReader2.Item(5)) - objReader2.Item(7) + ((objReader2.Item(4) * objReader2.Item(5)) - objReader2.Item(7)) * objReader2.Item(6)

                ' The branch depends on whether Cells(7), taken from Item(7), is non-zero.
                If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then

                    Aliquota = Imponibile
                    ScontoIvato = CDbl(DataGridView1.Rows(i).Cells(7).Value)
                    Quantità = CDbl(DataGridView1.Rows(i).Cells(1).Value)
                    ' percentuale is an Integer, so a fractional percentage is rounded to a whole
                    ' number before use.
                    percentuale = ScontoF * 100

                    ScontoFinale = Math.Round(((Aliquota * Quantità) - ScontoIvato), 2, MidpointRounding.AwayFromZero)
                    RitornoF = Math.Round(((ScontoFinale * percentuale) / 100), 2, MidpointRounding.AwayFromZero)

                    ' Worked example with Aliquota 10, Quantità 3, ScontoIvato 6 and percentuale
                    ' 22: (10 + (10 - 6/3) * 22/100) * 3 - 6 = 29.28. If Quantità is zero, the same
                    ' expression is taken with the quantity multiplied through.
                    SommaSconti = If(Quantità = 0, (Aliquota * Quantità + (Aliquota * Quantità - ScontoIvato) * percentuale / 100) - ScontoIvato, (CDbl(((Aliquota + (((Aliquota - (ScontoIvato / Quantità)) * percentuale) / 100)) * Quantità) - ScontoIvato)))
                    ' The total is rounded once, after multiplying by the quantity.
                    appoggio8 = Math.Round(SommaSconti, 2, MidpointRounding.AwayFromZero)

                    DataGridView1.Rows(i).Cells(8).Value = appoggio8

                Else

                    ' This branch runs when Cells(7) is zero. The same whole-number percentage is
                    ' used here.
                    appoggio10 = ScontoF * 100

                    ' Here the per-unit value is rounded before it is multiplied by the quantity.
                    ' With Imponibile 10, percentage 22 and quantity 3: round(10 + 2.2 − 0, 2) =
                    ' 12.2, and 12.2 × 3 = 36.6.
                    DataGridView1.Rows(i).Cells(8).Value = (Math.Round(((Imponibile + ((Imponibile * (appoggio10 / 100)))) - (DataGridView1.Rows(i).Cells(7).Value)), 2, MidpointRounding.AwayFromZero)) * DataGridView1.Rows(i).Cells(1).Value

                End If

                'Riporto l'iva come testo per poterla confrontare

                Appoggioiva = 0

                ' The text of Cells(6) selects the DataGridView2 row, 0 to 3, for FIVA1 to FIVA4.
                ' If no case matches, Appoggioiva stays 0 and the line is added into row 0.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString

                    Case FIVA1
                        Appoggioiva = 0
                        Appoggio = FIVA1

                    Case FIVA2
                        Appoggioiva = 1
                        Appoggio = FIVA2

                    Case FIVA3
                        Appoggioiva = 2
                        Appoggio = FIVA3

                    Case FIVA4
                        Appoggioiva = 3
                        Appoggio = FIVA4

                End Select

                'compilo i totali

                DataGridView2.Rows(Appoggioiva).Cells(0).Value = (DataGridView2.Rows(Appoggioiva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                ' Cells(0) accumulates the Cells(5) line totals, Cells(2) the Cells(7) values and
                ' Cells(3) the Cells(8) values. Column 1 is never touched. After the first row
                ' these cells hold padded text, so each later addition depends on VB converting
                ' that text back to a number.
                DataGridView2.Rows(Appoggioiva).Cells(2).Value = DataGridView2.Rows(Appoggioiva).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                DataGridView2.Rows(Appoggioiva).Cells(3).Value = (DataGridView2.Rows(Appoggioiva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

                ' DataGridView3 row 0 sums Cells(7) into column 0 and Cells(8) into column 1
                ' across all rates.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + ((DataGridView1.Rows(i).Cells(7).Value * 1))
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + ((DataGridView1.Rows(i).Cells(8).Value * 1))


                ' This call runs once per line, and each time it reformats the whole of
                ' DataGridView2 and DataGridView3 as well as row i.
                sistemadecimaliLOAD(i)

            Next

            ' The reader must be closed before the connection closes below.
            objReader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub


ERRORE:

        ' Shows the error number and form name to the user, then appends a log line to Error.log
        ' in the application startup folder.
        Call MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

        System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub


    ''' <summary>
    ''' Pads the text of several cells so that it ends with two digits after a comma. It covers
    ''' cells 4, 5, 7 and 8 of the given row, columns 0, 2 and 3 of DataGridView2 rows 0 to 3, and
    ''' columns 0 and 1 of DataGridView3 row 0. Only a comma counts as the decimal separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim app As String
        Dim appindice As Object = ""

        ' The cell value is turned into a String here, so its text follows the current culture's
        ' number formatting.
        app = DataGridView1.Rows(riga).Cells(4).Value
        ' UBound(Split(app, ",")) = 1 means the text contains exactly one comma. "7,5" gets "0" →
        ' "7,50". "3," gets "00" → "3,00". "7,50" gets nothing. Text with no comma, such as "12",
        ' gets ",00" → "12,00".
        If (UBound(Split(app, ",")) = 1) Then
            If (app.LastIndexOf(",") = app.Length - 2) Then
                appindice = "0"
            ElseIf app.LastIndexOf(",") = app.Length - 1 Then
                appindice = "00"
            Else
                appindice = ""
            End If

        Else
            appindice = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = app & appindice

        app = DataGridView1.Rows(riga).Cells(5).Value
        appindice = ""
        If (UBound(Split(app, ",")) = 1) Then
            If (app.LastIndexOf(",") = app.Length - 2) Then
                appindice = "0"
            ElseIf app.LastIndexOf(",") = app.Length - 1 Then
                appindice = "00"
            Else
                appindice = ""
            End If

        Else
            appindice = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = app & appindice

        app = DataGridView1.Rows(riga).Cells(7).Value
        appindice = ""
        If (UBound(Split(app, ",")) = 1) Then
            If (app.LastIndexOf(",") = app.Length - 2) Then
                appindice = "0"
            ElseIf app.LastIndexOf(",") = app.Length - 1 Then
                appindice = "00"
            Else
                appindice = ""
            End If

        Else
            appindice = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = app & appindice

        app = DataGridView1.Rows(riga).Cells(8).Value
        appindice = ""
        If (UBound(Split(app, ",")) = 1) Then
            If (app.LastIndexOf(",") = app.Length - 2) Then
                appindice = "0"
            ElseIf app.LastIndexOf(",") = app.Length - 1 Then
                appindice = "00"
            Else
                appindice = ""
            End If

        Else
            appindice = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = app & appindice

        app = ""

        ' Column 1 is skipped by the empty Case 1, matching the totals code, which never writes
        ' that column.
        For riga2 = 0 To 3
            For colonna2 = 0 To 3
                Select Case colonna2
                    Case 1
                    Case Else
                        app = DataGridView2.Rows(riga2).Cells(colonna2).Value
                        appindice = ""
                        If (UBound(Split(app, ",")) = 1) Then
                            If (app.LastIndexOf(",") = app.Length - 2) Then
                                appindice = "0"
                            ElseIf app.LastIndexOf(",") = app.Length - 1 Then
                                appindice = "00"
                            Else
                                appindice = ""
                            End If

                        Else
                            appindice = ",00"
                        End If
                        DataGridView2.Rows(riga2).Cells(colonna2).Value = app & appindice
                End Select
            Next
        Next

        app = ""

        For colonna2 = 0 To 1

            app = DataGridView3.Rows(0).Cells(colonna2).Value
            appindice = ""
            If (UBound(Split(app, ",")) = 1) Then
                If (app.LastIndexOf(",") = app.Length - 2) Then
                    appindice = "0"
                ElseIf app.LastIndexOf(",") = app.Length - 1 Then
                    appindice = "00"
                Else
                    appindice = ""
                End If

            Else
                appindice = ",00"
            End If
            DataGridView3.Rows(0).Cells(colonna2).Value = app & appindice
        Next

    End Sub

    ''' <summary>
    ''' Looks up the same Preventivi ID, then copies the matching ClientePreventivo row into the
    ''' customer text boxes by position in the SELECT list.
    ''' </summary>
    Private Sub riempicampicliente()

        On Error GoTo ERRORE

        Dim objCmdSelect As New MySqlCommand

        Dim IDFatturaAttuale As Integer
        Dim DaRiEp As String
        Dim objCommand2 As MySqlCommand
        Dim objReader2 As MySqlDataReader


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmdSelect.Connection = objConnection

        DaRiEp = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"

        objCommand2 = New MySqlCommand(DaRiEp, objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)

        objReader2 = objCommand2.ExecuteReader

        objReader2.Read()

        IDFatturaAttuale = CInt(objReader2.Item(0))

        objReader2.Close()

        ' The connection is normally still open here, because only the reader was closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        DaRiEp = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & CStr(IDFatturaAttuale) & ""
        objCommand2 = New MySqlCommand(DaRiEp, objConnection)
        objReader2 = objCommand2.ExecuteReader

        objReader2.Read()

        ' Setting TextBox20 and TextBox19 raises their TextChanged handlers, which run
        ' controlloradiobutton and may check a radio button.
        TextBox20.Text = objReader2.Item(0).ToString
        TextBox19.Text = objReader2.Item(1).ToString
        TextBox21.Text = objReader2.Item(2).ToString

        TextBox3.Text = objReader2.Item(6).ToString
        TextBox4.Text = objReader2.Item(3).ToString
        TextBox5.Text = objReader2.Item(4).ToString
        TextBox7.Text = objReader2.Item(5).ToString
        TextBox18.Text = objReader2.Item(9).ToString
        TextBox8.Text = objReader2.Item(7).ToString
        TextBox9.Text = objReader2.Item(8).ToString
        TextBox22.Text = objReader2.Item(10).ToString

        ' This runs after the text boxes are filled, so the stored Intestazione overrides whatever
        ' controlloradiobutton chose. "R" checks RadioButton1 and any other value checks
        ' RadioButton2.
        If objReader2.Item(11).ToString = "R" Then

            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        objReader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub


ERRORE:

        Call MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

        System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged

        ' Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text. Otherwise it
        ' is disabled.
        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub ComboBox8_TextChanged(sender As Object, e As EventArgs) Handles ComboBox8.TextChanged

        If ComboBox8.Text <> "" Then
            ' Button3 follows whether ComboBox8 has any text.
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If

    End Sub


    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged


        ' TextBox20 and TextBox19 re-evaluate the radio buttons. TextBox21 has no handler here, so
        ' a change to it alone does not.
        Call controlloradiobutton()


    End Sub


    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged

        Call controlloradiobutton()

    End Sub

    ''' <summary>
    ''' There are three outcomes. If TextBox20, TextBox19 and TextBox21 are all filled, the picture,
    ''' label and both radio buttons are shown and the checked state is kept. If TextBox20 is filled
    ''' but one of the others is empty, they are hidden and RadioButton1 is checked. If TextBox20 is
    ''' empty, they are hidden and RadioButton2 is checked.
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

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim IvaIncl2 As Double
        Dim Iva As String
        Dim Prezzo As Double
        Dim PrezzoIVAlcalc As Double
        Dim i As Integer

        ' CDbl and CInt raise on non-numeric text, and this method has no error handler.
        Prezzo = CDbl(TextBox12.Text)

        Iva = ComboBox3.Text

        i = CInt(ComboBox3.Text)

        ' Takes the percentage out of the price. For example, 122 with rate 22 gives 122 / 1.22 =
        ' 100. The rate goes through CInt, so it is a whole number.
        IvaIncl2 = Prezzo / (1 + i / 100)
        PrezzoIVAlcalc = Math.Round(IvaIncl2, 2, MidpointRounding.AwayFromZero)
        ' The result is written back rounded to three decimals.
        TextBox12.Text = Math.Round(IvaIncl2, 3, MidpointRounding.AwayFromZero)

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim cod As String = e.KeyChar

        On Error Resume Next

        ' Blocks every key that IsNumeric rejects, except backspace (character code 8), so only
        ' digits can be typed.
        If IsNumeric(cod) = False And Asc(cod) <> 8 Then

            e.Handled = True

        End If

    End Sub


    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

        ' ComboBox9 values 11, 9, 4 and 6 cap the number at 30, the value 2 caps it at 29, and
        ' every other value caps it at 31.
        If (Val(ComboBox9.Text) = 11 Or Val(ComboBox9.Text) = 9 Or Val(ComboBox9.Text) = 4 Or Val(ComboBox9.Text) = 6) And IsNumeric(TextBox1.Text) Then

            If TextBox1.Text > 30 Then
                ' Assigning the text re-raises this handler. The inner call sees the capped value
                ' and runs MODrighe and MODrighe2, and the outer call then runs them again.
                TextBox1.Text = "30"

            End If

        ElseIf IsNumeric(TextBox1.Text) Then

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

        ' MODrighe and MODrighe2 run only when TextBox1 holds a number, so clearing the box does
        ' not trigger them.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) = True Then
            MODrighe()
            MODrighe2()
        End If


    End Sub

End Class
