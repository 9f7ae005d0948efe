' Part of the zDelDDT form: it lists the DDT numbers for a chosen year and month and loads the
' selected DDT into the form. A selection in ComboBox9 (the Mese filter) clears the form and calls
' riempinumeri, which fills ComboBox7 with matching Numero values. Selecting a number there runs
' caricadatifattura, which calls riempifattura and then derives row and page counts from
' DataGridView1. riempifattura reads the DDT header by Numero and Anno, the ClienteDDT record
' keyed by the DDT ID (inserting a placeholder when none exists), the article rows and extra
' fields from Table02. Both routines share the form-level objConnection, opening it if closed and
' closing it at the end; errors are shown in a message box and appended to Error.log in the
' startup folder.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.IO

Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Partial Public Class zDelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These four controls receive the Table02 values that riempifattura loads for the selected
    ''' DDT: CampoA4, Data01, CampoA5 and CampoA3.
    ''' </summary>
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox

#Region " Riempimento numeri "

    ''' <summary>
    ''' Fills ComboBox7 with the Numero of each DDT whose Anno and Mese equal the texts of ComboBox1
    ''' and ComboBox9. It counts first and then reads that many rows, so the count decides both
    ''' whether the list is enabled and how many items are added.
    ''' </summary>
    Private Sub riempinumeri()

        ' On an error control jumps to errorHandler; on success execution also falls through to
        ' that label, where Err.Number is 0, so nothing is reported.
        On Error GoTo errorHandler


        Dim objCommand As New MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand2 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader2 As MySql.Data.MySqlClient.MySqlDataReader
        Dim SQLcmd As String
        Dim j As Integer
        Dim Conto As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        SQLcmd = "SELECT count(*) FROM DDT WHERE Anno=@Anno AND Mese=@Mese"

        objCommand = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
        objCommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Conto = objReader.Item(0)
        objReader.Close()

        ' Cleared before either branch, so a period with no DDT never keeps the numbers from the
        ' previous selection.
        ComboBox7.Items.Clear()
        If Conto <> 0 Then

            SQLcmd = "SELECT Numero FROM DDT WHERE Anno=@Anno AND Mese=@Mese"

            objCommand2 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
            objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objCommand2.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            objReader2 = objCommand2.ExecuteReader()
            ' The loop relies on the count matching the rows returned by the second query, which
            ' uses the same two filters.
            For j = 0 To Conto - 1

                objReader2.Read()
                ComboBox7.Items.Add(objReader2.Item(0))

            Next
            objReader2.Close()
            ' Setting index 0 raises ComboBox7_SelectedIndexChanged, so the first DDT loads at
            ' once; with ComboBox9 disabled only the prompt text is shown and the user must pick a
            ' number.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ' Disabling the list makes the first check in ComboBox9_SelectedIndexChanged skip its
            ' cancellafattura call on the next change.
            ComboBox7.Text = "Nessun DDT"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The log line writes day/month/year and hour:minute without zero padding, so a failure at 9:07 is
' logged as "Ora:9:7"; Err.Erl is 0 unless the failing statement carries a numeric label.
errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If

    End Sub

#End Region
#Region " ComboBox9 "
    ''' <summary>
    ''' Discarding every key press stops typing into ComboBox9, so its text changes only by picking
    ''' a list item.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' When ComboBox7 is enabled the form is cleared first; picking the "Selezionare" prompt stops
    ''' there and leaves the number list as it was.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            ' With ComboBox9 enabled, riempinumeri sets ComboBox7.SelectedIndex to 0, which raises
            ' ComboBox7_SelectedIndexChanged and loads that note, so cancellafattura runs before.
            cancellafattura()
            riempinumeri()
        End If
    End Sub

#End Region
#Region " ComboBox7 "
    ''' <summary>
    ''' As with ComboBox9, keys are discarded, so the Numero used by riempifattura comes from the
    ''' list or from the text riempinumeri sets.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs on each selection of a DDT number, including the one riempinumeri makes by setting
    ''' SelectedIndex; ComboBox8 is enabled only after the data has loaded.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Loads the selected DDT, then sets NumeroRighe and NumPagine from the grid that
    ''' riempirighefattura filled, at 20 rows a page.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = Me.DataGridView1.RowCount
        ' Int floors, and subtracting 0.01 keeps exact multiples of 20 from gaining a page: 20
        ' rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2, and an empty grid gives Int(0.99) =
        ' 0.
        NumPagine = Int(1 + ((Me.DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads one DDT, found by ComboBox7 (Numero) and ComboBox1 (Anno), into the form: header
    ''' fields, client data, article rows and the Table02 fields. The month is not part of the
    ''' lookup.
    ''' </summary>
    Private Sub riempifattura()

        On Error GoTo errorHandler

        Dim objCommand5 As New MySqlClient.MySqlCommand
        Dim objReader5 As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand3 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader3 As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand6 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader6 As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand4 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader4 As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand7 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader7 As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand8 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader8 As MySql.Data.MySqlClient.MySqlDataReader
        Dim Data As Date
        Dim objCommand9 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader9 As MySql.Data.MySqlClient.MySqlDataReader
        Dim DatoLetto As String
        Dim objCommand2 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader2 As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand10 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader10 As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim objCommand11 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader11 As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim strSQL As String
        Dim SQLcmd As String
        Dim ID As Integer
        Dim Conto01 As Integer
        Dim Conto As Integer
        Dim Conto02 As Integer
        Dim Conto03 As Integer
        Dim Conto04 As Integer
        Dim Conto05 As Integer
        Dim Conto06 As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand5.Connection = objConnection

        ' Called before any field is filled, so cancellafattura cannot overwrite the values loaded
        ' below.
        Call cancellafattura()

        ComboBox1.Enabled = True

        ' Only the first row read is used; if no DDT matches, Read returns False, Item raises an
        ' error and control goes to errorHandler.
        strSQL = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand4 = New MySqlClient.MySqlCommand(strSQL, objConnection)
        objCommand4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader4 = objCommand4.ExecuteReader()
        objReader4.Read()

        ComboBox4.Text = objReader4.Item(0).ToString()

        TextBox15.Text = objReader4.Item(1).ToString()
        TextBox16.Text = objReader4.Item(2).ToString()
        TextBox17.Text = objReader4.Item(3).ToString()
        ' TextBox23 gets nota01 here, but Table02.CampoA2 replaces it below when a Table02 row
        ' exists for this DDT.
        TextBox23.Text = objReader4.Item(4).ToString()

        objReader4.Close()

        ' The DDT ID links the other tables: it is matched against ClienteDDT.Fattura and
        ' Table02.CampoA1.
        strSQL = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand6 = New MySqlClient.MySqlCommand(strSQL, objConnection)
        objCommand6.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand6.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader6 = objCommand6.ExecuteReader()
        objReader6.Read()
        ID = objReader6.Item(0)
        objReader6.Close()

        strSQL = "SELECT Giorno FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand7 = New MySqlClient.MySqlCommand(strSQL, objConnection)
        objCommand7.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand7.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader7 = objCommand7.ExecuteReader()
        objReader7.Read()
        GIORNO = objReader7.Item(0)
        objReader7.Close()


        Conto01 = 0

        ' A count of 0 means this DDT has no client record yet; only then is the placeholder
        ' inserted.
        SQLcmd = "SELECT count(*) FROM ClienteDDT WHERE Fattura = " & ID & ""
        objCommand3 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
        objReader3 = objCommand3.ExecuteReader()
        objReader3.Read()
        Conto = objReader3.Item(0)
        objReader3.Close()

        If Conto > 0 Then

            SQLcmd = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & ID & ""
            objCommand = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
            objReader = objCommand.ExecuteReader()
            objReader.Read()

            ' This builds the ComboBox8 text: with company and surname it reads "RagSociale (Cognome
            ' Nome)", with a surname only "Cognome Nome", and otherwise RagSociale alone. The
            ' text must equal an item in ComboBox8's list to select it.
            If objReader.Item(0).ToString() <> "" And objReader.Item(1).ToString() <> "" Then
                ComboBox8.SelectedItem = objReader.Item(0).ToString() & " (" & objReader.Item(1).ToString() & " " & objReader.Item(2).ToString() & ")"
            ElseIf objReader.Item(0).ToString() = "" And objReader.Item(1).ToString() <> "" Then
                ComboBox8.SelectedItem = objReader.Item(1).ToString() & " " & objReader.Item(2).ToString()
            Else
                ComboBox8.SelectedItem = objReader.Item(0).ToString()
            End If

            objReader.Close()

        Else

            ' Inserts a placeholder client ('Nessun Dato', Intestazione 'R'), so the read below
            ' finds a row; ComboBox8 is not set in this branch.
            strSQL = "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & ID & ",'Nessun Dato','','','','','','','','','','','R')"

            objCommand10 = New MySqlClient.MySqlCommand(strSQL, objConnection)
            objReader10 = objCommand10.ExecuteScalar()

        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Runs after either branch, so the text boxes show the stored client or the placeholder.
        ' Column order differs from box order: Città (6) goes to TextBox3 and Stato (9) to
        ' TextBox18.
        SQLcmd = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & ID & ""

        objCommand = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()

        TextBox20.Text = objReader.Item(0).ToString()
        TextBox19.Text = objReader.Item(1).ToString()
        TextBox21.Text = objReader.Item(2).ToString()
        TextBox3.Text = objReader.Item(6).ToString()
        TextBox4.Text = objReader.Item(3).ToString()
        TextBox5.Text = objReader.Item(4).ToString()
        TextBox7.Text = objReader.Item(5).ToString()
        TextBox18.Text = objReader.Item(9).ToString()
        TextBox8.Text = objReader.Item(7).ToString()
        TextBox9.Text = objReader.Item(8).ToString()
        TextBox22.Text = objReader.Item(10).ToString()
        objReader.Close()

        Conto01 = 1

        If Conto01 = 1 Then

            ' Called after the client text boxes have been filled from ClienteDDT.
            Call riempicampicliente()

        End If


        'mette in pagina elenco articoli
        Call riempirighefattura()

        ' Reopened in case the calls above left the connection closed; each Table02 read below
        ' needs it open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' Each Table02 block repeats this count and loads one column from the first matching row.
        ' count(CampoA2) skips NULLs, so if CampoA2 is NULL the count is 0 and none of the five
        ' fields loads. CampoA1 is compared as quoted text: ID 42 becomes '42'.
        SQLcmd = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objCommand = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
        objReader5 = objCommand.ExecuteReader()
        objReader5.Read()
        Conto02 = objReader5.Item(0)
        objReader5.Close()
        ' Without a Table02 row, TextBox23 keeps nota01 and the other four controls keep their
        ' current values.
        If Conto02 > 0 Then
            SQLcmd = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCommand8 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
            objReader8 = objCommand8.ExecuteReader()
            objReader8.Read()
            TextBox23.Text = objReader8.Item(0).ToString()
            objReader8.Close()
        End If

        SQLcmd = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objCommand2 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        Conto03 = objReader2.Item(0)
        objReader2.Close()
        If Conto03 > 0 Then
            SQLcmd = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCommand9 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
            objReader9 = objCommand9.ExecuteReader()
            objReader9.Read()
            TextBox26.Text = objReader9.Item(0).ToString()
            objReader9.Close()
        End If

        SQLcmd = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objCommand3 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
        objReader3 = objCommand3.ExecuteReader()
        objReader3.Read()
        Conto04 = objReader3.Item(0)
        objReader3.Close()
        If Conto04 > 0 Then
            SQLcmd = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCommand11 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
            objReader11 = objCommand11.ExecuteReader()
            objReader11.Read()
            TextBox25.Text = objReader11.Item(0).ToString()
            objReader11.Close()
        End If

        SQLcmd = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objCommand4 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
        objReader4 = objCommand4.ExecuteReader()
        objReader4.Read()
        Conto05 = objReader4.Item(0)
        objReader4.Close()
        If Conto05 > 0 Then
            SQLcmd = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCommand = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
            objReader = objCommand.ExecuteReader()
            objReader.Read()
            TextBox24.Text = objReader.Item(0).ToString()
            objReader.Close()
        End If

        SQLcmd = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objCommand4 = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
        objReader4 = objCommand4.ExecuteReader()
        objReader4.Read()
        Conto06 = objReader4.Item(0)
        objReader4.Close()
        If Conto06 > 0 Then
            SQLcmd = "SELECT Data01 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCommand = New MySqlClient.MySqlCommand(SQLcmd, objConnection)
            objReader = objCommand.ExecuteReader()
            objReader.Read()
            DatoLetto = objReader.Item(0).ToString()
            ' An empty or unreadable Data01 falls back to today's date.
            If DateTime.TryParse(DatoLetto, Data) Then
                Data = CDate(DatoLetto)
            Else
                Data = DateTime.Today
            End If
            ' Assigning a date outside the picker's MinDate and MaxDate raises an error, which
            ' sends control to errorHandler.
            DateTimePicker1.Value = Data

            objReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errorHandler:
        If Err.Number <> 0 Then
            ' Closing here means the next call's opening check finds the connection closed and
            ' reopens it, whichever query failed.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If
    End Sub

#End Region

End Class
