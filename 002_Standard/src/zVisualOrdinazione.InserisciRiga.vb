' Order rows are edited on this form, with VAT applied and totals reset. inserisciriga copies the
' input fields into a new DataGridView1 row and computes its amounts. If the row is VAT exempt, it
' sets ARTIVA and disables ComboBox6, the same shared state that controlloartiva rebuilds by
' scanning the grid. Choosing a code in ComboBox5 loads two fields from the MySQL Materiale table,
' and these become the row's cells 3 and 4. Each error-handling method falls through to its Err_
' label on success, and only acts when Err.Number is nonzero.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Data
Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    'Inserimento delle righe di vendita
    Private Sub inserisciriga()
        ' If a step fails, the row added below is removed and the exemption state is restored.
        Dim riga As Integer = -1
        ' These snapshots are taken before anything changes, so the rollback in Err_ restores the
        ' state from before this call.
        Dim artivaPrec = ARTIVA
        Dim abilitatoPrec As Boolean = ComboBox6.Enabled
        On Error GoTo Err_
        DataGridView1.Rows.Add(1)
        ' riga stays -1 until the row exists, so a failure inside Rows.Add never removes a row
        ' that was already in the grid.
        riga = DataGridView1.Rows.Count - 1
        Dim esito
        'inserimento coppie di dati quantità e nome del materiale
        If Not UBound(Split(TextBox12.Text, ",")) = 1 Then esito = ",00" Else esito = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & esito
        ' All three colon-separated statements belong to the single-line If, so only "Esente" sets
        ' rate 0, ARTIVA = 1 and disables ComboBox6.
        If ComboBox3.Text = "Esente" Then DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0 : ARTIVA = 1 : ComboBox6.Enabled = False
        If ComboBox3.Text = "4" Or _
           ComboBox3.Text = "10" Or _
           ComboBox3.Text = "20" Then DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        If Not UBound(Split(TextBox14.Text, ",")) = 1 Then esito = ",00" Else esito = ""
        ' Multiplying by 1 forces a numeric conversion, so text that is not a number raises an
        ' error and the row is rolled back. The suffix check uses the original text.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & esito
        ' Cell 5 is cell 1 times cell 4: 3 times "2,50" gives 7,5.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' The discount in cell 7 is subtracted before VAT: 7,5 - 1 = 6,5.
        Dim imp As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' The gross is the net plus its percentage from cell 6: 6,5 at rate 10 gives 7,15.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = imp + imp * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)
' There is no Exit Sub before this label, so a successful run also arrives here with Err.Number 0
' and does nothing.
Err_:
        If Err.Number = 0 Then
        Else
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                     "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & _
                        DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & _
                        Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Rollback happens only once the row has been added.
            If riga >= 0 Then
                DataGridView1.Rows.RemoveAt(riga)
                ARTIVA = artivaPrec
                ComboBox6.Enabled = abilitatoPrec
            End If
        End If
    End Sub

    'cancella riga di vendita
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub


    ''' <summary>
    ''' The first row whose cell 6 equals "0" switches to exempt mode and stops the scan. Every
    ''' other row resets to non-exempt, so with no match the result is non-exempt. An empty grid
    ''' leaves everything unchanged.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub

    'cancella righe presenti in dataGridView1
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", vbYesNo) = vbYes Then cancellafattura()
    End Sub

    'Cancella dalla DataGridView corrente
    Private Sub cancellafattura()
        On Error GoTo Err_
        DataGridView1.Rows.Clear()
        ' This assumes DataGridView2 has at least four rows and DataGridView3 at least one.
        ' Otherwise the error jumps to Err_ and the customer fields are not cleared.
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
Err_:
        If Err.Number = 0 Then
        Else
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                     "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & _
                        DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & _
                        Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    'cancella dati cliente
    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every keypress handled blocks typing, so ComboBox4 changes only through list
        ' selection.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only if Button3 and Button5 are both enabled at the moment of
        ' selection.
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Err_
        ' The shared connection is opened only if it is closed, and it is closed again after the
        ' lookup.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CodIntTmp As String, SQLQuery As String, objCommand As MySqlCommand, objDataReader As MySqlDataReader
        CodIntTmp = ComboBox5.Text
        SQLQuery = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"

        objCommand = New MySqlCommand(SQLQuery, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", CodIntTmp)
        objDataReader = objCommand.ExecuteReader()
        ' If no row matches, reading Item raises an error, and Err_ then closes the reader and the
        ' connection.
        objDataReader.Read()

        ' Column 1 goes to TextBox11 and column 5 to TextBox12, which inserisciriga copies into
        ' cells 3 and 4.
        TextBox11.Text = objDataReader.Item(1).ToString
        TextBox12.Text = objDataReader.Item(5).ToString
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Err_:
        If Err.Number = 0 Then
        Else
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                     "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & _
                        DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & _
                        Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The reader is Nothing when the failure comes before ExecuteReader, which is why it
            ' is checked first.
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        ' The message appears after emettifattura returns.
        MsgBox("Ordinazione modificata")
    End Sub

End Class
