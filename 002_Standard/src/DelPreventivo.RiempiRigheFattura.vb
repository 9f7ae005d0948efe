' Loads one Preventivi record into the form. The Numero in ComboBox7 and the Anno in ComboBox1 are
' resolved to its ID, and that ID keys the reads of ContenutoPreventivo lines into DataGridView1
' and of ClientePreventivo fields into the text boxes. While filling lines, riempirighefattura
' adds each line's amounts into one of the four rows of DataGridView2 and into row 0 of
' DataGridView3, and after every line sistemadecimaliLOAD rewrites those cells as comma-decimal
' strings. Both loaders share objConnection: they open it only if it is closed, close it on exit
' or error, and on error show the number and append it to Error.log. The remaining handlers
' enable, clear or show controls as ComboBox1, ComboBox8 and the text boxes change.
Imports System.Windows.Forms.DataGridView
Imports System.Data.OleDb
Imports System.IO

Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These four controls are shown or hidden together by controlloradiobutton, and
    ''' riempicampicliente checks one of the two radio buttons from the stored Intestazione.
    ''' </summary>
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

#Region "Variabili"

#End Region

    ''' <summary>
    ''' Writes to DataGridView1 rows 0 to count−1 after appending count rows, so the grid is
    ''' expected to be empty beforehand; otherwise old rows are overwritten and the new empty rows
    ''' stay at the end. It only adds into DataGridView2 rows 0–3 and DataGridView3 row 0, so those
    ''' rows must already exist.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim myReader, myReader3 As System.Data.OleDb.OleDbDataReader
        Dim objCmdSelect, objCmdSelect2 As System.Data.OleDb.OleDbCommand
        Dim strSelect As String

        Dim scontoperc As Double = 0


        On Error GoTo ErrorHandler
        Dim objCmdSelect5 As New OleDbCommand
        Dim objCmdSelect6 As OleDbCommand
        Dim myReader6 As OleDbDataReader

        Dim idfatt As Integer

        Dim numrighe As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmdSelect5.Connection = objConnection

        strSelect = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"

        objCmdSelect6 = New OleDbCommand(strSelect, objConnection)
        objCmdSelect6.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmdSelect6.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myReader6 = objCmdSelect6.ExecuteReader()
        ' If no Preventivi row matches, Read returns False and reading column 0 raises an error,
        ' which jumps to ErrorHandler.
        myReader6.Read()

        idfatt = CInt(myReader6(0))
        myReader6.Close()

        'Conteggio righe fattura
        strSelect = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & idfatt & ""
        ' The count sets both how many grid rows are appended and how many times the loop below
        ' calls Read on myReader3.
        objCmdSelect = New System.Data.OleDb.OleDbCommand(strSelect, objConnection)
        myReader = objCmdSelect.ExecuteReader()
        myReader.Read()
        numrighe = myReader(0)

        ' With a count of zero, no row is added and the loop below does not run.
        If numrighe > 0 Then DataGridView1.Rows.Add(numrighe)
        myReader.Close()

        strSelect = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & idfatt & ""
        objCmdSelect2 = New System.Data.OleDb.OleDbCommand(strSelect, objConnection)
        myReader3 = objCmdSelect2.ExecuteReader()

        Dim riga As Integer
        Dim prezzosconto, iva As Double
        Dim fiva As Integer
        Dim totfattura As Double

        For riga = 0 To numrighe - 1

            myReader3.Read()

            ' Reader fields are taken by ordinal position in SELECT *, so the column order of
            ' ContenutoPreventivo decides each cell; field 4 is the quantity and field 10 the unit
            ' price used in every total below.
            DataGridView1.Rows(riga).Cells(0).Value = myReader3(3).ToString()

            DataGridView1.Rows(riga).Cells(1).Value = myReader3(4).ToString()

            DataGridView1.Rows(riga).Cells(2).Value = myReader3(8).ToString()

            DataGridView1.Rows(riga).Cells(3).Value = myReader3(2).ToString()

            DataGridView1.Rows(riga).Cells(9).Value = myReader3(10).ToString()
            ' iva starts each row as the unit price, which is the base of cell 8; the Select Case
            ' later overwrites it with the matched rate.
            prezzosconto = myReader3(10).ToString()
            iva = myReader3(10).ToString()
            DataGridView1.Rows(riga).Cells(4).Value = Math.Round(prezzosconto, 2, MidpointRounding.AwayFromZero) 'Prezzo scontato prodotto sotto unitario


            ' Cell 5 is quantity times unit price rounded away from zero, e.g. 2 × 0,0625 = 0,125
            ' becomes 0,13 rather than 0,12.
            totfattura = myReader3(4) * myReader3(10)

            DataGridView1.Rows(riga).Cells(5).Value = Math.Round(totfattura, 2, MidpointRounding.AwayFromZero) 'Scontato totale

            ' Field 6 holds a fraction: cell 6 shows it as a percentage (0,5 → 50), and scontoperc
            ' keeps the fraction for the cell 8 formulas.
            If myReader3(6) = 0 Then
                DataGridView1.Rows(riga).Cells(6).Value = "0"
                scontoperc = 0
            Else
                DataGridView1.Rows(riga).Cells(6).Value = myReader3(6) * 100
                scontoperc = myReader3(6)
            End If

            DataGridView1.Rows(riga).Cells(7).Value = myReader3(7)

            totfattura = ((myReader3(4) * myReader3(5)) - myReader3(7)) + ((myReader3(4) * myReader3(5)) - myReader3(7)) * myReader3(6) 'Netto

            'NUOVO CALCOLO -  IVA COMPRESA
            If DataGridView1.Rows(riga).Cells(7).Value <> 0 Then

                ' With a fixed amount in cell 7, that amount is spread per unit before the rate is
                ' applied, then subtracted once from the total; perc is an Integer, so the
                ' percentage is rounded to a whole number first. Example: price 10, qty 2, amount
                ' 4, rate 22: (10 + (10 − 2) × 0,22) × 2 − 4 = 11,76 × 2 − 4 = 19,52.
                Dim prezzounitario As Double = iva
                Dim scontopercAGG As Double = DataGridView1.Rows(riga).Cells(7).Value
                Dim qta As Double = DataGridView1.Rows(riga).Cells(1).Value
                Dim perc As Integer = scontoperc * 100
                Dim prezzoa, prezzob As Double
                Dim prezzoc

                prezzoa = Math.Round(prezzounitario * qta - scontopercAGG, 2, MidpointRounding.AwayFromZero)
                prezzob = Math.Round(prezzoa * perc / 100, 2, MidpointRounding.AwayFromZero)
                prezzoc = Math.Round((prezzounitario + (prezzounitario - scontopercAGG / qta) * perc / 100) * qta - scontopercAGG, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows(riga).Cells(8).Value = prezzoc
            Else

                'CALCOLO VECCHIO

                Dim perc As Integer = scontoperc * 100
                ' Without a fixed discount, the VAT-inclusive unit price is rounded first and then
                ' multiplied by quantity. At 22, a price of 10 gives 12,2, and qty 2 gives 24,4.
                DataGridView1.Rows(riga).Cells(8).Value = Math.Round((iva + iva * (perc / 100)) - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(riga).Cells(1).Value

            End If


            fiva = 0

            ' The percentage text in cell 6 is compared with CStr of FIVA1 to FIVA4 to pick row 0
            ' to 3 of DataGridView2; a value matching none leaves fiva at 0, so its amounts go
            ' into the first row.
            Select Case DataGridView1.Rows(riga).Cells(6).Value.ToString()
                Case CStr(FIVA1)
                    fiva = 0
                    iva = FIVA1
                Case CStr(FIVA2)
                    fiva = 1
                    iva = FIVA2
                Case CStr(FIVA3)
                    fiva = 2
                    iva = FIVA3
                Case CStr(FIVA4)
                    fiva = 3
                    iva = FIVA4
            End Select

            ' The total cells hold strings once sistemadecimaliLOAD has run; pairing them with a
            ' numeric operand makes + convert and add instead of concatenating.
            DataGridView2.Rows(fiva).Cells(0).Value = (DataGridView2.Rows(fiva).Cells(0).Value + DataGridView1.Rows(riga).Cells(5).Value) * 1
            DataGridView2.Rows(fiva).Cells(2).Value = DataGridView2.Rows(fiva).Cells(2).Value + DataGridView1.Rows(riga).Cells(7).Value * 1

            DataGridView2.Rows(fiva).Cells(3).Value = (DataGridView2.Rows(fiva).Cells(3).Value + DataGridView1.Rows(riga).Cells(8).Value) * 1

            ' Row 0 of DataGridView3 sums across all rates: cell 0 gathers every cell 7 and cell 1
            ' every cell 8.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(riga).Cells(7).Value * 1
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(riga).Cells(8).Value * 1

            ' Called once per line, so the DataGridView2 and DataGridView3 totals are reformatted
            ' after every addition, not only at the end.
            sistemadecimaliLOAD(riga)  'Sistemo i dati per problemi decimali (es. se mancano i centesimi metto ,00)

        Next riga

        myReader3.Close()

sfuori:

        ' Normal exit; closing here matters because each loader opens the connection only when it
        ' finds it closed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

ErrorHandler:

        ' Each reader is closed only if it was created, and the connection is closed so a later
        ' call can reopen it.
        If myReader6 IsNot Nothing Then myReader6.Close()
        If myReader IsNot Nothing Then myReader.Close()
        If myReader3 IsNot Nothing Then myReader3.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Const ErrLogFilename As String = "Error.log"

        ' The date is written as day/month/year and the time as hour:minute, without zero padding,
        ' into Error.log in the application's startup folder.
        File.AppendAllText(Application.StartupPath & "\" & ErrLogFilename, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub


    ''' <summary>
    ''' Pads values to two decimals after a comma. The values are numbers turned into String under
    ''' the current culture, so the padding only lines up where that culture uses a comma as decimal
    ''' separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)

        Dim appstringa As String = ""

        Dim stringa As String = DataGridView1.Rows(riga).Cells(4).Value
        ' Exactly one comma followed by one digit gets "0" ("12,5" → "12,50"); a trailing comma
        ' gets "00"; two or more digits stay as they are ("12,345"); no comma, or more than one,
        ' gets ",00" ("12" → "12,00").
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                appstringa = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                appstringa = "00"
            Else
                appstringa = ""
            End If
        Else
            appstringa = ",00"
        End If

        DataGridView1.Rows(riga).Cells(4).Value = stringa & appstringa

        stringa = DataGridView1.Rows(riga).Cells(5).Value
        appstringa = ""

        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                appstringa = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                appstringa = "00"
            Else
                appstringa = ""
            End If
        Else
            appstringa = ",00"
        End If

        DataGridView1.Rows(riga).Cells(5).Value = stringa & appstringa

        stringa = DataGridView1.Rows(riga).Cells(7).Value
        appstringa = ""

        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                appstringa = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                appstringa = "00"
            Else
                appstringa = ""
            End If
        Else
            appstringa = ",00"
        End If

        DataGridView1.Rows(riga).Cells(7).Value = stringa & appstringa

        stringa = DataGridView1.Rows(riga).Cells(8).Value
        appstringa = ""

        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                appstringa = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                appstringa = "00"
            Else
                appstringa = ""
            End If
        Else
            appstringa = ",00"
        End If

        DataGridView1.Rows(riga).Cells(8).Value = stringa & appstringa

        stringa = ""

        ' The same padding runs on DataGridView2 rows 0–3 and on row 0 of DataGridView3.
        For a As Integer = 0 To 3 Step 1
            For b As Integer = 0 To 3

                ' Column 1 of DataGridView2 is never reformatted.
                If b <> 1 Then

                    stringa = DataGridView2.Rows(a).Cells(b).Value
                    appstringa = ""

                    If UBound(Split(stringa, ",")) = 1 Then
                        If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                            appstringa = "0"
                        ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                            appstringa = "00"
                        Else
                            appstringa = ""
                        End If
                    Else
                        appstringa = ",00"
                    End If

                    DataGridView2.Rows(a).Cells(b).Value = stringa & appstringa

                End If

            Next
        Next

        stringa = ""


        For c As Integer = 0 To 1 Step 1

            stringa = DataGridView3.Rows(0).Cells(c).Value
            appstringa = ""

            If UBound(Split(stringa, ",")) = 1 Then
                If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                    appstringa = "0"
                ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    appstringa = "00"
                Else
                    appstringa = ""
                End If
            Else
                appstringa = ",00"
            End If

            DataGridView3.Rows(0).Cells(c).Value = stringa & appstringa

        Next

    End Sub


    ''' <summary>
    ''' Resolves the same Preventivi ID as riempirighefattura and copies one ClientePreventivo
    ''' record into the text boxes; any error, including no matching row, goes to ErrorHandler.
    ''' </summary>
    Private Sub riempicampicliente()


        On Error GoTo ErrorHandler

        'Clienti

        Dim myReader2 As OleDbDataReader
        Dim objCmdSelect5 As New OleDbCommand
        Dim objCmdSelect6, objCmdSelect7 As OleDbCommand
        Dim myReader7 As OleDbDataReader
        Dim strSelect2 As String

        Dim idfatt As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmdSelect5.Connection = objConnection

        strSelect2 = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"

        objCmdSelect6 = New OleDbCommand(strSelect2, objConnection)
        objCmdSelect6.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmdSelect6.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myReader7 = objCmdSelect6.ExecuteReader()
        myReader7.Read()

        idfatt = CInt(myReader7(0))

        myReader7.Close()

        'Cliente
        Dim strSelect As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strSelect = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & idfatt & ""
        objCmdSelect7 = New System.Data.OleDb.OleDbCommand(strSelect, objConnection)
        myReader2 = objCmdSelect7.ExecuteReader()
        myReader2.Read()
        ' Boxes take fields by their position in the select list, not in list order, e.g. TextBox3
        ' gets Città (6) and TextBox18 Stato (9). Setting TextBox20 and TextBox19 fires
        ' controlloradiobutton, which itself checks a radio button, so the Intestazione check
        ' below must come after these assignments to set the final choice.
        TextBox20.Text = myReader2(0).ToString
        TextBox19.Text = myReader2(1).ToString
        TextBox21.Text = myReader2(2).ToString
        TextBox3.Text = myReader2(6).ToString
        TextBox4.Text = myReader2(3).ToString
        TextBox5.Text = myReader2(4).ToString
        TextBox7.Text = myReader2(5).ToString
        TextBox18.Text = myReader2(9).ToString
        TextBox8.Text = myReader2(7).ToString
        TextBox9.Text = myReader2(8).ToString
        TextBox22.Text = myReader2(10).ToString

        ' Any value other than "R", including an empty field, selects RadioButton2.
        If myReader2(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        myReader2.Close()

slascia:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

ErrorHandler:

        If myReader7 IsNot Nothing Then myReader7.Close()
        If myReader2 IsNot Nothing Then myReader2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Const ErrLogFilename As String = "Error.log"

        File.AppendAllText(Application.StartupPath & "\" & ErrLogFilename, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub


    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged

        Button3.Enabled = True
        riempidaticlienti()

        ' Button6 needs both loaded rows in DataGridView1 and text in ComboBox4; And evaluates
        ' both sides.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged

    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' All of TextBox20, TextBox19 and TextBox21 filled shows the group. TextBox20 filled with
    ''' either other box empty hides it and checks RadioButton1. TextBox20 empty hides it and checks
    ''' RadioButton2, whatever the other two hold.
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

        ' "Selezionare un Anno." changes nothing. "Nessun preventivo emesso" disables the three
        ' combos. Any other text is treated as a year.
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessun preventivo emesso" Then

            ComboBox9.Enabled = True

            riempimesi()

            ' ComboBox7.Text is the Numero used by both loaders, so emptying it keeps a number
            ' from the previous Anno from being paired with the new one.
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()

        ElseIf ComboBox1.Text = "Nessun preventivo emesso" Then

            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False

        End If

    End Sub

End Class
