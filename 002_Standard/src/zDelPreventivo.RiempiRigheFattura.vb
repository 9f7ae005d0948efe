' Loads a saved quote back into the form. A quote ID is found from the number in ComboBox7 and the
' year in ComboBox1, and its item rows fill DataGridView1. Per-row amounts are summed into
' DataGridView2, one row per rate matched against FIVA1 to FIVA4, and into the single-row totals
' grid DataGridView3. riempicampicliente uses the same ID lookup to fill the customer text boxes
' and the radio choice; both methods share objConnection, open it if it is closed, and close it at
' the end or in their error handler. After each item row, sistemadecimaliLOAD rewrites amounts as
' comma-decimal text with two digits, and the sums for the next row read that text back as
' numbers.
Imports MySql.Data.MySqlClient
Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RadioButton1 stands for a stored Intestazione of "R" and RadioButton2 for any other value;
    ''' controlloradiobutton shows or hides both together with Label29 and PictureBox3.
    ''' </summary>
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' ComboBox7 and ComboBox1 must name an existing quote; if the ID query returns no row, reading
    ''' Reader3(0) fails and control jumps to Err_ before any grid row is added.
    ''' </summary>
    Private Sub riempirighefattura()

        Dim Sconto As Double = 0
        On Error GoTo Err_

        Dim Comm As New MySqlCommand
        ' The connection is closed at the end even if it was already open when the method started.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Comm.Connection = objConnection

        Dim SQLSTRING As String
        Dim COMM1, COMM2, COMM3 As MySqlCommand
        Dim Reader1, Reader2, Reader3 As MySqlDataReader
        Dim Fattura As Integer
        Dim scontochiave As Integer
        Dim scontomerchiave As Integer

        SQLSTRING = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        COMM3 = New MySqlCommand(SQLSTRING, objConnection)
        COMM3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        COMM3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Reader3 = COMM3.ExecuteReader
        Reader3.Read()

        Fattura = Reader3(0)
        Reader3.Close()

        ' The count sets both how many rows are added and how many times Reader2 is read below; if
        ' the SELECT returns fewer rows, Read returns False, the next column read fails and
        ' control goes to Err_.
        SQLSTRING = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & Fattura & ""
        COMM1 = New MySqlCommand(SQLSTRING, objConnection)
        Reader1 = COMM1.ExecuteReader
        Reader1.Read()

        Dim conta As Integer
        conta = Reader1(0)
        ' Rows are appended, not replaced, and are filled from index 0. All three grids must be
        ' empty before this runs, or old rows and totals get mixed in. A quote with no items adds
        ' no rows.
        If conta > 0 Then DataGridView1.Rows.Add(conta)

        Reader1.Close()

        SQLSTRING = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & Fattura & ""
        COMM2 = New MySqlCommand(SQLSTRING, objConnection)
        Reader2 = COMM2.ExecuteReader
        Dim i As Integer
        ' Each source row fills cells 0 to 8: columns 3, 4, 8 and 2 are copied as text, column 10
        ' is the unit price, column 4 multiplies it, column 6 is a fraction shown as a percentage,
        ' and column 7 is a flat discount amount.
        For i = 0 To conta - 1
            Reader2.Read()
            DataGridView1.Rows(i).Cells(0).Value = (Reader2(3)).ToString
            DataGridView1.Rows(i).Cells(1).Value = (Reader2(4)).ToString
            DataGridView1.Rows(i).Cells(2).Value = (Reader2(8)).ToString
            DataGridView1.Rows(i).Cells(3).Value = (Reader2(2)).ToString
            Dim PREZZOIMPONIBILE As Double
            Dim prezzoNIVA As Double
            PREZZOIMPONIBILE = CType((Reader2(10)).ToString, Double)
            prezzoNIVA = CType((Reader2(10)).ToString, Double)

            ' Rounding is to 2 places with halves away from zero, so 0.125 becomes 0.13, where the
            ' default banker's rounding of Math.Round would give 0.12.
            DataGridView1.Rows(i).Cells(4).Value = Math.Round(PREZZOIMPONIBILE, 2, MidpointRounding.AwayFromZero)
            PREZZOIMPONIBILE = Reader2(4) * Reader2(10)
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(PREZZOIMPONIBILE, 2, MidpointRounding.AwayFromZero)

            ' A zero fraction stores the string "0", which is text that Select Case below can
            ' match; any other value stores column 6 × 100, so 0.25 becomes 25.
            If Reader2(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                Sconto = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = (Reader2(6) * 100)
                Sconto = Reader2(6)
            End If

            DataGridView1.Rows(i).Cells(7).Value = Reader2(7)
            PREZZOIMPONIBILE = (((Reader2(4) * Reader2(5)) - Reader2(7)) + (((Reader2(4) * Reader2(5)) - Reader2(7)) * Reader2(6)))
            ' Only a line with no discount takes the Else branch.
            If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
                Dim Prezzoprodottopiunumero As Double
                Dim Sconto3 As Double
                Dim totale_imponibile, totale_Iva As Double
                Dim valori As Double
                Prezzoprodottopiunumero = prezzoNIVA
                Sconto3 = DataGridView1.Rows(i).Cells(7).Value
                valori = DataGridView1.Rows(i).Cells(1).Value
                scontochiave = (Sconto * 100)
                totale_imponibile = Math.Round((Prezzoprodottopiunumero * valori) - Sconto3, 2, MidpointRounding.AwayFromZero)
                totale_Iva = Math.Round(totale_imponibile * scontochiave / 100, 2, MidpointRounding.AwayFromZero)
                ' scontochiave is an Integer, so the percentage is rounded to a whole number. The
                ' discount is spread over the units: price 10, column 4 = 2, discount 4 and 25%
                ' give (10 + (10 − 4/2) × 0.25) × 2 − 4 = 20, the same as (10 × 2 − 4) × 1.25.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round(((Prezzoprodottopiunumero + (Prezzoprodottopiunumero - Sconto3 / valori) * scontochiave / 100) * valori) - Sconto3, 2, MidpointRounding.AwayFromZero)
            Else
                ' Here the price plus the percentage is rounded per unit before being multiplied
                ' by cell 1: price 10 at 25% with cell 1 = 3 gives 12.5 × 3 = 37.5.
                scontomerchiave = (Sconto * 100)

                DataGridView1.Rows(i).Cells(8).Value = Math.Round(prezzoNIVA + prezzoNIVA * (scontomerchiave / 100) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
            End If

            ''''FIIIIIVAAA'''''
            Dim contfiva As Integer = 0
            ' The text of cell 6 picks the DataGridView2 row: FIVA1 to FIVA4 map to rows 0 to 3,
            ' and a value matching none of them leaves contfiva at 0, so that line is summed into
            ' row 0.
            Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                Case FIVA1
                    contfiva = 0
                    scontomerchiave = FIVA1
                Case FIVA2
                    contfiva = 1
                    scontomerchiave = FIVA2
                Case FIVA3
                    contfiva = 2
                    scontomerchiave = FIVA3
                Case FIVA4
                    contfiva = 3
                    scontomerchiave = FIVA4

            End Select
            ' DataGridView2 needs at least four rows. Column 0 accumulates cell 5, column 2 the
            ' discount and column 3 the line total. Multiplying by 1 makes an operand numeric so
            ' that + adds rather than joining two strings, since earlier calls to
            ' sistemadecimaliLOAD leave these cells as text.
            DataGridView2.Rows(contfiva).Cells(0).Value = (DataGridView2.Rows(contfiva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            DataGridView2.Rows(contfiva).Cells(2).Value = DataGridView2.Rows(contfiva).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
            DataGridView2.Rows(contfiva).Cells(3).Value = (DataGridView2.Rows(contfiva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

            'REGISTRISOMMARIO
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)
            ' Formatting runs after the sums, so this row's values are added while still numeric
            ' and only then become padded text.
            sistemadecimaliLOAD(i)
        Next i

        Reader2.Close()

        ' State 1 is ConnectionState.Open.
        If objConnection.State = 1 Then
            objConnection.Close()
        End If
        Exit Sub
' Any runtime error after On Error GoTo lands here: the connection is closed, the error number is
' shown, and a line with date, time, number, Err.Erl, form name and description is appended to
' Error.log, which AppendAllText creates if it is absent.
Err_:
        If Err.Number <> False Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
                 + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            Dim error1 As String() = {Date.Now.Day.ToString & "/", Date.Now.Month.ToString & "/", Date.Now.Year.ToString & " Ora:", Date.Now.Hour & ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(percorso, String.Concat(error1))
        Else

        End If

    End Sub
    ''' <summary>
    ''' Pads amounts to two decimals after a comma, so it assumes the number text uses a comma
    ''' separator: "12" becomes "12,00", "12,5" becomes "12,50", "12," becomes "12,00" and "12,34"
    ''' stays. Padded text comes back unchanged, which matters because the summary grids are padded
    ''' again after every item row.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim windec As Object = ""
        ' The same padding is applied in turn to cells 4, 5, 7 and 8 of row riga.
        Dim s As String = DataGridView1.Rows(riga).Cells(4).Value

        If UBound(Split(s, ",")) = 1 Then
            If s.LastIndexOf(",") = s.Length - 2 Then
                windec = "0"
            ElseIf s.LastIndexOf(",") = s.Length - 1 Then
                windec = "00"
            Else
                windec = ""
            End If
        Else
            windec = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = s & windec

        Dim s1 As String = DataGridView1.Rows(riga).Cells(5).Value
        windec = ""

        If UBound(Split(s1, ",")) = 1 Then
            If s1.LastIndexOf(",") = s1.Length - 2 Then
                windec = "0"
            ElseIf s1.LastIndexOf(",") = s1.Length - 1 Then
                windec = "00"
            Else
                windec = ""
            End If
        Else
            windec = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = s1 & windec

        Dim s2 As String = DataGridView1.Rows(riga).Cells(7).Value
        windec = ""
        If UBound(Split(s2, ",")) = 1 Then
            If s2.LastIndexOf(",") = s2.Length - 2 Then
                windec = "0"
            ElseIf s2.LastIndexOf(",") = s2.Length - 1 Then
                windec = "00"
            Else
                windec = ""
            End If
        Else
            windec = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = s2 & windec

        Dim s3 As String = DataGridView1.Rows(riga).Cells(8).Value
        windec = ""
        If UBound(Split(s3, ",")) = 1 Then
            If s3.LastIndexOf(",") = s3.Length - 2 Then
                windec = "0"
            ElseIf s3.LastIndexOf(",") = s3.Length - 1 Then
                windec = "00"
            Else
                windec = ""
            End If
        Else
            windec = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = s3 & windec

        'FIVA


        Dim sn As String = ""
        Dim righe As Integer = 0
        ' Walks the four rows of DataGridView2 and pads columns 0, 2 and 3, leaving column 1 as it
        ' is; the grid must have at least four rows.
        Do
            Dim colonne As Integer = 0
            Do
                If colonne = 1 Then

                Else
                    sn = DataGridView2.Rows(righe).Cells(colonne).Value

                    windec = ""
                    If UBound(Split(sn, ",")) = 1 Then
                        If sn.LastIndexOf(",") = sn.Length - 2 Then
                            windec = "0"
                        ElseIf sn.LastIndexOf(",") = sn.Length - 1 Then
                            windec = "00"
                        Else
                            windec = ""
                        End If
                    Else
                        windec = ",00"
                    End If
                    DataGridView2.Rows(righe).Cells(colonne).Value = sn & windec
                End If


                colonne += 1
            Loop Until colonne = 4
            righe += 1
        Loop Until righe = 4

        '_________REGISTRO

        sn = ""
        righe = 0
        ' Here righe serves as a column index: cells 0 and 1 of the single summary row of
        ' DataGridView3 are padded.
        Do

            sn = DataGridView3.Rows(0).Cells(righe).Value

            windec = ""
            If UBound(Split(sn, ",")) = 1 Then
                If sn.LastIndexOf(",") = sn.Length - 2 Then
                    windec = "0"
                ElseIf sn.LastIndexOf(",") = sn.Length - 1 Then
                    windec = "00"
                Else
                    windec = ""
                End If
            Else
                windec = ",00"
            End If
            DataGridView3.Rows(0).Cells(righe).Value = sn & windec
            righe += 1
        Loop Until righe = 2

    End Sub
    ''' <summary>
    ''' Fills the customer fields for the quote chosen by ComboBox7 and ComboBox1, with the same
    ''' lookup and error handling as riempirighefattura; a missing quote or a missing
    ''' ClientePreventivo row makes a column read fail and sends control to Err_.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo Err_

        Dim Comm As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Comm.Connection = objConnection

        Dim SQLSTRING As String
        Dim COMM1, COMM3 As MySqlCommand
        Dim Reader1, Reader3 As MySqlDataReader
        Dim Fattura As Integer
        Dim scontochiave As Integer
        Dim Sconto As Double
        Dim scontomerchiave As Integer

        SQLSTRING = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        COMM3 = New MySqlCommand(SQLSTRING, objConnection)
        COMM3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        COMM3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Reader3 = COMM3.ExecuteReader
        Reader3.Read()

        Fattura = Reader3(0)
        Reader3.Close()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        SQLSTRING = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & Fattura & ""
        COMM1 = New MySqlCommand(SQLSTRING, objConnection)
        Reader1 = COMM1.ExecuteReader

        Reader1.Read()
        ' Setting TextBox20 and TextBox19 fires their TextChanged handlers, which run
        ' controlloradiobutton and may change the radio choice; the stored Intestazione is applied
        ' after them, so it decides the final selection.
        TextBox20.Text = (Reader1(0)).ToString
        TextBox19.Text = (Reader1(1)).ToString
        TextBox21.Text = (Reader1(2)).ToString
        TextBox3.Text = (Reader1(6)).ToString
        TextBox4.Text = (Reader1(3)).ToString
        TextBox5.Text = (Reader1(4)).ToString
        TextBox7.Text = (Reader1(5)).ToString
        TextBox18.Text = (Reader1(9)).ToString
        TextBox8.Text = (Reader1(7)).ToString
        TextBox9.Text = (Reader1(8)).ToString
        TextBox22.Text = (Reader1(10)).ToString
        ' Only the exact text "R" checks RadioButton1; any other value, including a NULL that
        ' ToString turns into an empty string, checks RadioButton2.
        If (Reader1(11)).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        Reader1.Close()

        If objConnection.State = 1 Then
            objConnection.Close()
        End If
        Exit Sub
Err_:
        If Err.Number <> False Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
                 + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            Dim error1 As String() = {Date.Now.Day.ToString & "/", Date.Now.Month.ToString & "/", Date.Now.Year.ToString & " Ora:", Date.Now.Hour & ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(percorso, String.Concat(error1))
        Else

        End If
    End Sub
    ''' <summary>
    ''' Button6 is enabled only when DataGridView1 has at least one row and ComboBox4 is not empty;
    ''' And evaluates both sides.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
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
    ''' Shows the radio choice with Label29 and PictureBox3 only when TextBox20, TextBox19 and
    ''' TextBox21 all have text. Otherwise it hides them and sets a value: RadioButton1 when
    ''' TextBox20 has text but TextBox19 or TextBox21 is empty, and RadioButton2 when TextBox20 is
    ''' empty. For example, "X", "" and "Y" check RadioButton1.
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
    ''' A real year enables ComboBox9, fills it through riempimesi, clears and disables ComboBox7
    ''' and then calls cancellafattura. "Nessun preventivo emesso" disables ComboBox9, ComboBox7 and
    ''' ComboBox8, and "Selezionare un Anno." changes nothing.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged

        'ANNO
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessun preventivo emesso" Then
            ComboBox9.Enabled = True
            Call riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            Call cancellafattura()
        ElseIf ComboBox1.Text = "Nessun preventivo emesso" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If



    End Sub
End Class
