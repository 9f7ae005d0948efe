' Saves, modifies and deletes dated entries in six orthoptic test tables (Cover Test, Motilità
' Oculo Estrinseca, Punto Prossimo di Convergenza, Lang II, Test Ishihara, Note Ortottica), each
' holding IDCliente, Data and Valore. Each button handler asks for confirmation and, for modify or
' delete, refuses to act while the table's ID combo box reads "0". It then calls a data method,
' logs through SaveOperazioni and shows a message box. Save handlers then call the matching Carica
' method; delete handlers call Nuova and then Carica. Every data method shares objConnection: it
' opens it if closed, runs one positional OleDb command, then closes it.
Imports System.Data.OleDb

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'Note Ortottica

    Private Sub NuovaNoteOrtottica()
        ' Clearing the fields puts the form back into "new entry" state; the ID combo is set to
        ' "0", which is the value the modify and delete handlers treat as no saved note selected,
        ' and the date starts at today.
        ComboBoxNoteOrtottica.Text = ""
        ComboBoxNoteOrtotticaID.Text = "0"
        DateTimePickerNoteOrtottica.Value = Date.Today
        TextBoxNoteOrtottica.Text = ""
    End Sub

    ''' <summary>
    ''' Each save handler runs in this order: confirm, insert, call Carica, log, notify. Answering
    ''' No exits before any database work.
    ''' </summary>
    Private Sub Button48_Click(sender As Object, e As EventArgs) Handles Button48.Click
        If MsgBox("Salvare i dati in una nuova Cover Test?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        ' Always inserts a new row, even if an existing Cover Test is showing in the combo; the ID
        ' combo's value plays no part in a save.
        SalvaCoverTest()
        CaricaCoverTest()

        ' Logging happens only after both the insert and the reload returned; an exception from
        ' either skips the log and the confirmation message.
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Cover Test da Lontano Salvato.")

        MsgBox("Cover Test Salvato.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Same save sequence as Cover Test, applied to the Motilità Oculo Estrinseca table and its
    ''' controls.
    ''' </summary>
    Private Sub Button57_Click(sender As Object, e As EventArgs) Handles Button57.Click
        If MsgBox("Salvare i dati in una nuova Motilità Oculo Estrinseca?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        SalvaMotilitàOculoEstrinseca()
        CaricaMotilitàOculoEstrinseca()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Motilità Oculo Estrinseca Salvata.")

        MsgBox("Motilità Oculo Estrinseca Salvata.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Same save sequence, for the Punto Prossimo di Convergenza table.
    ''' </summary>
    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click
        If MsgBox("Salvare i dati in una nuova Punto Prossimo di Convergenza?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        SalvaPuntoProssimoConvergenza()
        CaricaPuntoProssimoConvergenza()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Punto Prossimo di Convergenza Salvato.")

        MsgBox("Punto Prossimo di Convergenza Salvato.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Same save sequence, for the Lang II table.
    ''' </summary>
    Private Sub Button61_Click(sender As Object, e As EventArgs) Handles Button61.Click
        If MsgBox("Salvare i dati in una nuova Lang II?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        SalvaLangII()
        CaricaLangII()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Lang II Salvata.")

        MsgBox("Lang II Salvata.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Same save sequence, for the Test Ishihara table.
    ''' </summary>
    Private Sub Button65_Click(sender As Object, e As EventArgs) Handles Button65.Click
        If MsgBox("Salvare i dati in una nuova Test Ishihara?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        SalvaTestIshihara()
        CaricaTestIshihara()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Test Ishihara Salvato.")

        MsgBox("Test Ishihara Salvato.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Same save sequence, for the Note Ortottica table; the note fields are not cleared
    ''' afterwards, so a second click inserts a duplicate row with the same text.
    ''' </summary>
    Private Sub Button69_Click(sender As Object, e As EventArgs) Handles Button69.Click
        If MsgBox("Salvare i dati in una nuova Nota?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        SalvaNoteOrtottica()
        CaricaNoteOrtottica()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Note Ortottica Salvate.")

        MsgBox("Nota Salvata.", MsgBoxStyle.Information)


    End Sub

    ''' <summary>
    ''' Each modify handler asks for confirmation first and only then checks that a record is
    ''' selected, so the user can confirm and still be stopped by the next check.
    ''' </summary>
    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles Button47.Click
        If MsgBox("Modificare i dati ?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        ' "0" is the no-selection value; for example, after NuovaNoteOrtottica the note ID combo
        ' reads "0" and the matching modify button stops here without touching the database.
        If ComboBoxCoverTestID.Text = "0" Then
            MsgBox("Nessun Cover Test selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Updates the row whose ID is the combo's text; unlike saving, no Carica call follows, so
        ' nothing is reloaded after the update.
        ModificaCoverTest()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Cover Test da Lontano Modificato.")

        MsgBox("Cover Test Modificato.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same modify sequence, keyed on ComboBoxMotilitàOculoEstrinsecaID.
    ''' </summary>
    Private Sub Button56_Click(sender As Object, e As EventArgs) Handles Button56.Click
        If MsgBox("Modificare i dati ?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxMotilitàOculoEstrinsecaID.Text = "0" Then
            MsgBox("Nessuna Motilità Oculo Estrinseca selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ModificaMotilitàOculoEstrinseca()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Motilità Oculo Estrinseca Modificata.")

        MsgBox("Motilità Oculo Estrinseca Modificata.", MsgBoxStyle.Information)


    End Sub

    ''' <summary>
    ''' Same modify sequence, keyed on ComboBoxPuntoProssimoConvergenzaID.
    ''' </summary>
    Private Sub Button52_Click(sender As Object, e As EventArgs) Handles Button52.Click
        If MsgBox("Modificare i dati ?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxPuntoProssimoConvergenzaID.Text = "0" Then
            MsgBox("Nessun Punto Prossimo di Convergenza selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ModificaPuntoProssimoConvergenza()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Punto Prossimo di Convergenza Modificato.")

        MsgBox("Punto Prossimo di Convergenza Modificato.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same modify sequence, keyed on ComboBoxLangIIID.
    ''' </summary>
    Private Sub Button60_Click(sender As Object, e As EventArgs) Handles Button60.Click
        If MsgBox("Modificare i dati ?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxLangIIID.Text = "0" Then
            MsgBox("Nessun Lang II selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ModificaLangII()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Lang II Modificata.")

        MsgBox("Lang II Modificata.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same modify sequence, keyed on ComboBoxTestIshiharaID.
    ''' </summary>
    Private Sub Button64_Click(sender As Object, e As EventArgs) Handles Button64.Click
        If MsgBox("Modificare i dati ?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxTestIshiharaID.Text = "0" Then
            MsgBox("Nessun Test Ishihara selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ModificaTestIshihara()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Test Ishihara Modificato.")

        MsgBox("Test Ishihara Modificato.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same modify sequence, keyed on ComboBoxNoteOrtotticaID.
    ''' </summary>
    Private Sub Button68_Click(sender As Object, e As EventArgs) Handles Button68.Click
        If MsgBox("Modificare i dati ?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxNoteOrtotticaID.Text = "0" Then
            MsgBox("Nessuna Nota selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ModificaNoteOrtottica()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Note Ortottica Modificate.")

        MsgBox("Nota Modificata.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Each delete handler runs in this order: confirm, check the "0" selection guard, delete, log,
    ''' notify, then call the Nuova method and then Carica.
    ''' </summary>
    Private Sub Button46_Click(sender As Object, e As EventArgs) Handles Button46.Click
        If MsgBox("Eliminare definitivamente la Cover Test?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxCoverTestID.Text = "0" Then
            MsgBox("Nessun Cover Test selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The row to delete is identified only by the ID combo's text, so whichever record is
        ' selected when the button is pressed is the one removed.
        EliminaCoverTest()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Cover Test da Lontano Eliminato.")

        MsgBox("Cover Test Eliminato.", MsgBoxStyle.Information)

        ' Nuova is called before Carica, so the field reset runs first and Carica runs last.
        NuovaCoverTest()
        CaricaCoverTest()
    End Sub

    ''' <summary>
    ''' Same delete sequence, for Motilità Oculo Estrinseca.
    ''' </summary>
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        If MsgBox("Eliminare definitivamente la Motilità Oculo Estrinseca?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxMotilitàOculoEstrinsecaID.Text = "0" Then
            MsgBox("Nessuna Motilità Oculo Estrinseca selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaMotilitàOculoEstrinseca()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Motilità Oculo Estrinseca Eliminata.")

        MsgBox("Motilità Oculo Estrinseca Eliminata.", MsgBoxStyle.Information)

        NuovaMotilitàOculoEstrinseca()
        CaricaMotilitàOculoEstrinseca()
    End Sub

    ''' <summary>
    ''' Same delete sequence, for Punto Prossimo di Convergenza.
    ''' </summary>
    Private Sub Button50_Click(sender As Object, e As EventArgs) Handles Button50.Click
        If MsgBox("Eliminare definitivamente la Punto Prossimo di Convergenza?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxPuntoProssimoConvergenzaID.Text = "0" Then
            MsgBox("Nessun Punto Prossimo di Convergenza selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaPuntoProssimoConvergenza()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Punto Prossimo di Convergenza Eliminato.")

        MsgBox("Punto Prossimo di Convergenza Eliminato.", MsgBoxStyle.Information)

        NuovaPuntoProssimoConvergenza()
        CaricaPuntoProssimoConvergenza()
    End Sub

    ''' <summary>
    ''' Same delete sequence, for Lang II.
    ''' </summary>
    Private Sub Button58_Click(sender As Object, e As EventArgs) Handles Button58.Click
        If MsgBox("Eliminare definitivamente la Lang II?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxLangIIID.Text = "0" Then
            MsgBox("Nessun Lang II selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaLangII()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Lang II Eliminata.")

        MsgBox("Lang II Eliminata.", MsgBoxStyle.Information)

        NuovaLangII()
        CaricaLangII()
    End Sub

    ''' <summary>
    ''' Same delete sequence, for Test Ishihara.
    ''' </summary>
    Private Sub Button62_Click(sender As Object, e As EventArgs) Handles Button62.Click
        If MsgBox("Eliminare definitivamente la Test Ishihara?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxTestIshiharaID.Text = "0" Then
            MsgBox("Nessun Test Ishihara selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaTestIshihara()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Test Ishihara Eliminata.")

        MsgBox("Test Ishihara Eliminata.", MsgBoxStyle.Information)

        NuovaTestIshihara()
        CaricaTestIshihara()
    End Sub

    ''' <summary>
    ''' Same delete sequence, for Note Ortottica.
    ''' </summary>
    Private Sub Button66_Click(sender As Object, e As EventArgs) Handles Button66.Click
        If MsgBox("Eliminare definitivamente la Nota?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If ComboBoxNoteOrtotticaID.Text = "0" Then
            MsgBox("Nessuna Nota selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaNoteOrtottica()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Note Ortottica Eliminate.")

        MsgBox("Nota Eliminata.", MsgBoxStyle.Information)

        ' NuovaNoteOrtottica sets the ID combo back to "0", so pressing delete or modify again is
        ' stopped by the "Nessuna Nota selezionata" check instead of targeting the removed row.
        NuovaNoteOrtottica()
        CaricaNoteOrtottica()
    End Sub

    ''' <summary>
    ''' Inserts one Cover Test row for the current ID with the picker's date and the text box's
    ''' value.
    ''' </summary>
    Private Sub SalvaCoverTest()
        ' An already open connection is reused rather than reopened, but the close at the end runs
        ' either way, so a connection that was open on entry is closed on exit.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' OleDb binds "?" placeholders by position, not by parameter name, so the three parameters
        ' must be added in the same order as the column list: IDCliente, Data, Valore.
        Dim SQL = "INSERT INTO OC_Cover_Test (IDCliente, Data,Valore) VALUES (?,?,?)"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.AddWithValue("@IDCliente", ID)
        ' Taking .Date drops the time of day; a picker showing 14:35 stores that day at midnight.
        ' Typing the parameter as OleDbType.Date avoids relying on type inference from the value.
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerCoverTest.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxCoverTest.Text)
        ' The INSERT runs here; a database error propagates out of this method to the click
        ' handler, which then skips its log and message.
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        ' The connection is closed only when this line is reached.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same insert pattern, into OC_Motilità_Oculo_Estrinseca from the Motilità controls.
    ''' </summary>
    Private Sub SalvaMotilitàOculoEstrinseca()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "INSERT INTO OC_Motilità_Oculo_Estrinseca (IDCliente, Data,Valore) VALUES (?,?,?)"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.AddWithValue("@IDCliente", ID)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerMotilitàOculoEstrinseca.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxMotilitàOculoEstrinseca.Text)
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same insert pattern, into OC_Punto_Prossimo_Convergenza.
    ''' </summary>
    Private Sub SalvaPuntoProssimoConvergenza()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "INSERT INTO OC_Punto_Prossimo_Convergenza (IDCliente, Data,Valore) VALUES (?,?,?)"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.AddWithValue("@IDCliente", ID)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerPuntoProssimoConvergenza.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxPuntoProssimoConvergenza.Text)
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same insert pattern, into OC_Lang_II.
    ''' </summary>
    Private Sub SalvaLangII()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "INSERT INTO OC_Lang_II (IDCliente, Data,Valore) VALUES (?,?,?)"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.AddWithValue("@IDCliente", ID)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerLangII.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxLangII.Text)
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same insert pattern, into OC_Test_Ishihara.
    ''' </summary>
    Private Sub SalvaTestIshihara()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "INSERT INTO OC_Test_Ishihara (IDCliente, Data,Valore) VALUES (?,?,?)"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.AddWithValue("@IDCliente", ID)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerTestIshihara.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxTestIshihara.Text)
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same insert pattern, into OC_Note_Ortottica; the note text box's contents become Valore.
    ''' </summary>
    Private Sub SalvaNoteOrtottica()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "INSERT INTO OC_Note_Ortottica (IDCliente, Data,Valore) VALUES (?,?,?)"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.AddWithValue("@IDCliente", ID)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerNoteOrtottica.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxNoteOrtottica.Text)
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Overwrites Data and Valore of the single Cover Test row whose ID is in the combo; IDCliente
    ''' is left unchanged.
    ''' </summary>
    Private Sub ModificaCoverTest()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The statement is built in three pieces; the resulting placeholder order is Data, Valore,
        ' ID, and the parameters below are added in exactly that order.
        Dim SQL = "UPDATE OC_Cover_Test SET Data=?,"
        SQL = SQL & "Valore=?"
        SQL = SQL & " WHERE ID=?"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerCoverTest.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxCoverTest.Text)
        ' CInt turns text such as "12" into 12, but throws InvalidCastException for non-numeric
        ' text; the caller rules out only "0". If no row has this ID, the UPDATE changes nothing
        ' and raises no error.
        objSQLCommand.Parameters.AddWithValue("@ID", CInt(ComboBoxCoverTestID.Text))
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same update pattern for OC_Motilità_Oculo_Estrinseca, keyed on its ID combo.
    ''' </summary>
    Private Sub ModificaMotilitàOculoEstrinseca()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "UPDATE OC_Motilità_Oculo_Estrinseca SET Data=?,"
        SQL = SQL & "Valore=?"
        SQL = SQL & " WHERE ID=?"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerMotilitàOculoEstrinseca.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxMotilitàOculoEstrinseca.Text)
        objSQLCommand.Parameters.AddWithValue("@ID", CInt(ComboBoxMotilitàOculoEstrinsecaID.Text))
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same update pattern for OC_Punto_Prossimo_Convergenza.
    ''' </summary>
    Private Sub ModificaPuntoProssimoConvergenza()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "UPDATE OC_Punto_Prossimo_Convergenza SET Data=?,"
        SQL = SQL & "Valore=?"
        SQL = SQL & " WHERE ID=?"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerPuntoProssimoConvergenza.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxPuntoProssimoConvergenza.Text)
        objSQLCommand.Parameters.AddWithValue("@ID", CInt(ComboBoxPuntoProssimoConvergenzaID.Text))
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same update pattern for OC_Lang_II.
    ''' </summary>
    Private Sub ModificaLangII()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "UPDATE OC_Lang_II SET Data=?,"
        SQL = SQL & "Valore=?"
        SQL = SQL & " WHERE ID=?"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerLangII.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxLangII.Text)
        objSQLCommand.Parameters.AddWithValue("@ID", CInt(ComboBoxLangIIID.Text))
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same update pattern for OC_Test_Ishihara.
    ''' </summary>
    Private Sub ModificaTestIshihara()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "UPDATE OC_Test_Ishihara SET Data=?,"
        SQL = SQL & "Valore=?"
        SQL = SQL & " WHERE ID=?"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerTestIshihara.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxTestIshihara.Text)
        objSQLCommand.Parameters.AddWithValue("@ID", CInt(ComboBoxTestIshiharaID.Text))
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same update pattern for OC_Note_Ortottica.
    ''' </summary>
    Private Sub ModificaNoteOrtottica()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "UPDATE OC_Note_Ortottica SET Data=?,"
        SQL = SQL & "Valore=?"
        SQL = SQL & " WHERE ID=?"

        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        objSQLCommand.Parameters.Add("@Data", OleDbType.Date).Value = DateTimePickerNoteOrtottica.Value.Date
        objSQLCommand.Parameters.AddWithValue("@Valore", TextBoxNoteOrtottica.Text)
        objSQLCommand.Parameters.AddWithValue("@ID", CInt(ComboBoxNoteOrtotticaID.Text))
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Removes the Cover Test row whose ID matches the combo; if no row matches, nothing is deleted
    ''' and no error is raised, so the handler still logs and reports the deletion.
    ''' </summary>
    Private Sub EliminaCoverTest()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL = "DELETE * FROM OC_Cover_Test WHERE ID=?"
        Dim objSQLCommand = New OleDbCommand(SQL, objConnection)
        ' The single "?" in the WHERE clause is bound from this one parameter; the same CInt
        ' conversion rules as in the update methods apply.
        objSQLCommand.Parameters.AddWithValue("@ID", CInt(ComboBoxCoverTestID.Text))
        Dim objDataAdapter As OleDbDataAdapter = objSQLCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

End Class
