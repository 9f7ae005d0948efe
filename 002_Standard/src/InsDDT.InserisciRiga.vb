' Manages the lines of a transport document (DDT) on this form and then saves it. inserisciriga
' turns the input boxes into a new DataGridView1 row and works out its total. A click on a row
' copies it back into the boxes, and a right click removes it. Removing a row also subtracts its
' amounts from the per-rate totals in DataGridView2 and the grand totals in DataGridView3. Button6
' runs emettifattura, which writes the note to the database through the shared objConnection, then
' offers a two-copy print and resets the form. Each database method opens objConnection if it is
' closed and closes it when it has finished.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Partial Public Class InsDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaced by a new instance on each Button1 click.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on ComboBox5_SelectedIndexChanged can attach
    ''' to it.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Appends one grid row from the input boxes. Cells 0–4 are unit, quantity, code, description
    ''' and unit price, 5 is quantity times price, 6 is the rate, 7 is the discount and 8 is the
    ''' line total. Any error removes the half-filled row and logs the error.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ErrorHandler

        ' Holds the ",00" suffix added to a price or discount typed without decimals. It is reused
        ' for both fields.
        Dim journall
        Dim rigaAggiunta As Boolean = False
        DataGridView1.Rows.Add(1)
        ' Set only after Rows.Add has succeeded, so the handler removes a row only when this call
        ' created one.
        rigaAggiunta = True
        ' Exactly one comma means decimals were typed. For example, "12,5" is kept as it is, and
        ' "12" becomes "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then 'controllo inserimento prezzo
            journall = ""
        Else
            journall = ",00"
        End If
        ' Every write targets Rows.Count - 1, the row just added.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & journall

        ' An exempt line stores the number 0 as its rate. Only the values "4", "10" and "20" are
        ' copied as text, and any other ComboBox3 value leaves cell 6 unset.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If (ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20") Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then 'controllo inserimento prezzo
            journall = ""
        Else
            journall = ",00"
        End If
        ' Multiplication binds tighter than &, so the discount text is first converted to a number
        ' and the suffix is appended after. For example, "05" becomes "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & journall
        ' The line's gross amount is quantity times unit price, multiplied late-bound from the
        ' cell values. For example, 3 and "10,00" give 30.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim sconto As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' arrotondamento ok
        If CDbl(TextBox14.Text) <> 0 Then

            'ARROTONDAMENTO CON MAGGIORAZIONI

            Dim IMPO As Double
            Dim PZ As Double
            Dim SC As Double
            Dim IVA As Integer
            Dim NET As Double
            Dim TOT
            Dim PERC As Double

            ' These values are read back from the cells just written, so they use the converted
            ' cell contents rather than the raw box text.
            IMPO = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
            SC = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            PZ = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

            ' A ComboBox3 value outside these four cases leaves IVA at its initial 0.
            Select Case ComboBox3.Text
                Case "Esente"
                    IVA = 0
                Case "4"
                    IVA = 4
                Case "10"
                    IVA = 10
                Case "20"
                    IVA = 20
            End Select
            ' NET is the discounted net amount, price times quantity minus the whole discount,
            ' rounded half away from zero.
            NET = Math.Round(IMPO * PZ - SC, 2, MidpointRounding.AwayFromZero)
            PERC = Math.Round((NET * IVA / 100), 2, MidpointRounding.AwayFromZero)
            ' Tax is applied to the unit price after the discount is spread per unit, then the
            ' discount is taken from the gross amount once. Example: price 10, quantity 3,
            ' discount 3, rate 20. Then 3/3 = 1, (10 - 1) * 20/100 = 1.8, (10 + 1.8) * 3 = 35.4,
            ' and 35.4 - 3 = 32.4, which equals NET 27 plus 5.4 tax.
            TOT = Math.Round(((IMPO + ((IMPO - (SC / PZ)) * IVA / 100)) * PZ) - SC, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = TOT

        Else
            ' This branch runs when the discount is 0.
            ' The discount is subtracted per unit before multiplying by quantity. Example: price
            ' 10, rate 20, discount 0, quantity 3 gives 12 * 3 = 36.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

        End If

        Exit Sub

' The handler shows the error number and appends a day/month/year and hour:minute record to
' Error.log in the startup folder.
ErrorHandler:
        If rigaAggiunta Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & (Me.Name.ToString) & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
        Dim FileName As String = Application.StartupPath & "\Error.log"
        System.IO.File.AppendAllText(FileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub

    ''' <summary>
    ''' Clears the line-entry boxes. ComboBox5 and the grid itself are left as they are.
    ''' </summary>
    Private Sub cancellariga()

        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""

    End Sub

    ''' <summary>
    ''' Loads the current row back into the input boxes so it can be edited, and shows Button10. The
    ''' stored rate 0 maps back to the "Esente" item.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ' If this changes the selection, ComboBox5_SelectedIndexChanged reloads the
            ' description and price from Materiale. The two assignments after it then put back the
            ' row's own values, so this order must be kept.
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value.ToString
            If DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString = "0" Then
                ComboBox3.SelectedItem = "Esente"
            Else
                ComboBox3.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            End If
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString


            Button10.Visible = True

        End If

    End Sub


    ''' <summary>
    ''' On a right click with rows present, and after confirmation, the current row's amounts are
    ''' subtracted from the totals before the row is removed. The exemption controls are then
    ''' recalculated, and this happens on any mouse press.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        'Eliminazione riga quando si clicca col destro


        On Error GoTo ErrorHandler

        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then


            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim nierche As Integer = 0
                Dim perc As Integer
                Dim i As Integer
                ' Rows 0–3 of DataGridView2 hold the totals for Esente, 4, 10 and 20. An exempt
                ' line stores 0, which matches no case, so nierche keeps its initial 0, the same
                ' row as Esente.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case "Esente"
                        nierche = 0
                        perc = 0
                    Case "4"
                        nierche = 1
                        perc = 4
                    Case "10"
                        nierche = 2
                        perc = 10
                    Case "20"
                        nierche = 3
                        perc = 20
                End Select
                ' Per rate, column 0 loses the gross amount (cell 5), column 2 loses the discount
                ' (cell 7) and column 3 loses the line total (cell 8). Each result is rounded to
                ' two places.
                DataGridView2.Rows(nierche).Cells(0).Value = Math.Round(DataGridView2.Rows(nierche).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(nierche).Cells(2).Value = Math.Round(DataGridView2.Rows(nierche).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(nierche).Cells(3).Value = Math.Round(DataGridView2.Rows(nierche).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                ' DataGridView3 row 0 holds the overall discount and the overall total.
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                ' Removal comes after the subtractions because those subtractions read the row
                ' through CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last row goes, all totals are reset to the text "0,00" rather than left
                ' as rounded remainders, and issuing is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For i = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If


            End If


            ' Runs on any right click with rows, even when the deletion is declined.
            Button10.Visible = False

        End If
        ' Runs on every mouse press, so the exemption controls match the rows left after a
        ' deletion.
        controlloartiva()

        Exit Sub

ErrorHandler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & (Me.Name.ToString) & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
        Dim FileName As String = Application.StartupPath & "\Error.log"
        System.IO.File.AppendAllText(FileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub


    ''' <summary>
    ''' Shows the exemption controls if any line has rate 0, and hides them otherwise, also with no
    ''' rows.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer

        ' With no rows the loop below never runs, so this branch is the only one that resets the
        ' state.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For i = 0 To DataGridView1.RowCount - 1
            ' The first exempt row sets the shown state and returns at once. Non-exempt rows after
            ' it are never reached.
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            End If
            ' Reached only for rows that come before any exempt one, so the reset is final only
            ' when no row is exempt.
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        Next
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'cancellazione automatica DDT

        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellatutto()
        End If
    End Sub

    ''' <summary>
    ''' Clears the lines, resets the four rate rows and both grand totals to "0,00", and clears the
    ''' supplier fields. The row indexes 0–3 match those used when deleting a line.
    ''' </summary>
    Private Sub cancellatutto()
        'cancella i dati inseriti a sistema nel DDT

        Dim u As Integer
        ' Rows are cleared directly, so no per-row subtraction is needed before the totals are
        ' reset.
        DataGridView1.Rows.Clear()
        For u = 0 To 3
            DataGridView2.Rows(u).Cells(0).Value = "0,00"
            DataGridView2.Rows(u).Cells(2).Value = "0,00"
            DataGridView2.Rows(u).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button10.Visible = False

    End Sub

    Private Sub cancelladaticliente()
        'cancella i campi relativi al cliente
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox22.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
    End Sub

    ''' <summary>
    ''' Swallows every key press, so the payment combo can only be set by choosing from its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Issuing is enabled only while both Button3 and Button5 are enabled.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills the description and unit price from Materiale for the chosen internal code, reading
    ''' columns 1 and 3 by position.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        'sto compilando la parte automatica del DDT con i dati del materiale
        On Error GoTo ErrorHandler

        ' The shared connection is opened only if it is closed, and is closed again afterwards, so
        ' the next method finds it closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim cmd As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim sqlString As String
        sqlString = ComboBox5.Text
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=?"
        cmd = New OleDbCommand(strSQL, objConnection)
        ' The OleDb provider binds "?" markers by position, so the parameter name has no effect.
        cmd.Parameters.AddWithValue("@CodInterno", sqlString)
        objDataReader = cmd.ExecuteReader()
        ' The result of Read is not checked. When no row matches, reading column 1 raises an
        ' error, and the handler below takes over.
        objDataReader.Read()


        TextBox11.Text = objDataReader(1).ToString
        TextBox12.Text = objDataReader(3).ToString

        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

ErrorHandler:
        ' Closes the reader and the shared connection before reporting, so a failed lookup does
        ' not leave them open.
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & (Me.Name.ToString) & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
        Dim FileName As String = Application.StartupPath & "\Error.log"
        System.IO.File.AppendAllText(FileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


    End Sub


    ''' <summary>
    ''' Issuing must succeed before anything else runs. Printing comes before cancellatutto because
    ''' richiedistampa counts the rows still in DataGridView1.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        'creazione DDT
        If Not emettifattura() Then Exit Sub
        MsgBox("DDT emesso")
        richiedistampa()
        cancellatutto()
        riempicomboclienti()
        numerofattura()

    End Sub

    ''' <summary>
    ''' Checks that the shop header in DatiDDT exists. When the count is 0, it offers to open
    ''' DatiFatt under Principale and closes this form whichever answer is given.
    ''' </summary>
    Private Sub controlloDS()

        On Error GoTo ErrorHandler

        Dim command As OleDbCommand
        Dim dataReader As OleDbDataReader
        Dim object1 As Object
        Dim Command1 As New OleDbCommand


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Command1.Connection = objConnection

        Dim strSQL2 = "SELECT count(*) FROM DatiDDT"

        command = New OleDbCommand(strSQL2, objConnection)
        dataReader = command.ExecuteReader()
        dataReader.Read()

        object1 = dataReader(0)
        dataReader.Close()

        ' object1 is the raw count from the reader, compared late-bound with 0.
        If object1 = 0 Then
            If (MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere DDT è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub

ErrorHandler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & (Me.Name.ToString) & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
        Dim FileName As String = Application.StartupPath & "\Error.log"
        System.IO.File.AppendAllText(FileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub


    ''' <summary>
    ''' Saves the note as zInsDDT saves it on the server: the DDT row, the shop header, the supplier,
    ''' one ContenutoDDT row per grid line, the transport data in Table02 and the Operazioni entry.
    ''' True once all is saved; False after an error, which has been shown and logged.
    ''' </summary>
    Private Function emettifattura() As Boolean
        ' Any error jumps to the handler and the function returns its default False. Inserts
        ' already executed before the error stay in the database, because nothing here rolls them
        ' back.
        On Error GoTo ErrorHandler

        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader
        Dim sSQL As String
        Dim DataFat As Date
        Dim Fattura As Integer

        ' numerofattura is called before the connection is opened.
        numerofattura()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The date text is converted implicitly, so text that cannot be read as a date raises an
        ' error here, before anything is inserted.
        DataFat = TextBox2.Text
        ' The eleven parameters below must stay in the same order as this column list, because the
        ' markers are positional.
        sSQL = "INSERT INTO DDT (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,nota01,Numerazione) VALUES (?,?,?,?,?,?,?,?,?,?,?)"
        cmd = New OleDbCommand(sSQL, objConnection)
        cmd.Parameters.AddWithValue("@Numero", TextBox1.Text)
        cmd.Parameters.AddWithValue("@Giorno", DataFat.Day)
        cmd.Parameters.AddWithValue("@Mese", DataFat.Month)
        cmd.Parameters.AddWithValue("@Anno", DataFat.Year)
        cmd.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        cmd.Parameters.AddWithValue("@ST", TextBox15.Text)
        cmd.Parameters.AddWithValue("@SIN", TextBox16.Text)
        cmd.Parameters.AddWithValue("@SIM", TextBox17.Text)
        cmd.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        cmd.Parameters.AddWithValue("@nota01", TextBox23.Text)
        cmd.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        cmd.ExecuteNonQuery()

        ' Takes the highest ID among notes with this number, year and numbering. That ID links
        ' every row inserted after it.
        sSQL = "SELECT max(ID) FROM DDT WHERE Numero=? AND Anno=? AND Numerazione=?"
        cmd = New OleDbCommand(sSQL, objConnection)
        cmd.Parameters.AddWithValue("@Numero", TextBox1.Text)
        cmd.Parameters.AddWithValue("@Anno", DataFat.Year)
        cmd.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        Fattura = cmd.ExecuteScalar()

        ' The shop header (DatiDDT, read by position) is copied with the note, empty when missing.
        Dim intestazione(9) As String
        ' Columns 1 to 10 of the first DatiDDT row map in order onto Nome through Logo, and column
        ' 0 is skipped.
        cmd = New OleDbCommand("SELECT * FROM DatiDDT", objConnection)
        rs = cmd.ExecuteReader
        If rs.Read() Then
            For i As Integer = 0 To 9
                intestazione(i) = rs.Item(i + 1).ToString
            Next
        End If
        rs.Close()
        sSQL = "INSERT INTO IntestazioneDDT (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (?,?,?,?,?,?,?,?,?,?,?)"
        cmd = New OleDbCommand(sSQL, objConnection)
        cmd.Parameters.AddWithValue("@Fattura", Fattura)
        For i As Integer = 0 To 9
            cmd.Parameters.AddWithValue("@Campo" & i, If(intestazione(i), ""))
        Next
        cmd.ExecuteNonQuery()

        ' The supplier as Fornitori holds it (read by position, as zInsDDT reads it: RagioneSociale,
        ' Cognome, Nome, ResVia, ResN, ResCap, ResCitta, Piva, CodiceFiscale, ResStato,
        ' ResProvincia), or as the boxes show it when the supplier is no longer there.
        Dim Fornitore() As String = {TextBox20.Text, TextBox19.Text, TextBox21.Text, TextBox4.Text, TextBox5.Text, TextBox7.Text, TextBox3.Text, TextBox8.Text, TextBox9.Text, TextBox18.Text, TextBox22.Text}
        cmd = New OleDbCommand("SELECT * FROM Fornitori WHERE ID=?", objConnection)
        ' The supplier ID is taken from CLIENTE at the combo's index, and ID 0 is used when
        ' nothing is selected.
        cmd.Parameters.AddWithValue("@ID", If(ComboBox1.SelectedIndex = -1, 0, CLIENTE(ComboBox1.SelectedIndex)))
        rs = cmd.ExecuteReader
        If rs.Read() Then
            Dim Colonne() As Integer = {1, 2, 3, 8, 9, 10, 7, 17, 4, 11, 31}
            For i As Integer = 0 To 10
                Fornitore(i) = rs.Item(Colonne(i)).ToString
            Next
        End If
        rs.Close()
        sSQL = "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?)"
        cmd = New OleDbCommand(sSQL, objConnection)
        cmd.Parameters.AddWithValue("@Fattura", Fattura)
        For i As Integer = 0 To 10
            cmd.Parameters.AddWithValue("@Campo" & i, Fornitore(i))
        Next
        ' The last field is "R" when RadioButton1 is checked and "CN" otherwise.
        cmd.Parameters.AddWithValue("@Intestazione", If(RadioButton1.Checked, "R", "CN"))
        cmd.ExecuteNonQuery()

        ' Grid columns: 0 Un, 1 Quantità, 2 CODICE, 3 Descrizione, 4 PrezzoUni, 6 rate (0 when exempt),
        ' 7 Sconto. The rate is stored as a fraction, as ModDDT stores it.
        For indice As Integer = 0 To DataGridView1.RowCount - 1
            sSQL = "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (?,?,?,?,?,?,?,?)"
            cmd = New OleDbCommand(sSQL, objConnection)
            cmd.Parameters.AddWithValue("@Fattura", Fattura)
            cmd.Parameters.AddWithValue("@Descrizione", DataGridView1.Rows(indice).Cells(3).Value.ToString)
            cmd.Parameters.AddWithValue("@Un", DataGridView1.Rows(indice).Cells(0).Value.ToString)
            ' The parameter name is spelled without the accent, but binding is positional, so only
            ' the order counts.
            cmd.Parameters.AddWithValue("@Quantita", DataGridView1.Rows(indice).Cells(1).Value.ToString)
            cmd.Parameters.AddWithValue("@PrezzoUni", DataGridView1.Rows(indice).Cells(4).Value.ToString)
            ' A rate of 20 becomes 0.2 and is then turned into text by CStr, so the text follows
            ' the current culture's decimal separator.
            cmd.Parameters.AddWithValue("@AliquotaIVA", CStr(DataGridView1.Rows(indice).Cells(6).Value / 100))
            cmd.Parameters.AddWithValue("@Sconto", DataGridView1.Rows(indice).Cells(7).Value.ToString)
            cmd.Parameters.AddWithValue("@CODICE", DataGridView1.Rows(indice).Cells(2).Value.ToString)
            cmd.ExecuteNonQuery()
        Next

        ' The ID is stored as text in CampoA1. Data01 keeps only the date part of the picker.
        sSQL = "INSERT INTO Table02 (CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,Data01) VALUES (?,?,?,?,?,?)"
        cmd = New OleDbCommand(sSQL, objConnection)
        cmd.Parameters.AddWithValue("@CampoA1", CStr(Fattura))
        cmd.Parameters.AddWithValue("@CampoA2", TextBox23.Text)
        cmd.Parameters.AddWithValue("@CampoA3", TextBox26.Text)
        cmd.Parameters.AddWithValue("@CampoA4", TextBox25.Text)
        cmd.Parameters.AddWithValue("@CampoA5", TextBox24.Text)
        cmd.Parameters.AddWithValue("@Data01", DateTimePicker1.Value.Date)
        cmd.ExecuteNonQuery()

        sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        cmd = New OleDbCommand(sSQL, objConnection)
        cmd.Parameters.AddWithValue("@Data", CStr(Now.Date))
        ' The time is written without zero padding. For example, 9:05 is stored as "9:5".
        cmd.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        cmd.Parameters.AddWithValue("@Testo", "Emesso il DDT N°" & TextBox1.Text & " del " & TextBox2.Text)
        cmd.Parameters.AddWithValue("@Utente", Principale.TextBox6.Text)
        cmd.ExecuteNonQuery()

        ' The connection is closed here only on the success path, before True is returned.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        emettifattura = True
        Exit Function

ErrorHandler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & (Me.Name.ToString) & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & (Me.Name.ToString) & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Function

    ''' <summary>
    ''' When confirmed, sends PrintDocument1 straight to the printer twice. The preview dialog is
    ''' never shown and only holds the document.
    ''' </summary>
    Private Sub richiedistampa()
        Dim test As MsgBoxResult = MsgBox("Si desidera stampare 2 copie del DDT appena emesso?", MsgBoxStyle.YesNo)
        If test = MsgBoxResult.Yes Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Allows 20 rows per page. For example, 20 rows give Int(1.99) = 1 page, 21 rows
                ' give Int(2.04) = 2 pages and 40 rows give 2 pages.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If
            PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
            ' Uses the printer named in Principale's box when one is set, and otherwise keeps the
            ' document's current printer.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            ' Calling Print twice produces the two copies offered in the prompt.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub
End Class
