' Builds and clears the lines of an order form. Picking an internal code in ComboBox5 looks up the
' Materiale table and fills the entry fields, and inserisciriga turns those fields into a grid row
' with its amount, discount, VAT rate and total. ARTIVA, together with ComboBox6 and its companion
' controls, tracks whether any row is VAT exempt: inserisciriga sets it for a new exempt row, and
' controlloartiva recomputes it from the whole grid. cancellafattura empties the lines, the two
' summary grids, the notes and the customer fields. Failing steps are reported in a message box
' and appended to Error.log beside the executable.
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.IO

Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Holds the order notes, which cancellafattura empties.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Changing its selection runs the Materiale lookup in ComboBox5_SelectedIndexChanged, which
    ''' fills TextBox11 and TextBox12 for the next inserted row.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    'dichiarazione della funzione per inserire la riga di articolo
    Private Sub inserisciriga()
        ' If a step fails, the row added below is removed and the exemption state is restored.
        Dim riga As Integer = -1
        ' Both values are captured before the grid is touched, because the Esente branch below
        ' overwrites them.
        Dim artivaPrec = ARTIVA
        Dim abilitatoPrec As Boolean = ComboBox6.Enabled
        On Error GoTo ErrorHandler
        DataGridView1.Rows.Add(1)
        ' riga stays -1 if Rows.Add itself fails, so the handler then has no row to remove.
        riga = DataGridView1.Rows.Count - 1
        Dim dec4
        'per gestire l'IVA esente
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            dec4 = ""
        Else : dec4 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & dec4
        ' A rate other than Esente, 4, 10 or 20 leaves cell 6 unset.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            dec4 = ""
        Else : dec4 = ",00"
        End If
        ' Multiplication binds tighter than &, so the text is turned into a number first and the
        ' suffix is appended after, e.g. "5" gives "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & dec4
        ' The cells hold text, and late-bound multiplication converts them to numbers before
        ' taking quantity times unit value.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim dim1 As Double
        dim1 = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Cell 8 is the amount less cell 7, plus the cell 6 percentage of that: with a comma
        ' decimal separator, quantity 2, price "10,00", cell 7 "5,00" and rate 20 give cell 5 =
        ' 20, dim1 = 15 and cell 8 = 15 + 3 = 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = (dim1 + ((dim1) * ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value) / 100)))

' Normal completion also falls through to here, but Err.Number is then zero, so nothing below
' runs.
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathErrLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(PathErrLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The grid and the exemption state are only rolled back when the row was actually
            ' added.
            If riga >= 0 Then
                DataGridView1.Rows.RemoveAt(riga)
                ARTIVA = artivaPrec
                ComboBox6.Enabled = abilitatoPrec
            End If
            Exit Sub

        End If

    End Sub
    ''' <summary>
    ''' ComboBox5 is left as it is, so the last chosen code stays selected.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
    Private Sub controlloartiva()
        Dim dim1 As Integer = 0
        ' The first row whose rate equals "0" switches on exemption mode and ends the scan. Each
        ' other row resets to normal mode, so with no exempt row the final state is normal. An
        ' empty grid leaves the state as it was.
        For i As Integer = dim1 To DataGridView1.RowCount - 1
            ' Exempt rows built by inserisciriga store the integer 0, and the late-bound
            ' comparison converts "0" to a number, so those rows match.
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
            Else : ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If

        Next i
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Only a Yes answer clears the order.
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        Else : Exit Sub
        End If
    End Sub
    'dichiarazione della funzione per cancellare tutto
    Private Sub cancellafattura()

        'se va in errore non carica il codice relativo
        On Error GoTo ErrorHandler

        'si elimina la tabella dei contenuti
        DataGridView1.Rows.Clear()

        'si cancella la tabella del castelleto iva
        For i = 0 To 3
            ' This needs DataGridView2 to have at least four rows. With fewer, the error jumps to
            ' the handler and the remaining resets are skipped.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next i
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        'si cancella la textbox contenente le note alla fattura
        TextBox23.Text = ""
        'cancella i dati del cliente
        cancelladaticliente()
        'si esce dalla procedura
ErrorHandler:
        ' Any steps that finished before the error stay done; only the message and the log entry
        ' follow.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathErrLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(PathErrLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If
    End Sub
    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
    End Sub
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Every typed key is swallowed, so the value can only be chosen from the list.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 becomes usable only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else : Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' A fresh dialog is built on every click, so settings chosen in an earlier showing are not
        ' carried over.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()


    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ErrorHandler

        ' The shared connection is opened only when closed, and it is closed again once the fields
        ' are filled.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim selstr As String
        Dim sstr As String
        sstr = ComboBox5.Text
        ' OleDb binds ? markers by position, so the name given to AddWithValue plays no part in
        ' matching.
        selstr = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim preparacommand As New OleDbCommand(selstr, objConnection)
        preparacommand.Parameters.AddWithValue("@CodInterno", sstr)
        'prepara il comando
        Dim quelliche As OleDbDataReader = Nothing
        quelliche = preparacommand.ExecuteReader()
        ' Only the first matching record is used. If no record matches, Read returns False and the
        ' Item access throws, which sends control to the handler.
        quelliche.Read()
        ' Columns 1 and 5 go into the fields that inserisciriga copies into cells 3 and 4 of the
        ' new row.
        TextBox11.Text = quelliche.Item(1).ToString
        TextBox12.Text = quelliche.Item(5).ToString
        quelliche.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ErrorHandler:
        If Err.Number <> 0 Then
            ' If the failure came after ExecuteReader, the reader may still be open, so it is
            ' closed before the connection.
            If quelliche IsNot Nothing AndAlso Not quelliche.IsClosed Then
                quelliche.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathErrLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(PathErrLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation appears once emettifattura returns.
        emettifattura()
        MsgBox("Ordinazione modificata")
    End Sub

End Class
