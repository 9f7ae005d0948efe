' Windows form for deleting an order, backed by MySQL. A right-click on a line of DataGridView1
' removes that line after confirmation and subtracts its amounts from the per-rate totals in
' DataGridView2 and the grand totals in DataGridView3. Another path clears every line, zeroes all
' totals and empties the customer fields. Choosing a code in ComboBox5 reads that material through
' the shared objConnection. The handlers use On Error GoTo to show the error number and append a
' dated line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient

Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form

#Region "INIZIO TASTO SX APRE COMBO  -DELETE-  "
    ''' <summary>
    ''' Reacts only to the right mouse button on a non-empty grid, and asks for confirmation showing
    ''' the description in cell 2 of the current row.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo sqlerror
        If e.Button = MouseButtons.Right Then
            If DataGridView1.Rows.Count > 0 Then

                If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    Dim valIva As Integer
                    Dim intComp As Integer = 0
                    Dim strIva As String
                    ' Cell 6 holds the VAT label, which picks the DataGridView2 row: "Esente" to
                    ' 0, "4" to 1, "10" to 2, "20" to 3. Any other label leaves intComp at 0, so
                    ' the amounts come off row 0.
                    strIva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Select Case strIva
                        Case "Esente"
                            intComp = 0
                            valIva = 0
                        Case "4"
                            intComp = 1
                            valIva = 4
                        Case "10"
                            intComp = 2
                            valIva = 10
                        Case "20"
                            intComp = 3
                            valIva = 20
                    End Select
                    ' Late-bound arithmetic on cell values. For example, a line labelled "10" with
                    ' cell 5 = 50, cell 7 = 50 and cell 8 = 5 lowers row 2 of DataGridView2 by 50,
                    ' 50 and 5 in columns 0, 2 and 3.
                    DataGridView2.Rows(intComp).Cells(0).Value = DataGridView2.Rows(intComp).Cells(0).Value _
                                        - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                    DataGridView2.Rows(intComp).Cells(2).Value = DataGridView2.Rows(intComp).Cells(2).Value _
                                        - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                    DataGridView2.Rows(intComp).Cells(3).Value = DataGridView2.Rows(intComp).Cells(3).Value _
                                        - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                    ' DataGridView3 row 0 holds the grand totals and takes the same cells 7 and 8
                    ' that go into columns 2 and 3 of the rate row.
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value _
                                        - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value _
                                        - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                    ' The row is removed only after all subtractions, because they read CurrentRow
                    ' and it moves once the row is gone.
                    DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                    ' With no lines left, every rate row and both grand totals are reset to "0,00"
                    ' text rather than left as the subtraction results, and Button6 is disabled.
                    If DataGridView1.Rows.Count = 0 Then
                        Dim appoC As Integer = 0
                        ' Do ... Loop Until runs its body before testing, so DataGridView2 needs
                        ' at least one row, or Rows(0) raises an error and control jumps to the
                        ' handler.
                        Do
                            DataGridView2.Rows(appoC).Cells(0).Value = "0,00"
                            DataGridView2.Rows(appoC).Cells(2).Value = "0,00"
                            DataGridView2.Rows(appoC).Cells(3).Value = "0,00"
                            appoC = appoC + 1
                        Loop Until DataGridView2.Rows.Count = appoC
                        DataGridView3.Rows(0).Cells(0).Value = "0,00"
                        DataGridView3.Rows(0).Cells(1).Value = "0,00"
                        Button6.Enabled = False
                    End If
                End If
            End If
        End If
        ' Runs on every mouse-down that reaches this point, including left clicks and declined
        ' confirmations, so the exempt-VAT controls always match the current lines.
        controlloartiva()

        Exit Sub
' The message shows only the error number, while the appended log line also carries the date, the
' time, Erl, the form name and Err.Description.
sqlerror:
        If Err.Number <> 0 Then
            Dim NomeFile As String
            Dim appoggio As String
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            NomeFile = Application.StartupPath & "\Error.log"
            appoggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(NomeFile, appoggio)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' ARTIVA starts at 0 with the extra controls hidden; the first line whose cell 6 equals "0"
    ''' sets it to 1, shows them and stops the loop.
    ''' </summary>
    Private Sub controlloartiva()
        ARTIVA = 0
        ComboBox6.Enabled = True
        ComboBox6.Visible = False
        TextBox13.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        ' With no rows the loop body never runs, so the extra controls stay hidden and ComboBox6
        ' stays enabled.
        For RowCounter As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(RowCounter).Cells(6).Value = "0" Then
                'ci sono vendite esenti iva
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Clears the whole order only if the user confirms.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Empties DataGridView1, zeroes every rate row and both grand totals, clears TextBox23, then
    ''' the customer fields. Unlike the single-line delete, it does not call controlloartiva or
    ''' touch Button6.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo sqlerror
        DataGridView1.Rows.Clear()
        Dim appoC As Integer = 0
        ' Same at-least-once loop as in the single-line delete, so it also needs at least one row
        ' in DataGridView2.
        Do
            DataGridView2.Rows(appoC).Cells(0).Value = "0,00"
            DataGridView2.Rows(appoC).Cells(2).Value = "0,00"
            DataGridView2.Rows(appoC).Cells(3).Value = "0,00"
            appoC = appoC + 1
        Loop Until DataGridView2.Rows.Count = appoC
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        TextBox23.Text = ""

        Call cancelladaticliente()
        Exit Sub
sqlerror:
        If Err.Number <> 0 Then
            Dim NomeFile As String
            Dim appoggio As String
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            NomeFile = Application.StartupPath & "\Error.log"
            appoggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(NomeFile, appoggio)
        End If

    End Sub
    ''' <summary>
    ''' Blanks ComboBox8 and eleven text boxes that hold the customer data.
    ''' </summary>
    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marks every key as handled, so ComboBox4 can only be changed by choosing an item, not by
        ' typing.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'stampante cliente
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub


    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo sqlerror
        'carica dati descrizione e prezzo vendita accanto (labcode- labdescrizione-labprice) quando si seleziona uno dei codici in combo
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim mySQLCommand As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim appo$
        appo = ComboBox5.Text
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        mySQLCommand = New MySqlCommand(strSQL, objConnection)
        ' The code is passed as a parameter rather than concatenated into the SQL text.
        mySQLCommand.Parameters.AddWithValue("@CodInterno", appo)
        myReader = mySQLCommand.ExecuteReader()
        ' Only the first matching row is used. If none matches, the Item read raises an error and
        ' goes to the handler.
        myReader.Read()
        ' Columns are read by position, 1 for the description and 5 for the price, so this depends
        ' on the column order of Materiale.
        TextBox11.Text = myReader.Item(1).ToString
        TextBox12.Text = myReader.Item(5).ToString
        myReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
sqlerror:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Dim NomeFile As String
            Dim appoggio As String
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            NomeFile = Application.StartupPath & "\Error.log"
            appoggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(NomeFile, appoggio)
        End If
    End Sub


    ''' <summary>
    ''' Asks using the order number from ComboBox7 and the year from ComboBox1. If confirmed, it
    ''' calls eliminafattura, then riempicombofatture.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        'eliminade cliente l'ordinazione selezionata
        If MsgBox("Eliminare l'ordinazione N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call eliminafattura()
            Call riempicombofatture()
        End If
        ' ComboBox7, ComboBox9 and Button6 are disabled whether or not the user confirmed.
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub

End Class
