' Deletes a saved quote, picked by number and year, together with its line rows and note rows, and
' resets the form's display. Picking a real year in ComboBox1 enables the month list, fills it
' through riempimesi and clears the display through cancellafattura and cancelladaticliente.
' Button6 asks for confirmation, then eliminafattura deletes the records and writes an entry to
' Operazioni, and riempicombofatture refills the list. Database methods share objConnection,
' opening it when closed and closing it after use. Errors jump to an Errore block that shows a
' message and appends a line to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the shown document. It empties DataGridView1, writes "0,00" into cells 0, 2 and 3 of
    ''' the first four rows of DataGridView2 and into cells 0 and 1 of DataGridView3 row 0, then
    ''' clears the customer fields. DataGridView2 must already have at least four rows; if it has
    ''' fewer, the row indexer raises and control jumps to Errore.
    ''' </summary>
    Private Sub cancellafattura()

        On Error GoTo Errore

        Dim indicerighe As Integer

        Me.DataGridView1.Rows.Clear()

        indicerighe = 0

        ' Do...Loop While runs the body before the test, so rows 0, 1, 2 and 3 are written: after
        ' row 3 the index becomes 4, and 4 <= 3 ends the loop.
        Do

            Me.DataGridView2.Rows(indicerighe).Cells(0).Value = "0,00"

            Me.DataGridView2.Rows(indicerighe).Cells(2).Value = "0,00"

            Me.DataGridView2.Rows(indicerighe).Cells(3).Value = "0,00"

            indicerighe = indicerighe + 1

        Loop While indicerighe <= 3

        Me.DataGridView3.Rows(0).Cells(0).Value = "0,00"

        Me.DataGridView3.Rows(0).Cells(1).Value = "0,00"

        Me.TextBox23.Text = ""

        cancelladaticliente()

        ' Err.Number is 0 when nothing failed, and Nothing converts to 0 here, so normal flow
        ' skips this block; the Errore label inside it is reached only by the On Error jump.
        If Err.Number <> Nothing Then
