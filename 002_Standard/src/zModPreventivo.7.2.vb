' Loads a saved quote, chosen by the number in ComboBox7 and the year in ComboBox1, into the form:
' payment, the ST, SIN and SIM fields, the day, the customer block and TextBox23. Before reading
' customer data, it makes sure the quote's ID has a row in ClientePreventivo and in
' IntestazionePreventivi, inserting placeholder or copied data when one is missing. That ID, not
' Numero and Anno, is the key for every table queried after the first lookups. It then calls
' riempicampicliente and riempirighefattura, and any runtime error jumps to a shared handler that
' closes readers and the connection and logs the error.
Imports MySql.Data.MySqlClient

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub riempifattura()
        ' Any runtime error jumps to Err_Executed. The successful path also reaches that label by
        ' falling through, but Err.Number is 0 there, so the handler does nothing.
        On Error GoTo Err_Executed
        cancellafattura()
        Dim objDataAdapter15 As MySqlDataAdapter
        Dim objCommand14, objCommand13, objCommand12, objCommand11, objCommand10, objCommand9 As MySqlCommand, objCommand8 As MySqlCommand
        Dim objCommand7, objCommand6, objCommand5, objCommand4, objCommand3 As MySqlCommand, objCommand2 As MySqlCommand
        Dim objCommand1 As MySqlCommand, objCommand As New MySqlCommand
        Dim objReader6, objReader5, objReader4, objReader3, objReader2, objReader1, objReader As MySqlDataReader
        Dim CONTA As String
        Dim FATTURAN As Integer
        Dim valuta As Object
        ' The shared objConnection is opened only if it is closed. It is closed again at the end
        ' and in the error handler.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        ComboBox1.Enabled = True
        CONTA = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand7 = New MySqlCommand(CONTA, objConnection)
        objCommand7.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand7.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader3 = objCommand7.ExecuteReader()
        ' The result of Read is not checked, so if no quote matches Numero and Anno, reading Item
        ' raises an error and control goes to Err_Executed.
        objReader3.Read()
        ComboBox4.Text = objReader3.Item(0).ToString
        TextBox15.Text = objReader3.Item(1).ToString
        TextBox16.Text = objReader3.Item(2).ToString
        TextBox17.Text = objReader3.Item(3).ToString
        ' valuta holds the ARTIVA column as a string.
        valuta = objReader3.Item(4).ToString
        objReader3.Close()
        CONTA = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand4 = New MySqlCommand(CONTA, objConnection)
        objCommand4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader1 = objCommand4.ExecuteReader()
        objReader1.Read()
        ' FATTURAN is the Preventivi row ID. It keys ClientePreventivo, IntestazionePreventivi and
        ' Table01 below.
        FATTURAN = objReader1.Item(0)
        objReader1.Close()

        RiempicomboIVA(FATTURAN)
        If valuta <> "" Then
        End If

        ' The state is checked again after RiempicomboIVA, so the next queries run on an open
        ' connection whatever state that call left it in.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        CONTA = "SELECT Giorno FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand2 = New MySqlCommand(CONTA, objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader5 = objCommand2.ExecuteReader()
        objReader5.Read()
        ' Giorno is shown in TextBox1 as text. The same column is read again below into GIORNO,
        ' which keeps the value's database type.
        TextBox1.Text = objReader5.Item(0).ToString
        objReader5.Close()

        CONTA = "SELECT Giorno FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand3 = New MySqlCommand(CONTA, objConnection)
        objCommand3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader6 = objCommand3.ExecuteReader()
        objReader6.Read()
        GIORNO = objReader6.Item(0)
        objReader6.Close()

        Dim COMBOBOX As Integer = 0

        ' FATTURAN is an Integer, so concatenating it gives a plain number in the SQL, e.g.
        ' Fattura=42.
        CONTA = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=" & FATTURAN & ""
        objCommand1 = New MySqlCommand(CONTA, objConnection)
        objReader = objCommand1.ExecuteReader()
        objReader.Read()
        Dim n As Integer = objReader.Item(0)
        objReader.Close()

        ' When there is no customer row, a placeholder row is inserted, so both ClientePreventivo
        ' SELECTs below find a row. The name fields say 'Dati non corretti', the other fields are
        ' empty, and Intestazione is 'R'.
        If n <= 0 Then


            CONTA = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & FATTURAN & ",'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
            objCommand6 = New MySqlCommand(CONTA, objConnection)
            objDataAdapter15 = objCommand6.ExecuteScalar()

        End If

        CONTA = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=" & FATTURAN & ""
        objCommand8 = New MySqlCommand(CONTA, objConnection)
        objReader4 = objCommand8.ExecuteReader()
        objReader4.Read()
        Dim m As Integer = objReader4.Item(0)
        objReader4.Close()

        ''INTESTAZIONE
        If m <= 0 Then
            ' A missing header row is filled in a way that depends on how many rows DatiPreventivi
            ' holds.
            CONTA = "SELECT count(*) FROM DatiPreventivi"
            objCommand9 = New MySqlCommand(CONTA, objConnection)
            objReader2 = objCommand9.ExecuteReader()
            objReader2.Read()
            Dim nCampi = objReader2.Item(0)
            objReader2.Close()
            Dim campo1, Indirizzo, Civico, campo2, campo3, campo4, campo5, campo6 As String
            Dim Reg As String
            Dim Logo As String
            ' The row is copied only when there is exactly one. With zero rows or several, the
            ' Else branch inserts an all-empty header.
            If nCampi = 1 Then
                CONTA = "SELECT * FROM DatiPreventivi"
                objCommand11 = New MySqlCommand(CONTA, objConnection)
                objReader2 = objCommand11.ExecuteReader()
                objReader2.Read()
                ' Columns are read by position 1 to 10 of SELECT *, and column 0 is skipped, so
                ' the table's column order decides which value lands in each parameter below.
                campo1 = objReader2.Item(1).ToString
                Indirizzo = objReader2.Item(2).ToString
                Civico = objReader2.Item(3).ToString
                campo2 = objReader2.Item(4).ToString
                campo3 = objReader2.Item(5).ToString
                campo4 = objReader2.Item(6).ToString
                campo5 = objReader2.Item(7).ToString
                campo6 = objReader2.Item(8).ToString
                Reg = objReader2.Item(9).ToString
                Logo = objReader2.Item(10).ToString
                objReader2.Close()
                CONTA = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & FATTURAN & ",@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
                objCommand10 = New MySqlCommand(CONTA, objConnection)
                objCommand10.Parameters.AddWithValue("@Nome", campo1)
                objCommand10.Parameters.AddWithValue("@Via", Indirizzo)
                objCommand10.Parameters.AddWithValue("@N", Civico)
                objCommand10.Parameters.AddWithValue("@CAP", campo2)
                objCommand10.Parameters.AddWithValue("@Citta", campo3)
                objCommand10.Parameters.AddWithValue("@Stato", campo4)
                objCommand10.Parameters.AddWithValue("@Piva", campo5)
                objCommand10.Parameters.AddWithValue("@CF", campo6)
                objCommand10.Parameters.AddWithValue("@Reg", Reg)
                objCommand10.Parameters.AddWithValue("@Logo", Logo)
                objDataAdapter15 = objCommand10.ExecuteScalar()
            Else
                CONTA = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & FATTURAN & ",'','','','','','','','','','')"
                objCommand12 = New MySqlCommand(CONTA, objConnection)
                objDataAdapter15 = objCommand12.ExecuteScalar()
            End If

        End If

        CONTA = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & FATTURAN & ""
        objCommand = New MySqlCommand(CONTA, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' The ComboBox8 text is built from the name. For example, RagSociale 'Rossi Srl', Nome
        ' 'Luca' and Cognome 'Bianchi' give 'Rossi Srl (Luca Bianchi)'. With an empty RagSociale
        ' the text is 'Luca Bianchi', and otherwise it is RagSociale alone. The selection only
        ' lands on an entry written the same way.
        If objReader.Item(0).ToString <> "" And objReader.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = "" & objReader.Item(0).ToString & " (" & objReader.Item(2).ToString & " " & objReader.Item(1).ToString & ")"
        Else
            If objReader.Item(0).ToString = "" And objReader.Item(1).ToString <> "" Then
                ComboBox8.SelectedItem = "" & objReader.Item(2).ToString & " " & objReader.Item(1).ToString & ""
            Else
                ComboBox8.SelectedItem = objReader.Item(0).ToString
            End If
        End If
        objReader.Close()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        CONTA = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & FATTURAN & ""
        objCommand5 = New MySqlCommand(CONTA, objConnection)
        objReader1 = objCommand5.ExecuteReader()
        objReader1.Read()
        TextBox20.Text = objReader1.Item(0).ToString
        TextBox19.Text = objReader1.Item(1).ToString
        TextBox21.Text = objReader1.Item(2).ToString
        ' The indexes follow the SELECT list, not the order of the boxes: 6 is Città, 9 is Stato
        ' and 10 is Provincia.
        TextBox3.Text = objReader1.Item(6).ToString
        TextBox4.Text = objReader1.Item(3).ToString
        TextBox5.Text = objReader1.Item(4).ToString
        TextBox7.Text = objReader1.Item(5).ToString
        TextBox18.Text = objReader1.Item(9).ToString
        TextBox8.Text = objReader1.Item(7).ToString
        TextBox9.Text = objReader1.Item(8).ToString
        TextBox22.Text = objReader1.Item(10).ToString
        objReader1.Close()


        ' COMBOBOX is set to 1 just before the test, so riempicampicliente runs on every load that
        ' gets this far, after the customer boxes are filled and before riempirighefattura.
        COMBOBOX = 1

        If COMBOBOX = 1 Then

            riempicampicliente()
        End If

        '***************************************************
        ' SE SI AGGIUNGE UNA PRIMA RIGA IN FATTURE CAMBIARE LE RIGHE
        '***************************************************
        riempirighefattura()
        ' SE SI AGGIUNGE UNA PRIMA RIGA IN FATTURE CAMBIARE LE RIGHE
        '***************************************************
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The rows are counted first, so the value is read only when a row exists; with none,
        ' TextBox23 keeps its previous text. CampoA5 is compared as a quoted string, e.g.
        ' CampoA5='42'.
        CONTA = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & FATTURAN & "'"
        objCommand13 = New MySqlCommand(CONTA, objConnection)
        objReader = objCommand13.ExecuteReader()
        objReader.Read()
        Dim a As Integer = objReader.Item(0)
        objReader.Close()
        If a > 0 Then
            CONTA = "SELECT CampoA6 FROM Table01 WHERE CampoA5='" & FATTURAN & "'"
            objCommand14 = New MySqlCommand(CONTA, objConnection)
            objReader = objCommand14.ExecuteReader()
            ' If several rows match, only the first row returned is used.
            objReader.Read()
            TextBox23.Text = objReader.Item(0).ToString
            objReader.Close()
        End If
        ' The successful path closes the connection here, then falls through the label without
        ' running the handler.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Err_Executed:
        ' Err.Number is non-zero only after a jump from a runtime error, so this block runs only
        ' in that case.
        If Err.Number <> 0 Then
            ' Each reader that was created and left open is closed. Readers that were never
            ' assigned are Nothing and are skipped.
            For Each r As MySqlDataReader In New MySqlDataReader() {objReader6, objReader5, objReader4, objReader3, objReader2, objReader1, objReader}
                If r IsNot Nothing AndAlso Not r.IsClosed Then r.Close()
            Next
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The message gives only the error number and the form name. Technical details go to
            ' the log file instead.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filedocumenti As String = Application.StartupPath & "\Error.log"
            ' Each error appends one line to Error.log in the application's startup folder. The
            ' line holds day/month/year and hour:minute without zero padding, then the error
            ' number, Erl, the form name and Err.Description.
            System.IO.File.AppendAllText(filedocumenti, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            Exit Sub
        End If
    End Sub

End Class
