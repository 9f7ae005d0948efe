' Builds a quote on a Windows form, holding one line per product in DataGridView1 with quantity,
' code, description, price, VAT rate, discount and total. Picking a code in ComboBox5 looks it up
' in the Materiale table through the shared objConnection and fills TextBox11 and TextBox12, which
' inserisciriga then reads, so the lookup must come before the insert. inserisciriga and
' controlloartiva both set the ARTIVA flag and toggle ComboBox6, so the most recent call decides
' the exemption state. The reset routines clear the lines, the totals grids and the customer
' fields. Each error handler shows a message box and appends a timestamped entry to Error.log
' under the application folder.
Imports System.IO.StringWriter
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports System.Web
Imports System.IO

Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the entry controls into a new grid line, then works out the line's gross amount (cell
    ''' 5) and its total after discount and VAT (cell 8).
    ''' </summary>
    Private Sub inserisciriga()
        ' If any step fails, control goes to PreviewAudioVisG_Error, so a half-filled line is
        ' never kept.
        On Error GoTo PreviewAudioVisG_Error
        ' Untyped so that it can hold either suffix; it is reused for the price and for the
        ' discount.
        Dim tasso
        Dim Prezzosoltasso As Double
        ' Starts at -1 so the handler removes a row only when Rows.Add has already succeeded.
        Dim NuovaRiga As Integer = -1

        NuovaRiga = DataGridView1.Rows.Add(1)
        ' inserisce riga nella tabella fattura
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            tasso = ""

        Else
            tasso = ",00"
        End If

        ' Every cell is addressed through Rows.Count - 1, not through NuovaRiga, so this relies on
        ' the added row being the grid's last row.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & tasso
        ' An exempt line stores the number 0 as its rate. controlloartiva later matches this value
        ' when it recomputes the exemption state.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False

        End If
        ' Only these three rates are copied. Any other ComboBox3 text leaves cell 6 unset for the
        ' VAT step below.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text

        End If


        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            tasso = ""

        Else
            tasso = ",00"
        End If
        ' The discount goes through CDbl, so an empty or non-numeric discount raises an error and
        ' jumps to the handler, which takes the row added above out of the grid again.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * CDbl(TextBox14.Text) & tasso


        ' Both cells hold text, and late binding converts them to numbers, so the result follows
        ' the current culture's decimal separator.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value


        Prezzosoltasso = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Worked example with comma decimals: quantity "2", price "10,00", discount "5" (stored as
        ' "5,00") and rate "20" give 20 - 5 = 15, then 15 + 15 × 20/100 = 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Prezzosoltasso + (Prezzosoltasso * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        If Err.Number <> 0 Then


            MsgBox("Unexpected error" & Err.Number.ToString _
                       & " in Form " & Me.Name.ToString _
                       & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")


            File.AppendAllText(Application.StartupPath & "\Error.log", _
                               DateTime.Now.Day.ToString & "/" & _
                               DateTime.Now.Month.ToString & "/" & _
                               DateTime.Now.Year.ToString & " " & _
                               "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                               " - " & "Error Number: " & Err.Number & _
                               " Line:" & Erl() & " in Form " & Me.Name.ToString & _
                               " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)

            Exit Sub
        End If

PreviewAudioVisG_Exit:

        Exit Sub

PreviewAudioVisG_Error:

        If Err.Number <> 0 Then
            ' Removes the partly filled line so the grid never shows a line with missing totals.
            If NuovaRiga >= 0 Then DataGridView1.Rows.RemoveAt(NuovaRiga)
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            ' Switches off error trapping for the rest of the handler, so a failure while writing
            ' the log is raised to the caller.
            On Error GoTo 0

        End If


        Exit Sub

    End Sub

    ''' <summary>
    ''' Blanks the line-entry fields. ComboBox5 and ComboBox6 are not touched.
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
    ''' The loop stops at the first line whose rate is 0. If any line is exempt, the exemption
    ''' controls are shown and ComboBox6 is locked. Otherwise the last line checked leaves them
    ''' hidden. On an empty grid nothing changes.
    ''' </summary>
    Private Sub controlloartiva()
        Dim c As Integer
        For c = 0 To DataGridView1.RowCount - 1
            ' Late binding compares the stored 0 with "0" as numbers, so lines added as "Esente"
            ' match here.
            If DataGridView1.Rows(c).Cells(6).Value = "0" Then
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

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Resets the whole quote: lines, totals grids, TextBox23 and the customer fields. Steps that
    ''' completed before an error stay done.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo PreviewAudioVisG_Error
        DataGridView1.Rows.Clear()

        Dim i As Integer
        ' Assumes DataGridView2 has at least four rows and DataGridView3 at least one. Fewer rows
        ' raise an error and go to the handler.
        For i = 0 To 3 Step 1
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"


        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""




        ' Customer fields are cleared last, so a failure in the grids above leaves them filled.
        cancelladaticliente()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If


PreviewAudioVisG_Exit:
        Exit Sub

PreviewAudioVisG_Error:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)

            On Error GoTo 0

        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Clears only these customer fields. Any other customer controls on the form keep their
    ''' values.
    ''' </summary>
    Private Sub cancelladaticliente()
        ComboBox8.Text = ""

        TextBox8.Text = ""   'note       

        TextBox3.Text = ""   'Telefono
        TextBox4.Text = ""   'CellulareParentela
        TextBox5.Text = ""   'CodiceFiscale
        TextBox7.Text = ""   'P.iva
        TextBox9.Text = ""   'Email

    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Swallows every keystroke, so ComboBox4 can change only by picking from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' = binds tighter than And, so this reads Button3.Enabled And (Button5.Enabled = True).
        ' Button6 is enabled only when both buttons are enabled.
        If Button3.Enabled And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Replaces PrintDialog1 with a new instance each time, so settings from earlier uses are
        ' not kept.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo PreviewAudioVisG_Error

        ' The connection is shared, so it is opened only when it is closed, and it is closed again
        ' after the read.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim Prodottoins As String

        Prodottoins = ComboBox5.Text


        Dim Sql As String
        ' OleDb binds ? placeholders by position, so the name given to AddWithValue has no effect.
        Sql = "SELECT * FROM Materiale WHERE CodInterno=?"

        Dim command As New OleDb.OleDbCommand(Sql, objConnection)
        command.Parameters.AddWithValue("?", Prodottoins)

        Dim dataReader As OleDb.OleDbDataReader
        dataReader = command.ExecuteReader()

        ' Only the first matching row is used. If no row matches, the reads below fail and the
        ' handler runs.
        dataReader.Read()

        ' Fields are read by position: ordinal 1 fills the description and ordinal 5 the price,
        ' which inserisciriga later checks for a decimal comma.
        TextBox11.Text = dataReader(1).ToString  '  descrizione
        TextBox12.Text = dataReader(5).ToString  ' prezzo

        dataReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If


PreviewAudioVisG_Exit:

        Exit Sub

PreviewAudioVisG_Error:

        If Err.Number <> 0 Then
            ' Releases the reader and the shared connection so the next selection can open the
            ' connection again.
            If dataReader IsNot Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            On Error GoTo 0

        End If
        Exit Sub

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation is shown once emettifattura returns, whatever that call did.
        emettifattura()
        MsgBox("Preventivi modificata")
    End Sub


End Class
