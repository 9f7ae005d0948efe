' Reloads a stored invoice from MySQL into this form. The invoice ID is looked up in FattureR from
' the number in ComboBox7 and the year in ComboBox1, considering only rows with an empty
' Numerazione. riempirighefattura then fills the line grid DataGridView1 and the totals grids
' DataGridView2 and DataGridView3, and riempicampicliente fills the customer text boxes. Both
' loaders share the form's objConnection: each opens it when closed and closes it in Finally, so
' it is closed after either call. The remaining handlers enable buttons and show or hide
' PictureBox3, the labels and the two radio buttons as the customer name boxes change.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop
Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the invoice's lines into DataGridView1 and builds per-rate totals in DataGridView2
    ''' (four rows, one per FIVA1–FIVA4) and grand totals in DataGridView3 (one row). Writes start
    ''' at row 0 of each grid, so the grids are expected to be empty on entry; otherwise the values
    ''' land in the old rows and the added rows stay blank.
    ''' </summary>
    Private Sub riempirighefattura()
        ' Holds the current line's rate as the stored fraction (e.g. 0.22); it is reset for every
        ' line before the tax formulas use it.
        Dim righefiva1 As Double = 0
        Dim valoreriga As Double
        Dim codiceiva As Integer
        Dim objcmdrighe As MySqlCommand
        Dim objreaderrighe As MySqlDataReader

        Dim objcmdmassimo As MySqlCommand
        Dim objreadermassimo As MySqlDataReader

        Try
            Dim objcmd As New MySqlCommand
            Dim sql As String

            ' The connection is opened only when it is closed, so an already open connection is
            ' reused; Finally closes it either way.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            objcmd.Connection = objConnection

            ' Returns the invoice's primary key. When no invoice matches, Read finds no row and
            ' reading column 0 throws, which sends control to the Catch before anything is added
            ' to the grids.
            sql = "SELECT ID FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
            objcmdmassimo = New MySqlCommand(sql, objConnection)
            objcmdmassimo.Parameters.AddWithValue("@numero", ComboBox7.Text)
            objcmdmassimo.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objreadermassimo = objcmdmassimo.ExecuteReader
            objreadermassimo.Read()
            Dim numerofatturaValore As Integer = objreadermassimo(0) 'numerofattura massimo
            objreadermassimo.Close()

            ' The lines are counted first because all grid rows are created by a single Rows.Add
            ' call, and the read loop then runs exactly this many times.
            sql = "SELECT count(*) FROM ContenutoFatturaR WHERE Fattura=" & numerofatturaValore & ""
            objcmdmassimo = New MySqlCommand(sql, objConnection)
            objreadermassimo = objcmdmassimo.ExecuteReader
            objreadermassimo.Read()
            Dim numerorighecersi As Integer = objreadermassimo(0)
            objreadermassimo.Close()

            ' An invoice with no lines adds nothing, not even the four rate rows or the totals
            ' row.
            If numerorighecersi > 0 Then
                DataGridView1.Rows.Add(numerorighecersi)
                ' One totals row per rate, chosen by the rate test further down; DataGridView3
                ' gets a single row for the grand totals.
                DataGridView2.Rows.Add(4)
                DataGridView3.Rows.Add(1)


                ' The SELECT * result is read by column position (2 to 9), so the column order of
                ' ContenutoFatturaR matters. There is no ORDER BY, so lines appear in whatever
                ' order the server returns them.
                sql = "SELECT * FROM ContenutoFatturaR WHERE Fattura=" & numerofatturaValore & ""
                objcmdrighe = New MySqlCommand(sql, objConnection)
                objreaderrighe = objcmdrighe.ExecuteReader

                ' Read is called once per counted row, and its result is not checked.
                For ct3 As Integer = 0 To numerorighecersi - 1
                    objreaderrighe.Read()

                    ' Cell 0 comes from column 3, cell 1 (the quantity) from column 4, cell 2 from
                    ' column 8, cell 3 from column 2, and cell 9 (the unit price) from column 9.
                    DataGridView1.Rows(ct3).Cells(0).Value = objreaderrighe(3).ToString
                    DataGridView1.Rows(ct3).Cells(1).Value = objreaderrighe(4).ToString
                    DataGridView1.Rows(ct3).Cells(2).Value = objreaderrighe(8).ToString
                    DataGridView1.Rows(ct3).Cells(3).Value = objreaderrighe(2).ToString
                    DataGridView1.Rows(ct3).Cells(9).Value = objreaderrighe(9).ToString

                    ' Column 9 goes through its string form to Double, and that conversion follows
                    ' the current culture's decimal separator.
                    valoreriga = objreaderrighe(9).ToString
                    Dim prezzounitario As Double = objreaderrighe(9).ToString

                    ' Cell 4 shows the unit price rounded to 2 places, half away from zero: 2.125
                    ' becomes 2.13, where banker's rounding would give 2.12.
                    DataGridView1.Rows(ct3).Cells(4).Value = Math.Round(valoreriga, 2, MidpointRounding.AwayFromZero)

                    ' Cell 5 is the net amount, quantity × unit price before discount and tax; for
                    ' example 3 × 10.50 = 31.50.
                    valoreriga = objreaderrighe(4) * objreaderrighe(9)
                    DataGridView1.Rows(ct3).Cells(5).Value = Math.Round(valoreriga, 2, MidpointRounding.AwayFromZero)
                    ' Column 6 stores the rate as a fraction. Cell 6 shows it as a percentage
                    ' (0.22 → 22), while righefiva1 keeps the fraction for the formulas below. A
                    ' zero rate is written as the string "0".
                    If objreaderrighe(6) = 0 Then
                        DataGridView1.Rows(ct3).Cells(6).Value = "0"
                        righefiva1 = 0
                    Else
                        DataGridView1.Rows(ct3).Cells(6).Value = objreaderrighe(6) * 100
                        righefiva1 = objreaderrighe(6)
                    End If
                    ' Cell 7 is the line discount as an amount. It is subtracted once from the
                    ' line total, not once per unit.
                    DataGridView1.Rows(ct3).Cells(7).Value = objreaderrighe(7)

                    valoreriga = objreaderrighe(4) * objreaderrighe(5) - objreaderrighe(7) + _
                        (objreaderrighe(4) * objreaderrighe(5) - objreaderrighe(7)) * objreaderrighe(6)

                    ' Any discount other than 0, one below 1 included, takes this branch.
                    If DataGridView1.Rows(ct3).Cells(7).Value <> 0 Then
                        ' With a discount, cell 8 is the gross line total (p·q − s)·(1 + iva/100)
                        ' in expanded form, rounded once. For p = 10, q = 2, s = 4, iva = 22: (10
                        ' + (10 − 2)·0.22)·2 − 4 = 19.52, which equals 16 · 1.22.
                        Dim sconto As Double = DataGridView1.Rows(ct3).Cells(7).Value
                        Dim quantita As Double = DataGridView1.Rows(ct3).Cells(1).Value
                        ' Converting to Integer rounds the percentage to a whole number, so
                        ' floating-point noise in fraction × 100 is dropped; a percentage of 22.5
                        ' would become 22 under banker's rounding.
                        Dim iva As Integer = righefiva1 * 100 'nuova formula 
                        Dim lordonuovaformula As Double = Math.Round(prezzounitario * quantita - sconto, 2, MidpointRounding.AwayFromZero)
                        Dim ivariga As Double = Math.Round(((lordonuovaformula * iva) / 100), 2, MidpointRounding.AwayFromZero)

                        Dim ivalimonabile As Double = Math.Round((prezzounitario + ((prezzounitario - (sconto / quantita)) * iva / 100)) * quantita - sconto, 2, MidpointRounding.AwayFromZero)

                        DataGridView1.Rows(ct3).Cells(8).Value = ivalimonabile


                    Else

                        ' Without a discount, the per-unit gross p + p·iva/100 is rounded first
                        ' and then multiplied by the quantity without rounding again. For p =
                        ' 10.10, iva = 22, q = 3: 12.322 → 12.32 × 3 = 36.96, whereas the
                        ' discounted formula with s = 0 gives 36.97. Cell 7 is zero here.
                        Dim provaiva As Integer = righefiva1 * 100

                        DataGridView1.Rows(ct3).Cells(8).Value = Math.Round(prezzounitario + prezzounitario * (provaiva / 100) - DataGridView1.Rows(ct3).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(ct3).Cells(1).Value
                    End If

                    ' Defaults to rate row 0, so a line whose rate matches none of FIVA1–FIVA4 is
                    ' added to the first rate's totals.
                    Dim rigadeglistessi As Integer = 0
                    ' The match is by text: the percentage in cell 6 must read exactly like CStr
                    ' of the FIVA value.
                    Dim tin1 As String = DataGridView1.Rows(ct3).Cells(6).Value.ToString

                    If tin1 = CStr(FIVA1) Then
                        rigadeglistessi = 0
                        codiceiva = FIVA1
                    ElseIf tin1 = CStr(FIVA2) Then
                        rigadeglistessi = 1
                        codiceiva = FIVA2
                    ElseIf tin1 = CStr(FIVA3) Then
                        rigadeglistessi = 2
                        codiceiva = FIVA3
                    ElseIf tin1 = CStr(FIVA4) Then
                        rigadeglistessi = 3
                        codiceiva = FIVA4
                    End If

                    ' Adds the line's net (cell 5), discount (cell 7) and gross (cell 8) to
                    ' columns 0, 2 and 3 of the matching rate row; column 1 is not touched. After
                    ' the first line these cells hold text formatted by sistemadecimaliLOAD, so
                    ' each sum relies on Visual Basic converting that text back to a number.
                    DataGridView2.Rows(rigadeglistessi).Cells(0).Value = (DataGridView2.Rows(rigadeglistessi).Cells(0).Value + DataGridView1.Rows(ct3).Cells(5).Value) * 1
                    DataGridView2.Rows(rigadeglistessi).Cells(2).Value = DataGridView2.Rows(rigadeglistessi).Cells(2).Value + DataGridView1.Rows(ct3).Cells(7).Value * 1
                    DataGridView2.Rows(rigadeglistessi).Cells(3).Value = (DataGridView2.Rows(rigadeglistessi).Cells(3).Value + DataGridView1.Rows(ct3).Cells(8).Value) * 1

                    ' Grand totals: the discount goes in column 0 and the gross in column 1,
                    ' summed over all lines regardless of rate.
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(ct3).Cells(7).Value * 1
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(ct3).Cells(8).Value * 1

                    ' Formats this line's cells and reformats every total after each addition. A
                    ' value that is already padded, such as "12,20", gains nothing when padded
                    ' again.
                    sistemadecimaliLOAD(ct3)

                Next
                objreaderrighe.Close()
            End If

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If Err.Number <> 0 Then
                Dim a() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
                MsgBox(String.Concat(a), MsgBoxStyle.OkOnly)
                Dim target As String = Application.StartupPath & "\Error.log"
                Dim a1() As String = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", DateTime.Now.Hour, ":", DateTime.Now.Minute, " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
                IO.File.AppendAllText(target, String.Concat(a1))
                Exit Sub
            End If
        Catch ex As Exception
            'procedura errore
            'rispondo con un msgbox che descrive l'errore
            'esco dalla routine

            If Err.Number <> 0 Then
                ' Inside a Catch, Visual Basic fills Err from the caught exception, so this
                ' message and log entry describe the failure. One line is appended to Error.log in
                ' the startup folder with day/month/year, hour:minute, the number, Erl, the form
                ' name and the description.
                Dim a() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
                MsgBox(String.Concat(a), MsgBoxStyle.OkOnly)
                Dim target As String = Application.StartupPath & "\Error.log"
                Dim a1() As String = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", DateTime.Now.Hour, ":", DateTime.Now.Minute, " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
                IO.File.AppendAllText(target, String.Concat(a1))
                ' Exit Sub still passes through Finally, which closes the readers and the
                ' connection.
                Exit Sub
            End If
        Finally
            ' The readers are checked for Nothing because the failure may happen before either one
            ' was created. They are closed before the connection.
            If objreaderrighe IsNot Nothing AndAlso Not objreaderrighe.IsClosed Then
                objreaderrighe.Close()
            End If
            If objreadermassimo IsNot Nothing AndAlso Not objreadermassimo.IsClosed Then
                objreadermassimo.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Pads decimal text to two digits, treating only a comma as the separator. A single comma as
    ''' the second-to-last character appends "0" ("12,5" → "12,50"); as the last character it
    ''' appends "00" ("12," → "12,00"); anywhere else it changes nothing ("12,345" stays as is). No
    ''' comma, or more than one, appends ",00" ("12" → "12,00"). Nothing is rounded or cut.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)

        Dim seconddecimal As Object = ""

        ' Reading the cell into a String converts its Double through the current culture, so 12.5
        ' becomes "12,5" only where the comma is the decimal separator.
        Dim numerostringa1 As String = DataGridView1.Rows(riga).Cells(4).Value

        If UBound(Split(numerostringa1, ",")) = 1 Then
            If numerostringa1.LastIndexOf(",") = numerostringa1.Length - 2 Then
                seconddecimal = "0"
            ElseIf numerostringa1.LastIndexOf(",") = numerostringa1.Length - 1 Then
                seconddecimal = "00"
            Else
                seconddecimal = ""
            End If
        Else
            seconddecimal = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = numerostringa1 & seconddecimal

        Dim numerostringa2 As String = DataGridView1.Rows(riga).Cells(5).Value
        seconddecimal = ""

        If UBound(Split(numerostringa2, ",")) = 1 Then
            If numerostringa2.LastIndexOf(",") = numerostringa2.Length - 2 Then
                seconddecimal = "0"
            ElseIf numerostringa2.LastIndexOf(",") = numerostringa2.Length - 1 Then
                seconddecimal = "00"
            Else
                seconddecimal = ""
            End If
        Else
            seconddecimal = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = numerostringa2 & seconddecimal

        Dim numerostringa3 As String = DataGridView1.Rows(riga).Cells(7).Value
        seconddecimal = ""
        If UBound(Split(numerostringa3, ",")) = 1 Then
            If numerostringa3.LastIndexOf(",") = numerostringa3.Length - 2 Then
                seconddecimal = "0"
            ElseIf numerostringa3.LastIndexOf(",") = numerostringa3.Length - 1 Then
                seconddecimal = "00"
            Else
                seconddecimal = ""
            End If
        Else
            seconddecimal = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = numerostringa3 & seconddecimal

        Dim numerostringa4 As String = DataGridView1.Rows(riga).Cells(8).Value
        seconddecimal = ""
        If UBound(Split(numerostringa4, ",")) = 1 Then
            If numerostringa4.LastIndexOf(",") = numerostringa4.Length - 2 Then
                seconddecimal = "0"
            ElseIf numerostringa4.LastIndexOf(",") = numerostringa4.Length - 1 Then
                seconddecimal = "00"
            Else
                seconddecimal = ""
            End If
        Else
            seconddecimal = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = numerostringa4 & seconddecimal


        Dim numerostringa5 As String = ""

        ' Covers rate rows 0–3 in columns 0, 2 and 3, the columns riempirighefattura accumulates;
        ' column 1 is skipped. A total cell that has received nothing yet has no comma and becomes
        ' ",00".
        For ct As Integer = 0 To 3
            For ct2 As Integer = 0 To 3
                If ct2 <> 1 Then
                    numerostringa5 = DataGridView2.Rows(ct).Cells(ct2).Value
                    seconddecimal = ""
                    If UBound(Split(numerostringa5, ",")) = 1 Then
                        If numerostringa5.LastIndexOf(",") = numerostringa5.Length - 2 Then
                            seconddecimal = "0"
                        ElseIf numerostringa5.LastIndexOf(",") = numerostringa5.Length - 1 Then
                            seconddecimal = "00"
                        Else
                            seconddecimal = ""
                        End If
                    Else
                        seconddecimal = ",00"
                    End If
                    DataGridView2.Rows(ct).Cells(ct2).Value = numerostringa5 & seconddecimal
                End If
            Next
        Next

        numerostringa5 = ""
        ' Both grand-total cells get the same padding.
        For ct As Integer = 0 To 1
            numerostringa5 = DataGridView3.Rows(0).Cells(ct).Value
            seconddecimal = ""
            If UBound(Split(numerostringa5, ",")) = 1 Then
                If numerostringa5.LastIndexOf(",") = numerostringa5.Length - 2 Then
                    seconddecimal = "0"
                ElseIf numerostringa5.LastIndexOf(",") = numerostringa5.Length - 1 Then
                    seconddecimal = "00"
                Else
                    seconddecimal = ""
                End If
            Else
                seconddecimal = ",00"
            End If
            DataGridView3.Rows(0).Cells(ct).Value = numerostringa5 & seconddecimal
        Next

    End Sub
    ''' <summary>
    ''' Fills the customer fields from the invoice's ClienteFatturaR row, using the same number/year
    ''' lookup as the line loader. If either query returns no row, reading a column throws before
    ''' any box is set, and the Catch logs the error.
    ''' </summary>
    Private Sub riempicampicliente()

        Dim objcmdmassimo As MySqlCommand
        Dim objreadermassimo As MySqlDataReader

        Try
            Dim objcmd As New MySqlCommand
            Dim sql As String

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            objcmd.Connection = objConnection

            sql = "SELECT ID FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
            objcmdmassimo = New MySqlCommand(sql, objConnection)
            objcmdmassimo.Parameters.AddWithValue("@numero", ComboBox7.Text)
            objcmdmassimo.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objreadermassimo = objcmdmassimo.ExecuteReader
            objreadermassimo.Read()
            Dim numerofatturaValore As Integer = objreadermassimo(0) 'numerofattura massimo
            objreadermassimo.Close()


            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If


            ' Columns are read by their position in this SELECT list; for example index 6 (Città)
            ' goes to TextBox3 and index 9 (Stato) goes to TextBox18.
            sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & numerofatturaValore & ""
            objcmdmassimo = New MySqlCommand(sql, objConnection)
            objreadermassimo = objcmdmassimo.ExecuteReader
            objreadermassimo.Read()

            ' Setting TextBox20 and TextBox19 fires their TextChanged handlers, which change the
            ' radio buttons. The stored heading is applied after them, so it is the value that
            ' remains.
            TextBox20.Text = objreadermassimo(0).ToString
            TextBox19.Text = objreadermassimo(1).ToString
            TextBox21.Text = objreadermassimo(2).ToString
            TextBox3.Text = objreadermassimo(6).ToString
            TextBox4.Text = objreadermassimo(3).ToString
            TextBox5.Text = objreadermassimo(4).ToString
            TextBox7.Text = objreadermassimo(5).ToString
            TextBox18.Text = objreadermassimo(9).ToString
            TextBox8.Text = objreadermassimo(7).ToString
            TextBox9.Text = objreadermassimo(8).ToString
            TextBox22.Text = objreadermassimo(10).ToString
            ' Intestazione "R" checks RadioButton1; any other value, including empty, checks
            ' RadioButton2.
            If objreadermassimo(11).ToString = "R" Then
                RadioButton1.Checked = True
            Else
                RadioButton2.Checked = True
            End If
            objreadermassimo.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If Err.Number <> 0 Then
                Dim a() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
                MsgBox(String.Concat(a), MsgBoxStyle.OkOnly)
                Dim target As String = Application.StartupPath & "\Error.log"
                Dim a1() As String = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", DateTime.Now.Hour, ":", DateTime.Now.Minute, " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
                IO.File.AppendAllText(target, String.Concat(a1))
                Exit Sub
            End If
        Catch ex As Exception
            'procedura errore
            'rispondo con un msgbox che descrive l'errore
            'esco dalla routine

            If Err.Number <> 0 Then
                Dim a() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
                MsgBox(String.Concat(a), MsgBoxStyle.OkOnly)
                Dim target As String = Application.StartupPath & "\Error.log"
                Dim a1() As String = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", DateTime.Now.Hour, ":", DateTime.Now.Minute, " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
                IO.File.AppendAllText(target, String.Concat(a1))
                Exit Sub
            End If
        Finally
            If objreadermassimo IsNot Nothing AndAlso Not objreadermassimo.IsClosed Then
                objreadermassimo.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs riempidaticlienti, then enables Button6 only when the line grid has at least one row
    ''' and ComboBox4 has text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Button3 follows whether ComboBox8 has any text, whether typed or selected.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If Not ComboBox8.Text = "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' There are three states. With TextBox20, TextBox19 and TextBox21 all filled, PictureBox3,
    ''' Label28 and both radio buttons are shown. With TextBox20 filled but either of the others
    ''' empty, they are hidden and RadioButton1 is checked. With TextBox20 empty, they are hidden
    ''' and RadioButton2 is checked. Spaces count as filled.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        If Not TextBox20.Text = "" And Not TextBox19.Text = "" And Not TextBox21.Text = "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf Not TextBox20.Text = "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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
        ' controlloradiobutton runs the same test again to drive Label29, so Label28 and Label29
        ' change together.
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Uses the same logic as TextBox20's handler, so editing either box gives the same result.
    ''' </summary>
    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        If Not TextBox20.Text = "" And Not TextBox19.Text = "" And Not TextBox21.Text = "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf Not TextBox20.Text = "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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
    ''' Uses the same three-way test as the text-box handlers but toggles Label29 instead of
    ''' Label28. When called from them, it sets the radio buttons to the values they already have.
    ''' </summary>
    Private Sub controlloradiobutton()
        If Not TextBox20.Text = "" And Not TextBox19.Text = "" And Not TextBox21.Text = "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf Not TextBox20.Text = "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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


End Class
