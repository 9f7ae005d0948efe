' Loads a stored invoice into this form, identified by the number, year and numbering chosen in
' ComboBox7, ComboBox1 and ComboBox10. riempirighefattura fills DataGridView1 with its lines and
' adds each line's amounts into totals in DataGridView2 and DataGridView3, then calls
' sistemadecimaliLOAD to write every amount as text with two comma decimals. riempicampicliente
' uses the same lookup to fill the customer text boxes. Both loaders open the shared objConnection
' if it is closed and close it on exit or error, logging failures to Error.log. The TextChanged
' handlers show or hide the radio-button choice depending on which name fields are filled, and the
' year handler resets the dependent selectors.
Imports MySql.Data.MySqlClient

Imports System.IO

Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown or hidden with the radio buttons by the TextBox20 and TextBox19 handlers, while
    ''' controlloradiobutton applies the same rule to Label29.
    ''' </summary>
    Friend WithEvents Label28 As System.Windows.Forms.Label

    ''' <summary>
    ''' Reads every stored line of the selected invoice into DataGridView1, one grid row per record,
    ''' and adds each line's amounts to the per-row totals in DataGridView2 (rows 0 to 3) and the
    ''' invoice totals in DataGridView3 row 0; these totals are only ever added to here, never
    ''' reset.
    ''' </summary>
    Private Sub riempirighefattura()


        ' Any failure, such as reading the ID when no invoice matches the three selectors, jumps
        ' to generroerrore, which closes the connection, shows a message and appends to Error.log.
        On Error GoTo generroerrore

        Dim objCommand As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        objCommand.Connection = objConnection

        ' The three selectors together identify the invoice; only the first matching row's ID is
        ' read.
        Dim sqlIDFattura As String = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione)"

        Dim ObjIDFattura As New MySqlCommand(sqlIDFattura, objConnection)
        ObjIDFattura.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        ObjIDFattura.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        ObjIDFattura.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)

        Dim readerIDFattura As MySqlDataReader

        readerIDFattura = ObjIDFattura.ExecuteReader

        readerIDFattura.Read()

        Dim IDFattura As Integer = readerIDFattura.Item(0)

        readerIDFattura.Close()

        Dim sqlnumeroArticoli As String = "SELECT count(*) FROM ContenutoFattura WHERE Fattura=" & IDFattura & ""

        Dim ObjNumerorighe As New MySqlCommand(sqlnumeroArticoli, objConnection)

        Dim readerNumerorighe As MySqlDataReader

        readerNumerorighe = ObjNumerorighe.ExecuteReader

        readerNumerorighe.Read()

        Dim NumeroRighe As Integer = readerNumerorighe.Item(0)

        readerNumerorighe.Close()


        ' A zero count skips all grid work, leaving DataGridView1 and the totals untouched.
        If NumeroRighe > 0 Then

            ' Rows are appended but written from index 0, so the grid must be empty
            ' beforehand or the new values overwrite older rows.
            DataGridView1.Rows.Add(NumeroRighe)

            Dim sqlleggiRighe As String = "SELECT * FROM ContenutoFattura WHERE Fattura=" & IDFattura & ""
            Dim objleggireRighe As New MySqlCommand(sqlleggiRighe, objConnection)
            Dim leggirighe As MySqlDataReader
            leggirighe = objleggireRighe.ExecuteReader

            Dim i As Integer
            Dim sc As Double = 0

            For i = 0 To NumeroRighe - 1

                leggirighe.Read()

                DataGridView1.Rows(i).Cells(0).Value = leggirighe.Item(3).ToString 'descrizione*
                DataGridView1.Rows(i).Cells(1).Value = leggirighe.Item(4).ToString 'quanittà
                DataGridView1.Rows(i).Cells(2).Value = leggirighe.Item(8).ToString 'unità di misura
                DataGridView1.Rows(i).Cells(3).Value = leggirighe.Item(2).ToString 'codice*
                ' importonetto is rounded only for display in cell 4; the net price below is
                ' computed from importonetto2, the same unrounded price.
                Dim importonetto As Double = leggirighe.Item(9).ToString 'prezzo
                Dim importonetto2 As Double = leggirighe.Item(9).ToString
                Dim prezzoTT As Double

                ' AwayFromZero sends exact midpoints up in magnitude: a price of 10.125 shows as
                ' 10.13, where banker's rounding would give 10.12.
                DataGridView1.Rows(i).Cells(4).Value = System.Math.Round(importonetto, 2, MidpointRounding.AwayFromZero) 'prezzo con due cifre decimali

                prezzoTT = leggirighe.Item(4) * leggirighe.Item(9)
                DataGridView1.Rows(i).Cells(5).Value = System.Math.Round(prezzoTT, 2, MidpointRounding.AwayFromZero)

                ' sc is reassigned on every line, so the percentage used for the net price never
                ' carries over from the previous line.
                If leggirighe.Item(6) = 0 Then

                    DataGridView1.Rows(i).Cells(6).Value = "0"

                    sc = 0

                Else
                    ' A stored fraction of 0.22 displays as 22, and this displayed number is what
                    ' later picks the totals row by matching FIVA1 to FIVA4.
                    DataGridView1.Rows(i).Cells(6).Value = leggirighe.Item(6) * 100 'sconto %

                    sc = leggirighe.Item(6)

                End If

                DataGridView1.Rows(i).Cells(7).Value = leggirighe.Item(7)  'sconto in euro
                'importo lordo
                prezzoTT = (leggirighe.Item(4) * leggirighe.Item(5)) - leggirighe.Item(7) + ((leggirighe.Item(4) * leggirighe.Item(5)) - leggirighe.Item(7)) * leggirighe.Item(6)
                'importo netto
                If DataGridView1.Rows(i).Cells(7).Value <> 0 Then

                    ' With an amount discount s over quantity Q the net is ((P + (P - s/Q) *
                    ' pc/100) * Q) - s, rounded to two decimals: for P = 10, s = 5, Q = 2, pc = 10
                    ' this is ((10 + 7.5 * 0.10) * 2) - 5 = 16.5.
                    Dim PUNOCS As Double = importonetto2
                    Dim scttval As Double = DataGridView1.Rows(i).Cells(7).Value
                    Dim QTAscrow As Double = DataGridView1.Rows(i).Cells(1).Value
                    ' Conversion to Integer rounds the percentage to a whole number; a fraction of
                    ' 0.125 gives 12, since VB rounds 12.5 to the even integer.
                    Dim pscontati As Integer = sc * 100
                    Dim baseimpgi As Double = Math.Round((PUNOCS * QTAscrow) - scttval, 2, MidpointRounding.AwayFromZero)
                    Dim sogglev As Double = Math.Round((baseimpgi * pscontati) / 100, 2, MidpointRounding.AwayFromZero)

                    Dim test = Math.Round((((PUNOCS + ((PUNOCS - (scttval / QTAscrow)) * pscontati) / 100) * QTAscrow) - scttval), 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(i).Cells(8).Value = test

                Else

                    ' Without an amount discount the net is round(P + P * pc/100, 2) * Q, with
                    ' only the unit value rounded: P = 10, pc = 22, Q = 2 gives 12.2 * 2 = 24.4.
                    Dim pscontati As Integer = sc * 100

                    DataGridView1.Rows(i).Cells(8).Value = Math.Round((importonetto2 + ((importonetto2 * (pscontati / 100)))) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value

                End If

                ' iva starts at 0, so a percentage matching none of FIVA1 to FIVA4 is added into
                ' the first row of DataGridView2.
                Dim iva As Integer = 0
                Dim vp As Integer

                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString

                    Case FIVA1

                        iva = 0

                        vp = FIVA1

                    Case FIVA2

                        iva = 1

                        vp = FIVA2

                    Case FIVA3

                        iva = 2

                        vp = FIVA3

                    Case FIVA4

                        iva = 3

                        vp = FIVA4
                End Select

                ' These sums run before sistemadecimaliLOAD(i) turns this line's cells into text,
                ' so cells 5, 7 and 8 are still numbers here; column 1 of DataGridView2 is never
                ' updated.
                DataGridView2.Rows(iva).Cells(0).Value = (DataGridView2.Rows(iva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1

                DataGridView2.Rows(iva).Cells(2).Value = DataGridView2.Rows(iva).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)

                DataGridView2.Rows(iva).Cells(3).Value = (DataGridView2.Rows(iva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

                ' DataGridView3 row 0 collects the invoice-wide sum of amount discounts in cell 0
                ' and of net line amounts in cell 1.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)

                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

                ' Called once per line, this also reformats every totals cell each time; totals
                ' that already end in two decimals are left unchanged.
                sistemadecimaliLOAD(i)
            Next

            leggirighe.Close()

        End If

        ' The connection is left closed on success as on failure, so each loader reopens it when
        ' needed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

generroerrore:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' One line per failure goes to Error.log in the program folder, with day/month/year,
        ' hour:minute, error number and description.
        Dim sFilenameOLD2 As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(sFilenameOLD2, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub

    ''' <summary>
    ''' Pads the text of one line's amount cells (4, 5, 7, 8) and of all totals cells to two
    ''' decimals with a comma separator: with exactly one comma, "12,5" gains "0", "12," gains "00"
    ''' and "12,50" is unchanged; text with no comma or more than one gains ",00", so "12" becomes
    ''' "12,00" and empty text ",00". Results are stored back as strings.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)

        Dim puntodecimale As Object = ""
        'PREZZO LORDO UNITARIO

        Dim campoDT As String = DataGridView1.Rows(riga).Cells(4).Value

        If UBound(Split(campoDT, ",")) = 1 Then
            If campoDT.LastIndexOf(",") = campoDT.Length - 2 Then
                puntodecimale = "0"
            ElseIf campoDT.LastIndexOf(",") = campoDT.Length - 1 Then
                puntodecimale = "00"
            Else
                puntodecimale = ""
            End If
        Else
            puntodecimale = ",00"
        End If

        DataGridView1.Rows(riga).Cells(4).Value = campoDT & puntodecimale


        'PREZZO LORDO TOTALE
        campoDT = DataGridView1.Rows(riga).Cells(5).Value
        puntodecimale = ""
        If UBound(Split(campoDT, ",")) = 1 Then
            If campoDT.LastIndexOf(",") = campoDT.Length - 2 Then
                puntodecimale = "0"
            ElseIf campoDT.LastIndexOf(",") = campoDT.Length - 1 Then
                puntodecimale = "00"
            Else
                puntodecimale = ""
            End If
        Else
            puntodecimale = ",00"
        End If

        DataGridView1.Rows(riga).Cells(5).Value = campoDT & puntodecimale


        'SCONTO IN EURO
        campoDT = DataGridView1.Rows(riga).Cells(7).Value
        puntodecimale = ""
        If UBound(Split(campoDT, ",")) = 1 Then
            If campoDT.LastIndexOf(",") = campoDT.Length - 2 Then
                puntodecimale = "0"
            ElseIf campoDT.LastIndexOf(",") = campoDT.Length - 1 Then
                puntodecimale = "00"
            Else
                puntodecimale = ""
            End If
        Else
            puntodecimale = ",00"
        End If

        DataGridView1.Rows(riga).Cells(7).Value = campoDT & puntodecimale

        'PREZZO NETTO TOTALE

        campoDT = DataGridView1.Rows(riga).Cells(8).Value
        puntodecimale = ""
        If UBound(Split(campoDT, ",")) = 1 Then
            If campoDT.LastIndexOf(",") = campoDT.Length - 2 Then
                puntodecimale = "0"
            ElseIf campoDT.LastIndexOf(",") = campoDT.Length - 1 Then
                puntodecimale = "00"
            Else
                puntodecimale = ""
            End If
        Else
            puntodecimale = ",00"
        End If

        DataGridView1.Rows(riga).Cells(8).Value = campoDT & puntodecimale

        ' Requires DataGridView2 to have at least four rows and four columns; column 1 is skipped,
        ' matching the columns riempirighefattura totals.
        Dim camVRi As String = ""
        For i As Integer = 0 To 3
            For e As Integer = 0 To 3
                If e <> 1 Then
                    camVRi = DataGridView2.Rows(i).Cells(e).Value
                    puntodecimale = ""
                    If UBound(Split(camVRi, ",")) = 1 Then
                        If camVRi.LastIndexOf(",") = camVRi.Length - 2 Then
                            puntodecimale = "0"
                        ElseIf camVRi.LastIndexOf(",") = camVRi.Length - 1 Then
                            puntodecimale = "00"
                        Else
                            puntodecimale = ""
                        End If
                    Else
                        puntodecimale = ",00"
                    End If

                    DataGridView2.Rows(i).Cells(e).Value = camVRi & puntodecimale
                End If
            Next
        Next


        camVRi = ""
        For i As Integer = 0 To 1

            camVRi = DataGridView3.Rows(0).Cells(i).Value
            puntodecimale = ""
            If UBound(Split(camVRi, ",")) = 1 Then
                If camVRi.LastIndexOf(",") = camVRi.Length - 2 Then
                    puntodecimale = "0"
                ElseIf camVRi.LastIndexOf(",") = camVRi.Length - 1 Then
                    puntodecimale = "00"
                Else
                    puntodecimale = ""
                End If
            Else
                puntodecimale = ",00"
            End If

            DataGridView3.Rows(0).Cells(i).Value = camVRi & puntodecimale

        Next


    End Sub

    ''' <summary>
    ''' Fills the customer text boxes from the ClienteFattura record of the selected invoice, found
    ''' with the same three-selector ID lookup as riempirighefattura; only the first record is read,
    ''' and a missing invoice or customer record fails into poo.
    ''' </summary>
    Private Sub riempicampicliente()

        On Error GoTo poo

        Dim objCommand As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        objCommand.Connection = objConnection


        ' Matches on number, year and numbering, as the invoice lines are looked up.
        Dim sql As String = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione)"

        Dim objCommandID As New MySqlCommand(sql, objConnection)
        objCommandID.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommandID.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommandID.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)

        Dim readerID As MySqlDataReader

        readerID = objCommandID.ExecuteReader

        readerID.Read()

        Dim Codice As Integer = readerID.Item(0)

        readerID.Close()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sqlCliente As String = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & Codice & ""

        Dim ObjCmdCliente As New MySqlCommand(sqlCliente, objConnection)

        Dim readercliente As MySqlDataReader

        readercliente = ObjCmdCliente.ExecuteReader

        readercliente.Read()

        ' Setting TextBox20 and TextBox19 fires their TextChanged handlers, which change the radio
        ' selection; the Intestazione check runs after them, so the stored choice is what remains.
        TextBox20.Text = readercliente(0).ToString
        TextBox19.Text = readercliente(1).ToString
        TextBox21.Text = readercliente(2).ToString
        TextBox3.Text = readercliente(6).ToString
        TextBox4.Text = readercliente(3).ToString
        TextBox5.Text = readercliente(4).ToString
        TextBox7.Text = readercliente(5).ToString
        TextBox18.Text = readercliente(9).ToString
        TextBox8.Text = readercliente(7).ToString
        TextBox9.Text = readercliente(8).ToString
        TextBox22.Text = readercliente(10).ToString
        ' Only the exact text "R" selects RadioButton1; any other value, including empty, selects
        ' RadioButton2.
        If readercliente(11).ToString = "R" Then

            RadioButton1.Checked = True

        Else

            RadioButton2.Checked = True

        End If
        readercliente.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

poo:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim sFilenameOLD2 As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(sFilenameOLD2, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub

    ''' <summary>
    ''' Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text, checked after
    ''' riempidaticlienti has run.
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

    ''' <summary>
    ''' Three cases on the name fields: all three filled shows the radio-button choice; TextBox20
    ''' (loaded from RagSociale) filled but TextBox19 or TextBox21 empty hides it and forces
    ''' RadioButton1; TextBox20 empty hides it and forces RadioButton2. TextBox19_TextChanged
    ''' applies the same rule.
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

        ' Reapplies the same three cases for Label29, so Label28 and Label29 end up with the same
        ' visibility.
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
    ''' Same decision as the name-field handlers, but it toggles Label29 in place of Label28.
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
    ''' A real year enables ComboBox9, calls riempimesi, and clears and disables ComboBox7, so an
    ''' invoice number picked for the previous year is not paired with the new year in the ID
    ''' lookups. "Nessuna fattura emessa" disables ComboBox9, ComboBox7 and ComboBox8, and the
    ''' "Selezionare un Anno." prompt changes nothing.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged

        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna fattura emessa" Then

            ComboBox9.Enabled = True

            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""

            cancellafattura()

        ElseIf ComboBox1.Text = "Nessuna fattura emessa" Then

            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False

        End If

    End Sub

End Class
