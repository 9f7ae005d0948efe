' Loads saved quotes from an OleDb database into this form. Choosing a month in ComboBox9 runs
' riempinumeri, which lists that month's quote numbers in ComboBox7 for the year in ComboBox1.
' Choosing a number then runs caricadatifattura, which calls riempifattura. riempifattura reads
' the quote row, resolves its ID and loads its four VAT rates. It then makes sure companion rows
' exist in ClientePreventivo and IntestazionePreventivi before filling the customer fields and
' lines. Every routine shares the form-level objConnection: each opens it if closed, and
' riempinumeri and riempifattura close it at the end of a successful run.
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.IO

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fallback VAT percentages that RiempicomboIVA shows when IvaPreventivi cannot be read. As
    ''' Integer fields they hold 0 until assigned.
    ''' </summary>
    Dim FIVA1, FIVA2, FIVA3, FIVA4 As Integer

    ''' <summary>
    ''' Fills ComboBox7 with the Numero of every quote for the year in ComboBox1 and the month in
    ''' ComboBox9, or disables it when there are none.
    ''' </summary>
    Private Sub riempinumeri()
        ' Any failure, including CInt on a non-numeric combo text, jumps straight to ErrorHandler
        ' and skips the remaining steps.
        On Error GoTo ErrorHandler

        Dim objDataAdapter As OleDbDataAdapter
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim intCount As Integer
        Dim objCommand3 As OleDbCommand
        Dim objCommand4 As OleDbCommand
        Dim objDataReader4 As OleDbDataReader
        Dim ID1 As Integer
        Dim objCommand5 As OleDbCommand
        Dim objDataReader5 As OleDbDataReader
        Dim objCommand6 As OleDbCommand
        Dim objDataReader6 As OleDbDataReader
        Dim objCommand7 As OleDbCommand
        Dim objDataReader7 As OleDbDataReader

        Dim objCommand2 As New OleDb.OleDbCommand

        'Apro il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand2.Connection = objConnection

        ' OleDb binds ? placeholders by position, not by name, so Anno must be added before Mese
        ' to match the SQL.
        objCommand = New OleDbCommand("SELECT count(*) FROM Preventivi WHERE Anno=? AND Mese=?", objConnection)
        objCommand.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objCommand.Parameters.AddWithValue("Mese", CInt(ComboBox9.Text))
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        intCount = objDataReader(0)
        objDataReader.Close()

        ComboBox7.Items.Clear()

        ' The count fixes how many rows the loop below reads. The SELECT has no ORDER BY, so the
        ' numbers appear in whatever order the provider returns them.
        If Not intCount = 0 Then

            objCommand3 = New OleDbCommand("SELECT Numero FROM Preventivi WHERE Anno=? AND Mese=?", objConnection)
            objCommand3.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
            objCommand3.Parameters.AddWithValue("Mese", CInt(ComboBox9.Text))
            objDataReader4 = objCommand3.ExecuteReader()

            For ID1 = 0 To intCount - 1 Step +1
                objDataReader4.Read()
                ComboBox7.Items.Add(objDataReader4(0))
            Next
            objDataReader4.Close()

            ' Setting SelectedIndex raises ComboBox7_SelectedIndexChanged, so the first quote is
            ' loaded at once. Otherwise only the placeholder text is shown and nothing is loaded.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun Preventivo"
            ComboBox7.Enabled = False

        End If 'chiudo if count preventivi

        'chiudo database
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A successful run also falls through to this label. There Err.Number is 0, so nothing is
' reported.
ErrorHandler:
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log next to the executable. Time parts are
            ' unpadded, so 09:05 is written as 9:5.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Marking every key as handled stops typing, so ComboBox9 can change only by picking an item.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' When ComboBox7 is enabled, cancellafattura runs here. If a real month is then chosen, it
    ''' runs a second time before riempinumeri rebuilds the number list.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged

        If Not ComboBox7.Enabled = False Then
            Call cancellafattura()
        End If

        If ComboBox9.Text = "Selezionare" Then
            'Do Nothing
        Else
            ComboBox7.Enabled = True
            Call cancellafattura()
            Call riempinumeri()
        End If

    End Sub

    ''' <summary>
    ''' Blocks typed input in the same way, so a quote number can only be chosen from the list.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Loads the chosen quote first, then enables ComboBox8 and calls controlloradiobutton.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Call caricadatifattura()
        ComboBox8.Enabled = True
        Call controlloradiobutton()
    End Sub

    ''' <summary>
    ''' After the quote's lines are loaded, records the row count and the number of 20-row pages.
    ''' </summary>
    Private Sub caricadatifattura()
        Call riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Subtracting 0.01 keeps exact multiples of 20 from adding a page. For 40 rows, 2 - 0.01 +
        ' 1 = 2.99 gives 2 pages. For 41 rows, 2.05 - 0.01 + 1 = 3.04 gives 3. For 0 rows, 0.99
        ' gives 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the four VAT rates stored for quote ID IDF in column 1 of DataGridView2 rows 0 to 3,
    ''' with a "%" suffix, and passes them to riempiiva. It leaves the connection open;
    ''' riempifattura closes it later.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)

        'Apro il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Try

            Dim stringa4 As Object
            stringa4 = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            Dim objCommand2 As OleDbCommand
            objCommand2 = New OleDbCommand(stringa4, objConnection)
            Dim objDataReader2 As OleDbDataReader

            objDataReader2 = objCommand2.ExecuteReader()
            ' Only the first matching row is used. If there is none, reading a column throws and
            ' control passes to the Catch.
            objDataReader2.Read()

            DataGridView2.Rows(0).Cells(1).Value = objDataReader2(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objDataReader2(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objDataReader2(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objDataReader2(3) & "%"


            riempiiva(objDataReader2(0), objDataReader2(1), objDataReader2(2), objDataReader2(3))

            objDataReader2.Close()

        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

        End Try

    End Sub

    ''' <summary>
    ''' Loads quote Numero ComboBox7 of year ComboBox1 into the form. If the quote has no companion
    ''' rows, it first creates them, so every later SELECT on ID1 finds a row.
    ''' </summary>
    Private Sub riempifattura()

        ' The first failing step jumps to ErrorHandler, and the later steps and the final Close
        ' are skipped.
        On Error GoTo ErrorHandler
        Dim ivaletta As String

        cancellafattura()

        Dim objCommand4 As OleDbCommand
        Dim objDataReader4 As OleDbDataReader

        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader

        Dim objCommand2 As New OleDb.OleDbCommand
        Dim objDataReader2 As OleDbDataReader

        Dim objCommand22 As OleDbCommand
        Dim objDataReader22 As OleDbDataReader
        Dim ID1 As Integer
        Dim ARTIVA As Object

        Dim objCommand3 As OleDbCommand
        Dim objDataReader3 As OleDbDataReader
        Dim objDataAdapter2 As OleDbDataAdapter
        Dim stringa2 As String
        Dim objCommand5 As OleDbCommand
        Dim objDataReader5 As OleDbDataReader
        Dim objDataAdapter As OleDbDataAdapter
        Dim FIVA As String
        Dim objCommand6 As OleDbCommand
        Dim objDataReader6 As OleDbDataReader

        Dim objCommand8 As OleDbCommand
        Dim objDataReader8 As OleDbDataReader
        Dim intCount3 As Integer
        Dim objCommand9 As OleDbCommand
        Dim objCommand10 As OleDbCommand
        Dim objDataReader10 As OleDbDataReader
        Dim numerob As String
        Dim objCommand11 As OleDbCommand
        Dim objDataReader11 As OleDbDataReader
        Dim objCommand12 As OleDbCommand
        Dim objDataReader12 As OleDbDataReader
        Dim objCommand13 As OleDbCommand
        Dim objDataReader13 As OleDbDataReader
        Dim objCommand14 As OleDbCommand
        Dim objDataReader14 As OleDbDataReader
        Dim objCommand7 As OleDbCommand
        Dim objDataReader7 As OleDbDataReader

        'Apro il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand2.Connection = objConnection

        ComboBox1.Enabled = True

        ' Numero and Anno together select the quote, and only the first matching row is read. If
        ' no row matches, indexing the reader raises an error.
        objCommand4 = New OleDbCommand("SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=? AND Anno=?)", objConnection)
        objCommand4.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objCommand4.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objDataReader4 = objCommand4.ExecuteReader()

        objDataReader4.Read()

        ComboBox4.Text = objDataReader4(0).ToString
        TextBox15.Text = objDataReader4(1).ToString
        TextBox16.Text = objDataReader4(2).ToString
        TextBox17.Text = objDataReader4(3).ToString
        ARTIVA = objDataReader4(4).ToString
        objDataReader4.Close()

        'Controllo che Id mi corrisponda al Preventivo Riempito
        'Modifica il 20080114 x controllo ID
        objCommand14 = New OleDbCommand("SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)", objConnection)
        objCommand14.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objCommand14.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objDataReader14 = objCommand14.ExecuteReader()
        objDataReader14.Read()
        ID1 = objDataReader14(0)
        objDataReader14.Close()

        Call RiempicomboIVA(ID1)

        If ARTIVA <> "" Then

        End If

        'Apro il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        objCommand7 = New OleDbCommand("SELECT Giorno FROM Preventivi WHERE (Numero=? AND Anno=?)", objConnection)
        objCommand7.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objCommand7.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objDataReader7 = objCommand7.ExecuteReader()
        objDataReader7.Read()
        TextBox1.Text = objDataReader7(0).ToString
        objDataReader7.Close()

        ' Reads the same Giorno again, storing the raw field value in GIORNO rather than its text.
        objCommand12 = New OleDbCommand("SELECT Giorno FROM Preventivi WHERE (Numero=? AND Anno=?)", objConnection)
        objCommand12.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objCommand12.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objDataReader12 = objCommand12.ExecuteReader()
        objDataReader12.Read()
        GIORNO = objDataReader12(0)
        objDataReader12.Close()

        Dim intcount4 As Integer
        intcount4 = 0

        objCommand = New OleDbCommand("SELECT count(*) FROM ClientePreventivo WHERE Fattura=" & ID1 & "", objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        Dim intCount2 As Integer
        intCount2 = objDataReader(0)
        objDataReader.Close()

        ' A quote without a customer row gets a placeholder row. Its name fields read 'Dati non
        ' corretti' and Intestazione is 'R', so the customer SELECT below returns data.
        If intCount2 <= 0 Then
            Dim objCommand20 As OleDbCommand
            stringa2 = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & ID1 & ",'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
            objCommand20 = New OleDbCommand(stringa2, objConnection)
            objDataAdapter2 = objCommand20.ExecuteScalar()
        End If

        'controllo se ID in IntestazionePreventivi
        objCommand13 = New OleDbCommand("SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=" & ID1 & "", objConnection)
        objDataReader13 = objCommand13.ExecuteReader()
        objDataReader13.Read()
        Dim intcount5 As Integer
        intcount5 = objDataReader13(0)
        objDataReader13.Close()

        ' A header row is created only when the quote has none. Existing header rows are never
        ' overwritten.
        If intcount5 <= 0 Then
            'verifico se ci sono i campi da copiare nella tabella IntestazionePreventivi
            objCommand = New OleDbCommand("SELECT count(*) FROM Datipreventivi", objConnection)
            objDataReader = objCommand.ExecuteReader()
            objDataReader.Read()
            Dim Conta As Object
            Conta = objDataReader(0)
            objDataReader.Close()

            ' The defaults are copied only when Datipreventivi holds exactly one row. With zero or
            ' several rows, an empty header is inserted instead.
            If Conta = 1 Then
                'effettuo la copia sulla tabella IntestazionePreventivi dai dati presenti sulla tabella Datipreventivi
                'Legge i dati dell'intestazione
                objCommand6 = New OleDbCommand("SELECT * FROM Datipreventivi", objConnection)
                objDataReader6 = objCommand6.ExecuteReader()
                ' Columns are taken by position, from 1 to 10 of SELECT *, so their order in
                ' Datipreventivi must match the INSERT list. Column 0 is not copied.
                objDataReader6.Read()
                Dim nomebis, viabis, numerobis, capbis, cittabis, statobis, pivabis, cfbis, regimebis, logobis As String
                nomebis = objDataReader6(1).ToString
                ' Each single quote is doubled so that the value stays inside its SQL string
                ' literal; for example, l'Aquila becomes l''Aquila.
                nomebis = nomebis.Replace("'", "''")
                viabis = objDataReader6(2).ToString
                viabis = viabis.Replace("'", "''")
                numerobis = objDataReader6(3).ToString
                numerobis = numerobis.Replace("'", "''")
                capbis = objDataReader6(4).ToString
                capbis = capbis.Replace("'", "''")
                cittabis = objDataReader6(5).ToString
                cittabis = cittabis.Replace("'", "''")
                statobis = objDataReader6(6).ToString
                statobis = statobis.Replace("'", "''")
                pivabis = objDataReader6(7).ToString
                pivabis = pivabis.Replace("'", "''")
                cfbis = objDataReader6(8).ToString
                cfbis = cfbis.Replace("'", "''")
                regimebis = objDataReader6(9).ToString
                regimebis = regimebis.Replace("'", "''")
                logobis = objDataReader6(10).ToString
                logobis = logobis.Replace("'", "''")
                objDataReader6.Close()
                stringa2 = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & ID1 & ",'" & nomebis & "','" & viabis & "','" & numerobis & "','" & capbis & "','" & cittabis & "','" & statobis & "','" & pivabis & "','" & cfbis & "','" & regimebis & "','" & logobis & "')"
                objCommand10 = New OleDbCommand(stringa2, objConnection)
                objDataAdapter = objCommand10.ExecuteScalar
            Else
                Dim objCommand15 As OleDbCommand
                stringa2 = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & ID1 & ",'','','','','','','','','','')"
                objCommand15 = New OleDbCommand(stringa2, objConnection)
                objDataAdapter2 = objCommand15.ExecuteScalar()
            End If

        End If

        objCommand2 = New OleDbCommand("SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & ID1 & "", objConnection)
        objDataReader2 = objCommand2.ExecuteReader()
        objDataReader2.Read()

        ' The text must match an entry already in ComboBox8. It is "RagSociale (Cognome Nome)"
        ' when both names are present, "Cognome Nome" when RagSociale is empty, and otherwise
        ' RagSociale alone.
        If objDataReader2(0).ToString <> "" And objDataReader2(1).ToString <> "" Then
            ComboBox8.SelectedItem = objDataReader2(0).ToString & " " & "(" & objDataReader2(1).ToString _
             & " " & objDataReader2(2).ToString & ")"
        ElseIf objDataReader2(0).ToString = "" And objDataReader2(1).ToString <> "" Then
            ComboBox8.SelectedItem = objDataReader2(1).ToString & " " & objDataReader2(2).ToString
        Else
            ComboBox8.SelectedItem = objDataReader2(0).ToString
        End If

        'Apro il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' A second reader on the same customer row fills the text boxes while objDataReader2 is
        ' still open. It is closed only after this block.
        objCommand2 = New OleDbCommand("SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & ID1 & "", objConnection)
        objDataReader = objCommand2.ExecuteReader()
        objDataReader.Read()
        TextBox20.Text = objDataReader(0).ToString
        TextBox19.Text = objDataReader(1).ToString
        TextBox21.Text = objDataReader(2).ToString
        ' Fields are mapped by their position in the SELECT list, not in text-box order: index 6
        ' (Città) goes to TextBox3, and index 9 (Stato) to TextBox18.
        TextBox3.Text = objDataReader(6).ToString
        TextBox4.Text = objDataReader(3).ToString
        TextBox5.Text = objDataReader(4).ToString
        TextBox7.Text = objDataReader(5).ToString
        TextBox18.Text = objDataReader(9).ToString
        TextBox8.Text = objDataReader(7).ToString
        TextBox9.Text = objDataReader(8).ToString
        TextBox22.Text = objDataReader(10).ToString
        objDataReader.Close()


        ' intcount4 is always 1 at this point, so riempicampicliente is called on every run that
        ' reaches here.
        intcount4 = 1
        objDataReader2.Close()

        If intcount4 = 1 Then

            Call riempicampicliente()

        End If

        ' The line rows are loaded after the customer fields. caricadatifattura then counts
        ' DataGridView1 rows to compute the pages.
        Call riempirighefattura()

        'recupero i dati dell'esito rdo
        'Apro il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' ID1 is compared as a quoted text literal, so an ID of 57 matches CampoA5 = '57'.
        ' count(CampoA6) skips rows whose CampoA6 is null.
        objCommand8 = New OleDbCommand("SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & ID1 & "'", objConnection)
        objDataReader8 = objCommand8.ExecuteReader()
        objDataReader8.Read()
        intCount3 = objDataReader8(0)
        objDataReader8.Close()

        If intCount3 > 0 Then
            ' Only the first matching CampoA6 is shown. When no row matches, TextBox23 is not
            ' touched here.
            objCommand11 = New OleDbCommand("SELECT CampoA6 FROM Table01 WHERE CampoA5='" & ID1 & "'", objConnection)
            objDataReader11 = objCommand11.ExecuteReader()
            objDataReader11.Read()
            TextBox23.Text = objDataReader11(0).ToString
            objDataReader11.Close()
        End If


        'chiudo database
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


' Same reporting as in riempinumeri. Reaching here on success does nothing, because Err.Number is
' 0.
ErrorHandler:
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        End If

    End Sub

End Class
