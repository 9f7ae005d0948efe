' Loads and adjusts data on an invoice editing form: it reads the client block of a stored invoice
' from MySQL, converts a gross price to net, adds the current line's amounts to per-rate totals
' and a grand total, and pads amounts to two decimals. The form's controls are the shared state:
' DataGridView1 holds the invoice lines, DataGridView2 has one totals row per rate in FIVA1 to
' FIVA4, and DataGridView3 row 0 holds the overall totals. A line edit runs in a fixed order:
' Button2 first calls modificariga, then aggiornatotaliMOD adds the numbers, and only then does
' sistemadecimaliMOD reformat them as text. Text-change handlers keep button enablement and the
' visibility of the client-type radio buttons in step with what has been filled in.
Imports System.Web
Imports MySql.Data.MySqlClient.MySqlConnection

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The four rate values that aggiornatotaliMOD compares with ComboBox3 to choose row 0, 1, 2 or
    ''' 3 of DataGridView2; an Integer that is never assigned stays 0.
    ''' </summary>
    Dim FIVA1, FIVA2, FIVA3, FIVA4 As Integer

    ''' <summary>
    ''' Shown and hidden together with the two radio buttons by the TextBox20 and TextBox19
    ''' handlers.
    ''' </summary>
    Friend WithEvents Label28 As System.Windows.Forms.Label

    ''' <summary>
    ''' Pads amount strings that use a comma as the decimal separator to two decimals, on the given
    ''' DataGridView1 row and on all the totals cells. It needs the grids to already have rows 0 to
    ''' 3 (DataGridView2) and row 0 (DataGridView3).
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim NuovoT, MostraT As String
        NuovoT = ""
        'TOTALI ARTICOLI PREZZO UNITARIO
        MostraT = CStr(DataGridView1.Rows(riga).Cells(4).Value)
        ' With exactly one comma, the padding depends on how many digits follow it: "12,5" becomes
        ' "12,50", "12," becomes "12,00", and "12,345" is left as it is. A value with no comma,
        ' such as "12", becomes "12,00".
        If UBound(Split(MostraT, ",")) = 1 Then
            If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                NuovoT = "0"
            ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                NuovoT = "00"
            Else
                NuovoT = ""
            End If
        Else
            NuovoT = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = MostraT & NuovoT
        'TOTALI ARTICOLI SCONTO %
        MostraT = CStr(DataGridView1.Rows(riga).Cells(5).Value)
        NuovoT = ""
        If UBound(Split(MostraT, ",")) = 1 Then
            If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                NuovoT = "0"
            ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                NuovoT = "00"
            Else
                NuovoT = ""
            End If
        Else
            NuovoT = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = MostraT & NuovoT

        'TOTALI ARTICOLI TOTALE NETTO
        MostraT = CStr(DataGridView1.Rows(riga).Cells(7).Value)
        NuovoT = ""
        If UBound(Split(MostraT, ",")) = 1 Then
            If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                NuovoT = "0"
            ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                NuovoT = "00"
            Else
                NuovoT = ""
            End If
        Else
            NuovoT = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = MostraT & NuovoT
        'TOTALI ARTICOLI TOTALE IVA INCLUSA
        MostraT = CStr(DataGridView1.Rows(riga).Cells(8).Value)
        NuovoT = ""
        If UBound(Split(MostraT, ",")) = 1 Then
            If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                NuovoT = "0"
            ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                NuovoT = "00"
            Else
                NuovoT = ""
            End If
        Else
            NuovoT = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = MostraT & NuovoT


        'TABELLE IVE
        MostraT = ""
        ' Column 1 of each rate row is skipped, so it keeps its text exactly as it was; only
        ' columns 0, 2 and 3 are padded.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    MostraT = CStr(DataGridView2.Rows(i).Cells(j).Value)
                    NuovoT = ""
                    If UBound(Split(MostraT, ",")) = 1 Then
                        If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                            NuovoT = "0"
                        ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                            NuovoT = "00"
                        Else
                            NuovoT = ""
                        End If
                    Else
                        NuovoT = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = MostraT & NuovoT
                End If
            Next
        Next
        'CONTI MONOPOLISTA

        MostraT = ""

        ' Both overall totals, in columns 0 and 1 of the single DataGridView3 row, get the same
        ' padding.
        For j = 0 To 1
            MostraT = CStr(DataGridView3.Rows(0).Cells(j).Value)
            NuovoT = ""
            If UBound(Split(MostraT, ",")) = 1 Then
                If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                    NuovoT = "0"
                ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                    NuovoT = "00"
                Else
                    NuovoT = ""
                End If
            Else
                NuovoT = ",00"
            End If
            DataGridView3.Rows(0).Cells(j).Value = MostraT & NuovoT
        Next

    End Sub



    ''' <summary>
    ''' Finds the invoice ID from the number in ComboBox7 and the year in ComboBox1 (the match also
    ''' needs an empty Numerazione), then copies that invoice's client record into the text boxes
    ''' and radio buttons. It closes the reader and the connection on both the normal path and the
    ''' error path.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo Errore_sql

        Dim MyDReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim MySqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim CodFatt As Integer
        Dim NewCMD As New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        NewCMD.Connection = objConnection
        Dim Statemen As String = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione='')"
        MySqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Statemen, objConnection)
        MySqlCmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        MySqlCmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        MyDReader = MySqlCmd.ExecuteReader
        ' If no invoice matches, Read returns False and reading column 0 raises an error, so
        ' control jumps to Errore_sql before any text box is changed.
        MyDReader.Read()
        CodFatt = MyDReader(0)
        MyDReader.Close()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' CodFatt is an Integer, so the concatenated value is a plain number taken from the first
        ' query.
        Statemen = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & CodFatt & ""
        MySqlCmd = New MySql.Data.MySqlClient.MySqlCommand(Statemen, objConnection)
        MyDReader = MySqlCmd.ExecuteReader
        MyDReader.Read()
        ' The reader's column indices follow the SELECT list, not the order the boxes are filled
        ' in; for example, Città is index 6 even though it is set fourth.
        TextBox20.Text = MyDReader(0).ToString 'Ragione sociale
        TextBox19.Text = MyDReader(1).ToString 'Cognome
        TextBox21.Text = MyDReader(2).ToString 'Nome
        TextBox3.Text = MyDReader(6).ToString 'Città
        TextBox4.Text = MyDReader(3).ToString 'Via
        TextBox5.Text = MyDReader(4).ToString 'N
        TextBox7.Text = MyDReader(5).ToString 'CAP
        TextBox18.Text = MyDReader(9).ToString 'Stato
        TextBox8.Text = MyDReader(7).ToString 'Piva
        TextBox9.Text = MyDReader(8).ToString 'CF
        TextBox22.Text = MyDReader(10).ToString 'Provincia
        ' This comes after the text boxes are filled because setting TextBox20 and TextBox19 fires
        ' handlers that check a radio button themselves. Doing it last lets the stored
        ' Intestazione decide: "R" checks RadioButton1, and any other value checks RadioButton2.
        If MyDReader(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        MyDReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Errore_sql:
        ' Closes any open reader and the connection, then shows the error number and appends the
        ' date, time, error number, Erl line and description to Error.log in the startup folder.
        If MyDReader IsNot Nothing AndAlso Not MyDReader.IsClosed Then
            MyDReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
"Contattare il Fornitore del Software per segnalare l'errore.")
        IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number.ToString & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Treats TextBox12 as a price that includes the rate chosen in ComboBox3, and replaces it with
    ''' the price before that rate. Both controls must hold numbers, because a failed conversion is
    ''' not caught in this handler. Each click divides the value already in the box again.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim stringa As Double = CDbl(TextBox12.Text)
        Dim stringa2 As String = ComboBox3.Text
        Dim tipoIVA As Integer = CInt(ComboBox3.Text)
        ' Worked example: 122 at rate 22 gives 122 / (1 + 22/100) = 122 / 1,22 = 100.
        Dim Prezzocalcolo As Double = stringa / (1 + tipoIVA / 100)
        Dim PrezzoDEF_round As Double = Math.Round((Prezzocalcolo), 2, MidpointRounding.AwayFromZero)
        ' The result written back is rounded to three decimals, with halves rounded away from
        ' zero; PrezzoDEF_round, rounded to two decimals, does not reach the box.
        TextBox12.Text = Math.Round((Prezzocalcolo), 3, MidpointRounding.AwayFromZero)
    End Sub

    ''' <summary>
    ''' Lets only digits and Backspace (character code 8) into TextBox1. Every other key press is
    ''' marked handled, so it never reaches the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Caps the day in TextBox1 by the month in ComboBox9. April, June, September and November
        ' allow 30, February allows 29 and the other months allow 31. Setting the text fires this
        ' handler again, but the value is then within range, so it stops there. Until a month is
        ' picked and a day typed there is nothing to cap.
        If Not IsNumeric(ComboBox9.Text) Or Not IsNumeric(TextBox1.Text) Then Exit Sub
        If (CDbl(ComboBox9.Text) = 11 Or CDbl(ComboBox9.Text) = 9 Or CDbl(ComboBox9.Text) = 4 Or CDbl(ComboBox9.Text) = 6) And TextBox1.Text <> "" Then
            If CDbl(TextBox1.Text) > 30 Then
                TextBox1.Text = "30"
            End If
        ElseIf TextBox1.Text <> "" Then
            If CDbl(ComboBox9.Text) = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If CDbl(TextBox1.Text) > 31 Then
                    TextBox1.Text = "31"
                End If
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or here, so the test reads as (Button3 enabled and ComboBox4
        ' filled) or TextBox20 filled or (TextBox21 and TextBox19 both filled). Any one of these
        ' groups enables Button6.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' When modificariga returns False, the handler stops here, so no totals change and Button2
        ' stays visible.
        If Not modificariga() Then Exit Sub
        ' The numbers must be added before the padding, because sistemadecimaliMOD turns the row
        ' and total cells into padded text.
        aggiornatotaliMOD() : sistemadecimaliMOD()
        Button2.Visible = False
        On Error Resume Next
        Dim prezzoUnitario = CDbl(TextBox14.Text) * 1
        Dim prezzoTotale = (CDbl(TextBox12.Text) * 1) * CDbl(TextBox10.Text)
        ' Button5 is enabled only when all six inputs are filled and TextBox14 is no greater than
        ' TextBox12 times TextBox10. For example, 50 against 10 × 6 = 60 enables it, while 70
        ' would disable it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzoUnitario <= prezzoTotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Adds the current DataGridView1 line's cells 5, 7 and 8 to the rate row chosen by ComboBox3,
    ''' and adds cells 7 and 8 to the overall totals. DataGridView1 must have a current row.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Errore_sql
        Dim colonna As Integer
        Dim IVACompare As Integer
        colonna = 0
        Dim stringa As String = CStr(ComboBox3.Text)

        ' The rate text must match one of FIVA1 to FIVA4 exactly as a string. If none matches,
        ' colonna keeps its starting value 0, so the amounts go to the first rate row.
        If stringa = CStr(FIVA1) Then
            colonna = 0
            IVACompare = FIVA1
        ElseIf stringa = CStr(FIVA2) Then
            colonna = 1
            IVACompare = FIVA2
        ElseIf stringa = CStr(FIVA3) Then
            colonna = 2
            IVACompare = FIVA3
        ElseIf stringa = CStr(FIVA4) Then
            colonna = 3
            IVACompare = FIVA4
        End If

        ' Multiplying by 1 turns the cell's text into a number, so + adds instead of joining two
        ' strings. With a comma decimal culture, "10,00" plus "5,50" * 1 gives 15,5, which
        ' sistemadecimaliMOD later pads to "15,50".
        DataGridView2.Rows(colonna).Cells(0).Value = DataGridView2.Rows(colonna).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        DataGridView2.Rows(colonna).Cells(2).Value = DataGridView2.Rows(colonna).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(colonna).Cells(3).Value = DataGridView2.Rows(colonna).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        ' The overall totals take the same cell 7 and cell 8 amounts that were just added to the
        ' rate row.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        Exit Sub
Errore_sql:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
"Contattare il Fornitore del Software per segnalare l'errore.")
        IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number.ToString & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Works like sistemadecimaliLOAD but on DataGridView1's current row, so it needs a current
    ''' row. It still reformats every rate row and both overall totals, not only the values that
    ''' just changed.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim NuovoT, MostraT As String
        NuovoT = ""
        'TOTALI ARTICOLI PREZZO UNITARIO
        MostraT = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value) 'Prezzo unitario
        If UBound(Split(MostraT, ",")) = 1 Then
            If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                NuovoT = "0"
            ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                NuovoT = "00"
            Else
                NuovoT = ""
            End If
        Else
            NuovoT = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = MostraT & NuovoT
        'TOTALI ARTICOLI SCONTO %
        MostraT = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) 'SCONTO %
        NuovoT = ""
        If UBound(Split(MostraT, ",")) = 1 Then
            If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                NuovoT = "0"
            ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                NuovoT = "00"
            Else
                NuovoT = ""
            End If
        Else
            NuovoT = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = MostraT & NuovoT

        'TOTALI ARTICOLI TOTALE NETTO
        MostraT = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
        NuovoT = ""
        If UBound(Split(MostraT, ",")) = 1 Then
            If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                NuovoT = "0"
            ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                NuovoT = "00"
            Else
                NuovoT = ""
            End If
        Else
            NuovoT = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = MostraT & NuovoT
        'TOTALI ARTICOLI TOTALE IVA INCLUSA
        MostraT = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value)
        NuovoT = ""
        If UBound(Split(MostraT, ",")) = 1 Then
            If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                NuovoT = "0"
            ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                NuovoT = "00"
            Else
                NuovoT = ""
            End If
        Else
            NuovoT = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = MostraT & NuovoT


        'TABELLE IVE
        MostraT = ""
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    MostraT = CStr(DataGridView2.Rows(i).Cells(j).Value)
                    NuovoT = ""
                    If UBound(Split(MostraT, ",")) = 1 Then
                        If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                            NuovoT = "0"
                        ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                            NuovoT = "00"
                        Else
                            NuovoT = ""
                        End If
                    Else
                        NuovoT = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = MostraT & NuovoT
                End If
            Next
        Next
        'CONTI MONOPOLISTA

        MostraT = ""

        For j = 0 To 1
            MostraT = CStr(DataGridView3.Rows(0).Cells(j).Value)
            NuovoT = ""
            If UBound(Split(MostraT, ",")) = 1 Then
                If MostraT.LastIndexOf(",") = MostraT.Length - 2 Then
                    NuovoT = "0"
                ElseIf MostraT.LastIndexOf(",") = MostraT.Length - 1 Then
                    NuovoT = "00"
                Else
                    NuovoT = ""
                End If
            Else
                NuovoT = ",00"
            End If
            DataGridView3.Rows(0).Cells(j).Value = MostraT & NuovoT
        Next


    End Sub


    ''' <summary>
    ''' After riempidaticlienti runs, Button6 is enabled only when the grid has at least one line
    ''' and ComboBox4 holds text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else : Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Button3's enabled state follows whether ComboBox8 holds text, and Button2_Click reads that
    ''' state when it decides on Button6.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' There are three cases. When all three name boxes are filled, the picture, label and radio
    ''' buttons are shown. When TextBox20 is filled but TextBox19 or TextBox21 is empty, they are
    ''' hidden and RadioButton1 is forced. When TextBox20 is empty, they are hidden and RadioButton2
    ''' is forced.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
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
        ' Runs the same three-way test again so that Label29 follows the same visibility as
        ' Label28.
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Applies the same three-way rule as the TextBox20 handler, so that editing either box
    ''' re-evaluates the controls.
    ''' </summary>
    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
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
    ''' Uses the same conditions and radio choices as the two text handlers above, but toggles
    ''' Label29 instead of Label28. Checking one radio button clears the other when they share a
    ''' container.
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
End Class
