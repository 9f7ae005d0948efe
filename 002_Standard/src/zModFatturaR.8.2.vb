' Edits the selected invoice line and its running totals, looks up a text for a chosen code in the
' database, and reacts to text, combo and date changes. A line edit first subtracts the row's old
' amounts from the per-rate totals grid and the overall totals grid, then rewrites the row from
' the input controls and recomputes its total with tax. The database lookup goes through
' objConnection, which it opens when closed and closes again afterwards. The date handler stores
' month and year in form-level fields before calling the row-refresh routines.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites the selected row of DataGridView1 from the input controls. Cells used: 1 quantity,
    ''' 4 and 9 unit price (2 and 3 decimals), 5 quantity times price, 6 rate, 7 discount, 8 line
    ''' total with tax. Any runtime error jumps to Errore, which reports and logs it.
    ''' </summary>
    Private Sub modificariga()


        On Error GoTo Errore

        Dim IVA As Integer
        Dim VALOBR As Double
        Dim VALSCO As Double
        Dim vImpst As Double
        Dim Totriga As Double
        Dim PrezzoRG As Double
        Dim perciva As Integer
        Dim TOTRIGABENE
        Dim qq As Double
        Dim zz As Double
        Dim i As Integer
        Dim IVAD As String
        i = 0

        ' Maps the row's current rate to a totals row: FIVA1 to FIVA4 select rows 0 to 3 of
        ' DataGridView2. A rate matching none leaves i at 0, so row 0 is adjusted.
        IVAD = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        If IVAD = CStr(FIVA1) Then
            i = 0
            IVA = FIVA1
        Else
            If IVAD = CStr(FIVA2) Then
                i = 1
                IVA = FIVA2
            Else
                If IVAD = CStr(FIVA3) Then
                    i = 2
                    IVA = FIVA3
                Else
                    If IVAD = CStr(FIVA4) Then
                        i = 3
                        IVA = FIVA4
                    End If
                End If
            End If
        End If
        ' The old cell values must be subtracted before the row is overwritten below, because
        ' these lines read them. Each result is rounded to 2 decimals, away from zero on ties.
        DataGridView2.Rows(i).Cells(0).Value = Math.Round(DataGridView2.Rows(i).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(i).Cells(2).Value = Math.Round(DataGridView2.Rows(i).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(i).Cells(3).Value = Math.Round(DataGridView2.Rows(i).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)


        controlloartiva()

        Dim drr


        ' Appends ",00" unless the text holds exactly one comma, so "12" is shown as "12,00" while
        ' "12,5" gets no suffix. The same test is repeated for the discount text.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            drr = ""
        Else
            drr = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Double.TryParse(TextBox12.Text, Totriga)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(Totriga, 2, MidpointRounding.AwayFromZero).ToString & drr
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(Totriga, 3, MidpointRounding.AwayFromZero).ToString & drr
        ' A rate of "0" stores 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            drr = ""
        Else
            drr = ",00"

        End If

        ' Multiplying by 1 converts the discount text to a number before the suffix is appended.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & drr
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        VALOBR = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any non-zero discount, including one below 1 (for example 0,50), takes the discount
        ' branch.
        If CDbl(TextBox14.Text) <> 0 Then
            PrezzoRG = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            VALSCO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            qq = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            perciva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            zz = Math.Round((PrezzoRG * qq) - VALSCO, 2, MidpointRounding.AwayFromZero)
            vImpst = Math.Round(zz * perciva / 100, 2, MidpointRounding.AwayFromZero)
            ' Total with tax = (price plus tax on price less the per-unit discount) times
            ' quantity, minus discount. Example: price 10, quantity 2, discount 4, rate 22: (10 +
            ' (10 - 2) × 0.22) × 2 - 4 = 11.76 × 2 - 4 = 19.52, which equals taxable 16 plus tax
            ' 3.52.
            TOTRIGABENE = Math.Round((PrezzoRG + ((PrezzoRG - (VALSCO / qq)) * perciva / 100)) * qq - VALSCO, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = TOTRIGABENE
        Else
            Double.TryParse(TextBox12.Text, Totriga)
            Totriga = Math.Round(Totriga, 3, MidpointRounding.AwayFromZero)

            ' Without a discount, the unit price plus tax on the 3-decimal price is rounded to 2
            ' decimals, then multiplied by quantity and rounded again. Price 10, rate 22, quantity
            ' 3 gives 12.2 × 3 = 36.6.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(((Totriga + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value))), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If


' Normal completion exits here, so the error block below runs only after a jump.
Fine:

        Exit Sub

Errore:
        ' Shows the error number and form name, then appends a line with date, time, number,
        ' Err.Erl and description to Error.log in the application's startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) + Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & _
            " Ora:" & Now.Hour & ":" & Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
             " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Fills TextBox13 with the CONTENUTO value of the ARTIVA record whose code equals ComboBox6's
    ''' text. The text is passed as a query parameter rather than joined into the SQL.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

Prosegui:
        Dim myCommand As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim sqlstringDESTINAZIONE
        Dim sTEST As String

        sTEST = ComboBox6.Text
        sqlstringDESTINAZIONE = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@ARTIVA"
        myCommand = New MySqlCommand(sqlstringDESTINAZIONE, objConnection)
        myCommand.Parameters.AddWithValue("@ARTIVA", sTEST)
        Try
            myReader = myCommand.ExecuteReader()
            ' Only the first returned row is read.
            myReader.Read()

            TextBox13.Text = (myReader.Item(0)).ToString()
        Finally
            If myReader IsNot Nothing Then
                myReader.Close()
            End If

ChiudiDB:
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub

    Private Sub ComboBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        ' Marking every key press as handled discards typed characters, so the value changes only
        ' by picking from the list.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' riempicombofatture runs on each selection change.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        riempicombofatture()
    End Sub

    ''' <summary>
    ''' Sets the visibility of PictureBox3, Label28 and both radio buttons from three text boxes.
    ''' All three filled shows them. TextBox20 filled with TextBox19 or TextBox21 empty hides them
    ''' and checks RadioButton1. TextBox20 empty hides them and checks RadioButton2.
    ''' controlloradiobutton runs afterwards in every case.
    ''' </summary>
    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        Else
            If TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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

        End If
        controlloradiobutton()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' Day goes to TextBox1, and month and year to the form-level MESER and ANNOR. These are
        ' set before MODrighe and then MODrighe2 are called.
        TextBox1.Text = DateTimePicker1.Value.Day
        MESER = DateTimePicker1.Value.Month
        ANNOR = DateTimePicker1.Value.Year
        MODrighe()
        MODrighe2()
    End Sub
End Class
