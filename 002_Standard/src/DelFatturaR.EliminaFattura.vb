' Lets the user remove lines from a received invoice shown in DataGridView1 while keeping the
' per-rate VAT grid (DataGridView2, four rows) and the single totals row (DataGridView3) in step.
' It can also clear the whole invoice with its client fields, or delete a stored invoice from the
' database. Choosing a year in ComboBox1 refills the month list through riempimesi and clears the
' form, and Button6 deletes the invoice whose number is in ComboBox7 for that year and then
' refills the invoice list. Database access goes through the shared objConnection, which each
' method opens if it is closed and closes again when it finishes normally. Each method with an
' error handler shows a message and appends one line to Error.log in the startup folder rather
' than letting the error reach the caller.
Imports System.Data.OleDb
Imports System.Data
Imports System.IO
Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' riempimesi fills this list with the distinct months of the chosen year and enables it only
    ''' when at least one month exists.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' cancelladaticliente blanks its text, and it is disabled when the year list reports that no
    ''' invoices are registered.
    ''' </summary>
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Blanked by cancellafattura together with the grids.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' A right click asks for confirmation and then deletes the current line, first taking its
    ''' amounts off the matching VAT row and the totals row. Left clicks and declined prompts still
    ''' fall through to controlloartiva.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo Err_Renamed
        ' The row count check keeps CurrentRow from being read on an empty grid.
        If e.Button = System.Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & ControlChars.NewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim IVA As Integer
                Dim ayy As Integer = 0
                Dim AIVA As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                ' Cell 6 holds the VAT rate as text, and each recognised value selects a row of
                ' DataGridView2: "Esente" gives 0, "4" gives 1, "10" gives 2 and "20" gives 3. Any
                ' other text leaves ayy at 0, so that line's amounts come off the exempt row.
                If AIVA = "Esente" Then
                    ayy = 0
                    IVA = 0
                ElseIf AIVA = "4" Then
                    ayy = 1
                    IVA = 4
                ElseIf AIVA = "10" Then
                    ayy = 2
                    IVA = 10
                ElseIf AIVA = "20" Then
                    ayy = 3
                    IVA = 20

                End If
                ' Cells 5, 7 and 8 of the line come off columns 0, 2 and 3 of its VAT row. For
                ' example, 100,00 in column 0 less a line amount of 30,00 leaves 70,00. The cells
                ' may hold text such as "0,00", and late-bound subtraction converts it using the
                ' current culture, so the comma is read as the decimal mark only under a
                ' comma-decimal culture.
                DataGridView2.Rows(ayy).Cells(0).Value = DataGridView2.Rows(ayy).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(ayy).Cells(2).Value = DataGridView2.Rows(ayy).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(ayy).Cells(3).Value = DataGridView2.Rows(ayy).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                ' The same cells 7 and 8 are also taken off the single totals row, so its two
                ' cells stay equal to the sums of columns 2 and 3 across the four VAT rows.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                ' The row is removed only after all its amounts have been read, because every
                ' subtraction above reads through CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' When the last line is gone, the four VAT rows and the totals are reset to "0,00"
                ' rather than left at whatever the subtractions produced, and the delete button is
                ' disabled.
                If DataGridView1.Rows.Count = 0 Then
                    Dim ai As Integer
                    For ai = 0 To 3
                        DataGridView2.Rows(ai).Cells(0).Value = "0,00"
                        DataGridView2.Rows(ai).Cells(2).Value = "0,00"
                        DataGridView2.Rows(ai).Cells(3).Value = "0,00"
                    Next

                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If


        End If
        ' An error jumps straight to the handler and skips this call, so the rate-dependent
        ' controls keep their previous state.
        controlloartiva()
Err_Renamed:
        ' Normal flow also passes through this label, but Err.Number is zero then, so the message
        ' and the log entry appear only after an error.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorFilePath As String
            ' Each entry is one line: day/month/year, then hour:minute without zero padding (9 and
            ' 5 become "9:5"), the error number, the form name and the error description.
            errorFilePath = Application.StartupPath & "\Error.log"
            Dim DescrErr(17) As String
            DescrErr(0) = Date.Now.Day.ToString
            DescrErr(1) = "/"
            DescrErr(2) = Date.Now.Month.ToString
            DescrErr(3) = "/"
            DescrErr(4) = Date.Now.Year.ToString
            DescrErr(5) = " Ora:"
            DescrErr(6) = DateTime.Now.Hour
            DescrErr(7) = ":"
            DescrErr(8) = DateTime.Now.Minute
            DescrErr(9) = " - Error Number: "
            DescrErr(10) = Err.Number
            DescrErr(11) = " Line:"
            DescrErr(12) = Err.Erl
            DescrErr(13) = " in Form "
            DescrErr(14) = Me.Name.ToString
            DescrErr(15) = " - Descrizione Tecnica: "
            DescrErr(16) = Err.Description
            DescrErr(17) = ControlChars.NewLine
            File.AppendAllText(errorFilePath, String.Concat(DescrErr))
        End If
    End Sub
    ''' <summary>
    ''' Scans the lines until it finds one whose cell 6 is "0". That line sets ARTIVA to 1 and shows
    ''' ComboBox6 disabled, along with TextBox13 and the two labels, and the scan stops. Each
    ''' earlier line sets ARTIVA to 0 and hides them, so the last state reflects whether any line
    ''' matched. With no lines the loop does not run and ARTIVA and the controls stay as they were.
    ''' </summary>
    Private Sub controlloartiva()
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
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

    ''' <summary>
    ''' Clears the displayed invoice only after a Yes answer. Nothing in the database is touched.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Empties the lines grid, resets all four VAT rows and the totals to "0,00", and blanks
    ''' TextBox23 and the client fields. The year handler also calls it whenever a real year is
    ''' chosen.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo Err_Renamed
        DataGridView1.Rows.Clear()

        For ai As Integer = 0 To 3
            DataGridView2.Rows(ai).Cells(0).Value = "0,00"
            DataGridView2.Rows(ai).Cells(2).Value = "0,00"
            DataGridView2.Rows(ai).Cells(3).Value = "0,00"
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
Err_Renamed:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorFilePath As String
            errorFilePath = Application.StartupPath & "\Error.log"
            Dim DescrErr(17) As String
            DescrErr(0) = Date.Now.Day.ToString
            DescrErr(1) = "/"
            DescrErr(2) = Date.Now.Month.ToString
            DescrErr(3) = "/"
            DescrErr(4) = Date.Now.Year.ToString
            DescrErr(5) = " Ora:"
            DescrErr(6) = DateTime.Now.Hour
            DescrErr(7) = ":"
            DescrErr(8) = DateTime.Now.Minute
            DescrErr(9) = " - Error Number: "
            DescrErr(10) = Err.Number
            DescrErr(11) = " Line:"
            DescrErr(12) = Err.Erl
            DescrErr(13) = " in Form "
            DescrErr(14) = Me.Name.ToString
            DescrErr(15) = " - Descrizione Tecnica: "
            DescrErr(16) = Err.Description
            DescrErr(17) = ControlChars.NewLine
            File.AppendAllText(errorFilePath, String.Concat(DescrErr))
        End If
    End Sub
    ''' <summary>
    ''' Only blanks the client text fields and does no database work.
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
    ''' <summary>
    ''' Swallowing every key leaves selection from the list as the only way to change this combo.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' The delete button is enabled only when Button3 and Button5 are both enabled at the moment
    ''' the selection changes.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' A new dialog replaces PrintDialog1 on every click, so settings chosen earlier are not
    ''' carried over, and it is shown modally.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()

    End Sub


    ''' <summary>
    ''' Looks up the material whose CodEsterno equals the chosen text and copies two of its columns
    ''' into TextBox11 and TextBox12. If no row matches, reading Item raises an error and the
    ''' handler below runs.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Err_Renamed

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim NewCommand As OleDbCommand
        Dim NewReader As OleDbDataReader
        Dim SelectString As String
        Dim CodProd As String

        CodProd = ComboBox5.Text

        ' OleDb binds parameters by position, so the "?" name does not matter and only the order
        ' of AddWithValue calls does.
        SelectString = "SELECT * FROM Materiale WHERE CodEsterno=?"
        NewCommand = New OleDbCommand(SelectString, objConnection)
        NewCommand.Parameters.AddWithValue("?", CodProd)
        NewReader = NewCommand.ExecuteReader

        NewReader.Read()

        ' Columns are read by ordinal from SELECT *, so these values depend on the column order of
        ' the Materiale table.
        TextBox11.Text = NewReader.Item(1).ToString
        TextBox12.Text = NewReader.Item(4).ToString

        NewReader.Close()

        ' The connection is closed here even if it was already open before this handler ran.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Err_Renamed:
        If Err.Number <> 0 Then
            ' This handler closes the reader and the connection before reporting, so a failed
            ' lookup leaves objConnection closed for the next caller.
            If Not NewReader Is Nothing AndAlso Not NewReader.IsClosed Then NewReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorFilePath As String
            errorFilePath = Application.StartupPath & "\Error.log"
            Dim DescrErr(17) As String
            DescrErr(0) = Date.Now.Day.ToString
            DescrErr(1) = "/"
            DescrErr(2) = Date.Now.Month.ToString
            DescrErr(3) = "/"
            DescrErr(4) = Date.Now.Year.ToString
            DescrErr(5) = " Ora:"
            DescrErr(6) = DateTime.Now.Hour
            DescrErr(7) = ":"
            DescrErr(8) = DateTime.Now.Minute
            DescrErr(9) = " - Error Number: "
            DescrErr(10) = Err.Number
            DescrErr(11) = " Line:"
            DescrErr(12) = Err.Erl
            DescrErr(13) = " in Form "
            DescrErr(14) = Me.Name.ToString
            DescrErr(15) = " - Descrizione Tecnica: "
            DescrErr(16) = Err.Description
            DescrErr(17) = ControlChars.NewLine
            File.AppendAllText(errorFilePath, String.Concat(DescrErr))
        End If
    End Sub


    ''' <summary>
    ''' The invoice is deleted and the invoice list refilled only after a Yes answer. The number
    ''' combo, month combo and delete button are disabled either way.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If MsgBox("Eliminare la Fattura N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            eliminafattura()
            riempicombofatture()
        End If
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub
    ''' <summary>
    ''' Finds the invoice by number and year, then deletes its lines, its main row and its client,
    ''' header and VAT rows, and records the deletion in Operazioni under the user name shown on
    ''' Principale. If the number or year text is not an integer, CInt raises an error and nothing
    ''' is deleted.
    ''' </summary>
    Private Sub eliminafattura()
        On Error GoTo Err_Renamed
        Dim NewCommand As New OleDbCommand
        Dim comando As OleDbCommand
        Dim NewReader As OleDbDataReader
        Dim SelectString, quer As String
        Dim giorno, mese, anno, idfattura As Integer
        Dim impor As Object
        Dim RecordsAffected As Integer
        Dim adapter As OleDbDataAdapter
        Dim NewCommand2 As OleDbCommand
        Dim NewReader2 As OleDbDataReader
        Dim adapter2 As OleDbDataAdapter
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        NewCommand.Connection = objConnection
        giorno = Date.Now.Date.Day
        mese = Date.Now.Date.Month
        anno = Date.Now.Date.Year

        'controllo esistenza fattura
        SelectString = "SELECT count(*) FROM FattureR WHERE Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & " AND Numerazione=''"
        comando = New OleDbCommand(SelectString, objConnection)
        NewReader = comando.ExecuteReader
        NewReader.Read()
        impor = NewReader.Item(0)
        NewReader.Close()
        ' impor is an Object, so the comparison is late-bound on the count returned by the
        ' database. A count of zero goes to the "Nessun dato da eliminare" message.
        If impor > 0 Then
            ' The same filter as the count query is used. When several rows match, only the first
            ' ID the reader returns is used.
            SelectString = "SELECT ID FROM FattureR WHERE Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & " AND Numerazione=''"
            NewCommand2 = New OleDbCommand(SelectString, objConnection)
            NewReader2 = NewCommand2.ExecuteReader
            NewReader2.Read()
            idfattura = NewReader2.Item(0)
            NewReader2.Close()
            ' The lines are removed first, then the main invoice row, both selected by the ID
            ' found above.
            quer = "DELETE FROM ContenutoFatturaR WHERE Fattura=" & idfattura & ""
            Dim comando2 As New OleDbCommand(quer, objConnection)
            adapter = comando2.ExecuteScalar()
            quer = "DELETE FROM FattureR WHERE ID=" & idfattura & ""
            Dim comando3 As New OleDbCommand(quer, objConnection)
            adapter2 = comando3.ExecuteScalar()
            ' The document's client, header and VAT rates go with it.
            For Each tabella As String In {"ClienteFatturaR WHERE Fattura", "IntestazioneFatturaR WHERE Fattura", "IvaFattureR WHERE IDFattura"}
                ' Builds, for example, "DELETE FROM ClienteFatturaR WHERE Fattura=@p0" and passes
                ' idfattura as the value for @p0. The VAT table's key column is IDFattura, while
                ' the other two tables use Fattura.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", idfattura)
            Next

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            'scrittura dell'operazione
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' The user recorded with the operation is whatever text Principale.TextBox6 holds at
            ' this moment.
            Dim destra As String = Principale.TextBox6.Text
            SelectString = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
            Dim OleDbCommand3 As New OleDbCommand(SelectString, objConnection)
            ' The date goes in as text in the current culture's short format, and the time as
            ' hour:minute without zero padding.
            OleDbCommand3.Parameters.AddWithValue("?", CStr(Now.Date))
            OleDbCommand3.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
            ' For invoice number 12 the text reads "Eliminata la Fattura(R) N°12 del " followed by
            ' the year combo's text.
            OleDbCommand3.Parameters.AddWithValue("?", "Eliminata la Fattura(R) N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            OleDbCommand3.Parameters.AddWithValue("?", destra)
            Dim OleDbDataReader3 As OleDbDataAdapter = OleDbCommand3.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Fattura eliminata")
        Else
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If
Err_Renamed:
        ' An error after the deletes have started skips the Operazioni insert and the "Fattura
        ' eliminata" message, and any rows already deleted remain deleted.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorFilePath As String
            errorFilePath = Application.StartupPath & "\Error.log"
            Dim DescrErr(17) As String
            DescrErr(0) = Date.Now.Day.ToString
            DescrErr(1) = "/"
            DescrErr(2) = Date.Now.Month.ToString
            DescrErr(3) = "/"
            DescrErr(4) = Date.Now.Year.ToString
            DescrErr(5) = " Ora:"
            DescrErr(6) = DateTime.Now.Hour
            DescrErr(7) = ":"
            DescrErr(8) = DateTime.Now.Minute
            DescrErr(9) = " - Error Number: "
            DescrErr(10) = Err.Number
            DescrErr(11) = " Line:"
            DescrErr(12) = Err.Erl
            DescrErr(13) = " in Form "
            DescrErr(14) = Me.Name.ToString
            DescrErr(15) = " - Descrizione Tecnica: "
            DescrErr(16) = Err.Description
            DescrErr(17) = ControlChars.NewLine
            File.AppendAllText(errorFilePath, String.Concat(DescrErr))
        End If
    End Sub
    ''' <summary>
    ''' Accepts digits, backspace (code 8) and the comma (code 44), and drops every other key.
    ''' Several commas can still be typed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the "0,00" placeholder so typing starts from an empty box. Any other text is
    ''' kept.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Applies the same digit, backspace and comma filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the same "0,00" placeholder as TextBox15 does on click.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Typing is blocked, so the year can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A real year enables the month list, refills it and clears both the invoice number and the
    ''' displayed invoice. The "Selezionare un Anno." prompt does nothing, and "Nessuna fattura
    ''' registrata" disables the month, number and client combos.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna fattura registrata" Then
            ' riempimesi may disable the month list again when the year has no months, so its
            ' result overrides this line.
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        Else
            If ComboBox1.Text = "Nessuna fattura registrata" Then
                ComboBox9.Enabled = False
                ComboBox7.Enabled = False
                ComboBox8.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counts the distinct months stored for the chosen year, then reads exactly that many rows
    ''' from the matching list into ComboBox9. The two queries must return the same number of rows
    ''' for the loop to stay in step with the reader. The list is cleared before either branch, so
    ''' an empty year shows only the "Nessuna fattura" text.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo Err_Renamed
        Dim NewCommand As New OleDbCommand
        Dim comando As OleDbCommand
        Dim comando2 As OleDbCommand
        Dim NewReader, NewReader2 As OleDbDataReader
        Dim SelectString As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        NewCommand.Connection = objConnection
        Dim quanti As Integer

        'controllo esistenza fattura
        SelectString = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=" & CInt(ComboBox1.Text) & " AND Numerazione='')"
        comando = New OleDbCommand(SelectString, objConnection)
        NewReader = comando.ExecuteReader
        NewReader.Read()
        quanti = NewReader.Item(0)
        NewReader.Close()
        ComboBox9.Items.Clear()
        If quanti <> 0 Then
            SelectString = "SELECT Mese FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=" & CInt(ComboBox1.Text) & " AND Numerazione='')"
            comando2 = New OleDbCommand(SelectString, objConnection)
            NewReader2 = comando2.ExecuteReader
            For i As Integer = 0 To quanti - 1
                NewReader2.Read()
                ' Each month is added as whatever object the Mese column returns, in the order the
                ' query returns them.
                ComboBox9.Items.Add(NewReader2.Item(0))
            Next
            NewReader2.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Err_Renamed:
        ' A year text that CInt cannot convert also ends up here, after the connection has already
        ' been opened.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorFilePath As String
            errorFilePath = Application.StartupPath & "\Error.log"
            Dim DescrErr(17) As String
            DescrErr(0) = Date.Now.Day.ToString
            DescrErr(1) = "/"
            DescrErr(2) = Date.Now.Month.ToString
            DescrErr(3) = "/"
            DescrErr(4) = Date.Now.Year.ToString
            DescrErr(5) = " Ora:"
            DescrErr(6) = DateTime.Now.Hour
            DescrErr(7) = ":"
            DescrErr(8) = DateTime.Now.Minute
            DescrErr(9) = " - Error Number: "
            DescrErr(10) = Err.Number
            DescrErr(11) = " Line:"
            DescrErr(12) = Err.Erl
            DescrErr(13) = " in Form "
            DescrErr(14) = Me.Name.ToString
            DescrErr(15) = " - Descrizione Tecnica: "
            DescrErr(16) = Err.Description
            DescrErr(17) = ControlChars.NewLine
            File.AppendAllText(errorFilePath, String.Concat(DescrErr))
        End If
    End Sub
End Class