Errore:
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfilelog As String = Application.StartupPath & "\Error.log"
            ' Date and time parts are joined without zero padding, so 9:05 is logged as "Ora:9:5".
            File.AppendAllText(pathfilelog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Blanks the customer combo and the eleven customer text boxes; only cancellafattura calls it
    ''' here.
    ''' </summary>
    Private Sub cancelladaticliente()

        Me.ComboBox8.Text = ""

        Me.TextBox20.Text = ""

        Me.TextBox19.Text = ""

        Me.TextBox21.Text = ""

        Me.TextBox3.Text = ""

        Me.TextBox4.Text = ""

        Me.TextBox5.Text = ""

        Me.TextBox7.Text = ""

        Me.TextBox18.Text = ""

        Me.TextBox8.Text = ""

        Me.TextBox9.Text = ""

        Me.TextBox22.Text = ""

    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress

        ' Discarding every key makes the combo selectable only from its list, so
        ' SelectedIndexChanged sees only listed values.
        e.Handled = True


    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 is enabled only when Button3 and Button5 are both enabled at the moment the
        ' selection changes; a later change to those buttons does not update Button6 until the
        ' next selection.
        If Me.Button3.Enabled = True And Me.Button5.Enabled = True Then
            Me.Button6.Enabled = True
        Else
            Me.Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' A new PrintDialog replaces the field on each click, and the dialog result is not used
        ' here.
        Me.PrintDialog1 = New PrintDialog

        Me.PrintDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Fills TextBox11 and TextBox12 from columns 1 and 5 of the Materiale row whose CodInterno
    ''' equals ComboBox5's text. If no row matches, Read returns False, reading a column raises, and
    ''' the Errore block closes the reader and the connection.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo Errore

        Dim objCommand As OleDbCommand

        Dim objDataReader As OleDbDataReader

        Dim strSQL As String

        Dim stringa_ricerca As String

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        stringa_ricerca = Me.ComboBox5.Text

        ' OLE DB binds "?" placeholders by position, so the "@CodInterno" name added below is only
        ' a label.
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=?"

        objCommand = New OleDbCommand(strSQL, objConnection)

        objCommand.Parameters.AddWithValue("@CodInterno", stringa_ricerca)

        objDataReader = objCommand.ExecuteReader()

        objDataReader.Read()

        Me.TextBox11.Text = objDataReader(1).ToString

        Me.TextBox12.Text = objDataReader(5).ToString

        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If


        If Err.Number <> Nothing Then
Errore:
            ' The reader is still Nothing if the error happened before ExecuteReader returned;
            ' checking first keeps a second error from escaping the handler.
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfilelog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathfilelog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' Whatever the answer, the lines after this If disable ComboBox7, ComboBox9 and Button6,
        ' so another deletion needs a fresh selection.
        If MsgBox("Eliminare il preventivo N°" & Me.ComboBox7.Text & " dell'anno " & Me.ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            eliminafattura()

            riempicombofatture()

        End If

        Me.ComboBox7.Enabled = False

        Me.ComboBox9.Enabled = False

        Me.Button6.Enabled = False


    End Sub

    ''' <summary>
    ''' Deletes the quote whose Numero and Anno match ComboBox7 and ComboBox1. It counts matches
    ''' first and, if there are any, reads the ID, deletes the ContenutoPreventivo rows whose
    ''' Fattura is that ID, then the Preventivi row, then any Table01 rows whose CampoA5 holds that
    ''' ID. Finally it logs the deletion in Operazioni and reports success; with no match it only
    ''' shows a warning.
    ''' </summary>
    Private Sub eliminafattura()

        On Error GoTo Errore

        Dim datacorrentesplit As Date
        Dim annocorrentesplit As Integer
        Dim meseoggi As Integer
        Dim giornooggi As Integer
        Dim stringa_eliminacontenutofattura As String
        Dim stringa_eliminafattura As String
        Dim stringa_contaidpreventivo As String
        Dim stringa_contanote As String
        Dim stringa_eliminanote As String
        Dim objcontaidpreventivo As OleDbCommand
        Dim objdatareadercontaidpreventivo As OleDbDataReader
        Dim numerorecordcontaidpreventivo As Object
        Dim objeliminacontenutofattura As OleDbCommand
        Dim objeliminafattura As OleDbCommand
        Dim objcontanote As OleDbCommand
        Dim objdatarearcontanote As OleDbDataReader
        Dim numerorecordcontanote As Integer
        Dim objeliminanote As OleDbCommand
        Dim objCommand2 As OleDbCommand
        Dim iddaeliminare As Integer
        Dim strSQL3 As String
        Dim objCommand6 As OleDbCommand
        Dim objareanote As OleDbDataAdapter

        objCommand2 = New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        objCommand2.Connection = objConnection

        datacorrentesplit = Now.Date

        giornooggi = datacorrentesplit.Day

        meseoggi = datacorrentesplit.Month

        annocorrentesplit = datacorrentesplit.Year

        stringa_contaidpreventivo = "SELECT count(*) FROM Preventivi WHERE Numero=? AND Anno=?"

        objcontaidpreventivo = New OleDbCommand(stringa_contaidpreventivo, objConnection)

        ' CInt raises on empty or non-numeric text, and the jump to Errore then happens before any
        ' row is deleted.
        objcontaidpreventivo.Parameters.AddWithValue("@Numero", CInt(Me.ComboBox7.Text))

        objcontaidpreventivo.Parameters.AddWithValue("@Anno", CInt(Me.ComboBox1.Text))

        objdatareadercontaidpreventivo = objcontaidpreventivo.ExecuteReader()

        objdatareadercontaidpreventivo.Read()

        ' The count is held in an Object, so the > 0 test below compares the boxed value
        ' late-bound.
        numerorecordcontaidpreventivo = objdatareadercontaidpreventivo(0)

        objdatareadercontaidpreventivo.Close()

        If numerorecordcontaidpreventivo > 0 Then

            stringa_contaidpreventivo = "SELECT ID FROM Preventivi WHERE Numero=? AND Anno=?"

            objcontaidpreventivo = New OleDbCommand(stringa_contaidpreventivo, objConnection)

            objcontaidpreventivo.Parameters.AddWithValue("@Numero", CInt(Me.ComboBox7.Text))

            objcontaidpreventivo.Parameters.AddWithValue("@Anno", CInt(Me.ComboBox1.Text))

            objdatareadercontaidpreventivo = objcontaidpreventivo.ExecuteReader()

            ' Only the first row read gives the ID, so if several quotes shared Numero and Anno,
            ' only that one would be deleted.
            objdatareadercontaidpreventivo.Read()

            iddaeliminare = objdatareadercontaidpreventivo(0)

            objdatareadercontaidpreventivo.Close()

            ' Line rows are deleted before the header row, both keyed on the ID that was just
            ' read.
            stringa_eliminacontenutofattura = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & iddaeliminare & ""

            objeliminacontenutofattura = New OleDbCommand(stringa_eliminacontenutofattura, objConnection)

            ' ExecuteScalar is used only to run the DELETE; the value stored in objareanote is not
            ' read afterwards.
            objareanote = objeliminacontenutofattura.ExecuteScalar()

            stringa_eliminafattura = "DELETE FROM Preventivi WHERE ID=" & iddaeliminare & ""

            objeliminafattura = New OleDbCommand(stringa_eliminafattura, objConnection)

            objareanote = objeliminafattura.ExecuteScalar()

            ' CampoA5 is compared as text, so ID 42 is matched as CampoA5='42'.
            stringa_contanote = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & iddaeliminare & "'"

            objcontanote = New OleDbCommand(stringa_contanote, objConnection)

            objdatarearcontanote = objcontanote.ExecuteReader()

            objdatarearcontanote.Read()

            numerorecordcontanote = objdatarearcontanote(0)

            objdatarearcontanote.Close()

            ' The note rows are deleted only when the count found at least one.
            If numerorecordcontanote > 0 Then

                stringa_eliminanote = "DELETE FROM Table01 WHERE CampoA5='" & iddaeliminare & "'"

                objeliminanote = New OleDbCommand(stringa_eliminanote, objConnection)

                objareanote = objeliminanote.ExecuteScalar()

            End If

            If objConnection.State = ConnectionState.Open Then

                objConnection.Close()

            End If

            If objConnection.State = ConnectionState.Closed Then

                objConnection.Open()

            End If

            Dim testoriga As String

            ' The Utente value is read from TextBox6 on Principale.
            testoriga = Principale.TextBox6.Text

            ' Data and Ora are written into the SQL as text: Now.Date in the current culture's
            ' format and the hour and minute without padding, as in "9:5". Testo and Utente are
            ' bound by position from the two parameters added next.
            strSQL3 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"

            objCommand6 = New OleDbCommand(strSQL3, objConnection)

            objCommand6.Parameters.AddWithValue("@Testo", "Eliminata il preventivo N°" & Me.ComboBox7.Text & " del " & Me.ComboBox1.Text)

            objCommand6.Parameters.AddWithValue("@Utente", testoriga)

            objareanote = objCommand6.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then

                objConnection.Close()

            End If

            MsgBox("Preventivo eliminato")

        Else

            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)

        End If

        If Err.Number <> Nothing Then
Errore:
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfilelog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathfilelog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        ' Lets through only digits, backspace (code 8) and comma (code 44), the decimal separator
        ' used in the "0,00" values.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True

    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick

        ' Clears the "0,00" placeholder in TextBox15 so a value can be typed.
        If Me.TextBox15.Text = "0,00" Then

            Me.TextBox15.Text = ""

        End If

    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        ' Same digit, backspace and comma filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True

    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick

        ' Same placeholder clearing as TextBox15: only the exact text "0,00" is removed, so a
        ' typed value stays.
        If Me.TextBox16.Text = "0,00" Then

            Me.TextBox16.Text = ""

        End If

    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        ' Same digit, backspace and comma filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick

        ' Clears only the exact "0,00" placeholder, like TextBox15 and TextBox16.
        If Me.TextBox17.Text = "0,00" Then

            Me.TextBox17.Text = ""

        End If
    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

        ' As with ComboBox4, typing is discarded so the year can only be chosen from the list.
        e.Handled = True

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Three cases. A real year enables the month combo, fills it, disables and empties the
        ' number combo and resets the display. "Nessun preventivo emesso" disables the month,
        ' number and customer combos. The prompt "Selezionare un Anno." changes nothing.
        If Me.ComboBox1.Text <> "Selezionare un Anno." And Me.ComboBox1.Text <> "Nessun preventivo emesso" Then
            Me.ComboBox9.Enabled = True

            riempimesi()

            Me.ComboBox7.Enabled = False

            Me.ComboBox7.Text = ""

            cancellafattura()
        ElseIf Me.ComboBox1.Text = "Nessun preventivo emesso" Then
            Me.ComboBox9.Enabled = False
            Me.ComboBox7.Enabled = False
            Me.ComboBox8.Enabled = False
        End If

    End Sub

End Class
