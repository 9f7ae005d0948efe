' Edits the selected row of DataGridView1 from the form's input controls and keeps the running
' totals in DataGridView2 and DataGridView3 in step. modificariga first subtracts the row's
' current amounts from those totals. It then calls controlloartiva, rewrites the row's cells from
' the controls, and recomputes the row amount and the final amount. Any runtime error jumps to a
' handler that shows a message and appends a line to Error.log. Choosing an entry in ComboBox6
' reads CONTENUTO from the ARTIVA table into TextBox13, using the shared objConnection.
Imports System.Drawing.Printing
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its text is copied into cell 2 of the edited row.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Cell layout of the row as used here: 1 quantity, 4 price, 5 quantity × price, 6 rate, 7
    ''' discount, 8 final amount, 9 three-decimal price.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo errore
        Dim y As String
        Dim effe, VARIVA As Integer
        effe = 0
        y = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString


        ' Picks the DataGridView2 row whose rate matches the row's cell 6 text; if none of
        ' FIVA1–FIVA4 matches, effe stays 0 and row 0 is used.
        If y = CStr(FIVA1) Then
            effe = 0
            VARIVA = FIVA1
        ElseIf y = CStr(FIVA2) Then
            effe = 1
            VARIVA = FIVA2
        ElseIf y = CStr(FIVA3) Then
            effe = 2
            VARIVA = FIVA3
        ElseIf y = CStr(FIVA4) Then
            effe = 3
            VARIVA = FIVA4
        End If
        ' Removes the old row's cells 5, 7 and 8 from the totals, rounding to 2 decimals with
        ' midpoints away from zero (0.125 becomes 0.13).
        DataGridView2.Rows(effe).Cells(0).Value = Math.Round(DataGridView2.Rows(effe).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(effe).Cells(2).Value = Math.Round(DataGridView2.Rows(effe).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(effe).Cells(3).Value = Math.Round(DataGridView2.Rows(effe).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        ' Runs after the old amounts are subtracted and before the row is overwritten, so the row
        ' still holds its previous values here.
        controlloartiva()

        '_------------------MODIFICA RIPORTO SU GRID DA MODIFICARE
        Dim PUNTOVIRGOLE
        ' Exactly one comma gives two parts and UBound 1, so "12,5" gets no suffix while "12" gets
        ' ",00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            PUNTOVIRGOLE = ""
        Else
            PUNTOVIRGOLE = ",00"
        End If


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Dim VARPREZZO As Double
        ' If the text does not parse, VARPREZZO stays 0 and the price cells get 0.
        Double.TryParse(TextBox12.Text, VARPREZZO)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = (Math.Round(VARPREZZO, 2, MidpointRounding.AwayFromZero)).ToString & PUNTOVIRGOLE
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = (Math.Round(VARPREZZO, 3, MidpointRounding.AwayFromZero)).ToString & PUNTOVIRGOLE

        ' A "0" selection stores rate 0, sets ARTIVA to 1 and disables ComboBox6; any other text
        ' is stored as typed.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            PUNTOVIRGOLE = ""
        Else
            PUNTOVIRGOLE = ",00"
        End If


        ' Multiplying by 1.0 converts the discount text to a number; non-numeric text raises an
        ' error that goes to the handler.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1.0 * TextBox14.Text & PUNTOVIRGOLE
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim VARTOTALE As Double
        VARTOTALE = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any nonzero discount takes this branch; only a zero discount takes the Else branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim VARPREZZOARCHI As Double
            Dim VARSCONTO3 As Double
            Dim VARQUANTITA1 As Double
            Dim VARFIVA1 As Integer
            Dim VARSCONTOCALCOLATO As Double
            Dim VARPREZZO2 As Double
            Dim VARPREZZOCALCOLATO As Object
            VARPREZZOARCHI = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            VARSCONTO3 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            VARQUANTITA1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            VARFIVA1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            VARSCONTOCALCOLATO = Math.Round(VARPREZZOARCHI * VARQUANTITA1 - VARSCONTO3, 2, MidpointRounding.AwayFromZero)
            VARPREZZO2 = Math.Round(VARSCONTOCALCOLATO * VARFIVA1 / 100, 2, MidpointRounding.AwayFromZero)
            ' With quantity nonzero: (price + (price − discount/quantity) × rate/100) × quantity −
            ' discount; price 10, quantity 2, discount 4, rate 20 gives (10 + 1.6) × 2 − 4 = 19.2.
            ' Quantity 0 uses the other form to avoid dividing by zero, giving −4.8 for the same
            ' discount and rate.
            VARPREZZOCALCOLATO = Math.Round(If(VARQUANTITA1 = 0, (VARPREZZOARCHI * VARQUANTITA1 + (VARPREZZOARCHI * VARQUANTITA1 - VARSCONTO3) * VARFIVA1 / 100) - VARSCONTO3, (VARPREZZOARCHI + (VARPREZZOARCHI - VARSCONTO3 / VARQUANTITA1) * VARFIVA1 / 100) * VARQUANTITA1 - VARSCONTO3), 2, MidpointRounding.AwayFromZero)


            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = VARPREZZOCALCOLATO
        Else
            Double.TryParse(TextBox12.Text, VARPREZZO)
            VARPREZZO = Math.Round(VARPREZZO, 3, MidpointRounding.AwayFromZero)
            ' With no discount, the unit price plus its rate share is rounded, then multiplied by
            ' quantity and rounded again; price 10, rate 20, quantity 3 gives 12 × 3 = 36.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((VARPREZZO + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

' Normal execution also reaches this label; Err.Number is then 0 and nothing is reported.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim ERRPATH As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the application's startup folder.
            File.AppendAllText(ERRPATH, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' Opens the shared connection only if it is closed; the Finally block closes the reader
        ' and then the connection.
        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()
        Dim RicArtiva As MySqlCommand
        Dim dataRicArtiva As MySqlDataReader
        Dim QUERYARTIVA As Object = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@ARTIVA"
        RicArtiva = New MySqlCommand(QUERYARTIVA, objConnection)
        RicArtiva.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        dataRicArtiva = RicArtiva.ExecuteReader()
        Try
            ' When no ARTIVA row matches, TextBox13 keeps its previous text.
            If dataRicArtiva.Read() Then TextBox13.Text = dataRicArtiva(0).ToString()
        Finally
            dataRicArtiva.Close()
            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
        End Try
    End Sub

End Class
