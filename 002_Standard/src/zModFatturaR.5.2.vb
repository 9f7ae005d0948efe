' Lets the user pick an invoice from the FattureR table through three linked combo boxes for year,
' month and number, then loads its header, VAT rates and customer into the form. Only rows whose
' Numerazione column is empty are considered. riempimesi fills the month list for the year in
' ComboBox1, and choosing a month runs riempinumeri to fill the numbers. Choosing a number runs
' caricadatifattura, which calls riempifattura and then splits the line grid into pages. All
' queries share objConnection; riempimesi, riempinumeri and riempifattura open it when closed and
' close it at the end, and failures are shown in a message box and appended to Error.log.
Imports System.IO
Imports MySql.Data.MySqlClient


Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses two queries: the first counts the distinct months, and the second reads exactly that
    ''' many rows, so the count decides how many Read calls are made. With no ORDER BY, months
    ''' appear in whatever order the server returns them. A year with no invoices shows "Nessuna
    ''' fattura" and disables ComboBox9, which stops the cascade to the number list.
    ''' </summary>
    Private Sub riempimesi()
        Try
            Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            objCommand.Connection = objConnection
            ' The distinct months are wrapped in a derived table, which MySQL requires to have an
            ' alias (here T1), so count(*) counts months rather than invoices. For example,
            ' invoices in months 1, 1 and 3 give 2.
            Dim cmdstring As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=@anno AND Numerazione='') as T1"

            Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(cmdstring, objConnection)
            cmd2.Parameters.AddWithValue("@anno", ComboBox1.Text)
            Dim rdr3 As MySql.Data.MySqlClient.MySqlDataReader
            rdr3 = cmd2.ExecuteReader()
            rdr3.Read()
            Dim RIGHE As Integer = rdr3.Item(0)
            Dim i As Integer
            Dim cmdstring2 As String
            ' The count reader must be closed before the next ExecuteReader, because a MySQL
            ' connection allows only one open reader at a time.
            rdr3.Close()
            ' The list is cleared before the branch, so a year with no invoices shows no months
            ' left over from the previous year.
            ComboBox9.Items.Clear()
            If Not RIGHE = 0 Then
                cmdstring2 = "SELECT Mese FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=@anno AND Numerazione='') as T1"
                Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(cmdstring2, objConnection)
                cmd3.Parameters.AddWithValue("@anno", ComboBox1.Text)
                Dim rdr4 As MySql.Data.MySqlClient.MySqlDataReader
                rdr4 = cmd3.ExecuteReader()
                ' If fewer rows come back than were counted, Read returns False and Item throws,
                ' which sends control to the Catch block.
                For i = 0 To RIGHE - 1
                    rdr4.Read()
                    ComboBox9.Items.Add(rdr4.Item(0))
                Next i
                rdr4.Close()
                ' ComboBox9_SelectedIndexChanged checks for the placeholder "Selezionare", so the
                ' placeholder itself never triggers a number lookup.
                ComboBox9.Text = "Selezionare"
                ComboBox9.Enabled = True
            Else
                '** Nessuna Fattura Nel DataBase
                ComboBox9.Text = "Nessuna fattura"
                ComboBox9.Enabled = False
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' Runs only when Err.Number is nonzero. The report shows a message, then appends a
            ' line to Error.log in the startup folder with day/month/year, hour:minute, error
            ' number, Erl, form name and description. File.AppendAllText creates the file if it
            ' does not exist.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString &
                " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String
                path = Application.StartupPath & "\Error.log"
                File.AppendAllText(path, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            End If
        Catch
            ' On entering a Catch block, VB fills Err from the caught exception, so failures in
            ' the Try body are reported here.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString &
                " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String
                path = Application.StartupPath & "\Error.log"
                File.AppendAllText(path, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills ComboBox7 with the invoice numbers for the year in ComboBox1 and the month in
    ''' ComboBox9, using the same count-then-read pattern as riempimesi. When ComboBox9 is enabled,
    ''' it selects the first number, so that invoice is loaded before this method returns.
    ''' </summary>
    Private Sub riempinumeri()
        Try

            Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            objCommand.Connection = objConnection
            Dim cmdstring As String = "SELECT count(*) FROM FattureR WHERE Anno=@anno AND Mese=@mese AND Numerazione=''"

            Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(cmdstring, objConnection)
            cmd2.Parameters.AddWithValue("@anno", ComboBox1.Text)
            cmd2.Parameters.AddWithValue("@mese", ComboBox9.Text)
            Dim rdr3 As MySql.Data.MySqlClient.MySqlDataReader
            rdr3 = cmd2.ExecuteReader()
            rdr3.Read()
            Dim RIGHE As Integer = rdr3.Item(0)
            Dim i As Integer
            rdr3.Close()
            ' The list is cleared first, so switching to a month with no invoices leaves no
            ' numbers from the previous month.
            ComboBox7.Items.Clear()
            If Not RIGHE = 0 Then
                cmdstring = "SELECT Numero FROM FattureR WHERE Anno=@anno AND Mese=@mese AND Numerazione=''"
                Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(cmdstring, objConnection)
                cmd3.Parameters.AddWithValue("@anno", ComboBox1.Text)
                cmd3.Parameters.AddWithValue("@mese", ComboBox9.Text)
                Dim rdr4 As MySql.Data.MySqlClient.MySqlDataReader
                rdr4 = cmd3.ExecuteReader()
                For i = 0 To RIGHE - 1
                    rdr4.Read()
                    ComboBox7.Items.Add(rdr4.Item(0))
                Next i
                rdr4.Close()
                ' Setting SelectedIndex raises ComboBox7_SelectedIndexChanged at once. That chain
                ' ends in riempifattura, which closes objConnection, so the connection may already
                ' be closed when the check below runs.
                If ComboBox9.Enabled = True Then
                    ComboBox7.SelectedIndex = 0
                Else
                    ComboBox7.Text = "Selezionare"
                End If
                ComboBox7.Enabled = True
            Else
                '** Nessuna Fattura Nel DataBase
                ComboBox7.Text = "Nessuna fattura"
                ComboBox7.Enabled = False
            End If
            ' The state test makes this a no-op when the nested invoice load has already closed
            ' the connection.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' Same report as in riempimesi: a message box plus one appended line in Error.log.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString &
                " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String
                path = Application.StartupPath & "\Error.log"
                File.AppendAllText(path, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            End If
        Catch
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString &
                " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String
                path = Application.StartupPath & "\Error.log"
                File.AppendAllText(path, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Marking every key press as handled stops typed characters from reaching the box, so the
    ''' month can change only by picking from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' When the number list is active, cancellafattura runs first. For a real month (not the
    ''' placeholder), ComboBox7 is enabled, the form is cleared again and the numbers are refilled;
    ''' riempinumeri may then auto-select and load the first invoice.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then cancellafattura()
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    ''' <summary>
    ''' Same as for ComboBox9: the invoice number can be chosen only from the list, never typed.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Order matters: caricadatifattura fills TextBox1 with the invoice day, and the date below is
    ''' built from it.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        ' The string is day/month/year, built from TextBox1, ComboBox9 and ComboBox1, and it is
        ' converted to Date implicitly, so the conversion follows the current culture's date
        ' order.
        DateTimePicker1.Value = TextBox1.Text & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        controlloradiobutton()
    End Sub

    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Int takes the floor of 1 + rows/20 - 0.01, which gives pages of 20 rows. For example, 20
        ' rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2, 40 rows give 2, and an empty grid
        ' gives Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Puts the invoice's four VAT rates, with a "%" suffix, in column 1 of the first four rows of
    ''' DataGridView2, which must already exist, and passes them to riempiiva. If IvaFattureR has no
    ''' row for IDF, Read returns False and Item throws. Any exception is caught, and the FIVA1 to
    ''' FIVA4 values are used instead. objConnection is opened when closed and left open for the
    ''' caller.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim rdr As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Try
            Dim cmdstring = "SELECT iva1,iva2,iva3,iva4 FROM IvaFattureR WHERE IDfattura=" & IDF & ""
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(cmdstring, objConnection)
            rdr = cmd.ExecuteReader()
            rdr.Read()

            DataGridView2.Rows(0).Cells(1).Value = rdr.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = rdr.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = rdr.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = rdr.Item(3) & "%"
            riempiiva(rdr.Item(0), rdr.Item(1), rdr.Item(2), rdr.Item(3))
            rdr.Close()
        Catch ex As Exception
            ' The reader is closed before falling back, so the caller can run its next query on
            ' the same connection.
            If rdr IsNot Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
            DataGridView2.Rows(0).Cells(1).Value = CStr(FIVA1) & "%"
            DataGridView2.Rows(1).Cells(1).Value = CStr(FIVA2) & "%"
            DataGridView2.Rows(2).Cells(1).Value = CStr(FIVA3) & "%"
            DataGridView2.Rows(3).Cells(1).Value = CStr(FIVA4) & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form, then reloads the invoice picked by number in ComboBox7 and year in
    ''' ComboBox1: header, ID, VAT, day, customer, and then the lines via riempirighefattura. Rows
    ''' are matched by number and year only, not month, and every query uses just the first row
    ''' returned.
    ''' </summary>
    Private Sub riempifattura()

        Try
            Dim righe As Integer
            Dim objCommand1 As MySql.Data.MySqlClient.MySqlCommand
            Dim objCommand2 As MySql.Data.MySqlClient.MySqlCommand
            Dim objCommand3 As MySql.Data.MySqlClient.MySqlCommand
            Dim objCommand4 As MySql.Data.MySqlClient.MySqlCommand
            Dim objCommand5 As MySql.Data.MySqlClient.MySqlCommand
            Dim objCommand51 As MySql.Data.MySqlClient.MySqlCommand
            Dim objReader1 As MySql.Data.MySqlClient.MySqlDataReader
            Dim objReader2 As MySql.Data.MySqlClient.MySqlDataReader
            Dim objReader3 As MySql.Data.MySqlClient.MySqlDataReader
            Dim objReader4 As MySql.Data.MySqlClient.MySqlDataReader
            Dim objReader5 As MySql.Data.MySqlClient.MySqlDataReader
            Dim objReader6 As MySql.Data.MySqlClient.MySqlDataReader
            Dim attivo As Integer
            Dim IDF As Integer
            Dim articolo
            Dim sQuery As String
            Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
            Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
            Dim objData As MySql.Data.MySqlClient.MySqlDataAdapter
            cancellafattura()
            objCommand = New MySql.Data.MySqlClient.MySqlCommand
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            objCommand.Connection = objConnection
            '*----- Carica FATTURA -----
            ComboBox1.Enabled = True
            ' Pagamento goes to ComboBox4; ST, SIN and SIM go to TextBox15 to TextBox17;
            ' NumeroRBis goes to TextBox24; ARTIVA (index 4) is kept in articolo. If no row
            ' matches, Read returns False and the first Item call throws into Catch.
            sQuery = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,NumeroRBis FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
            objCommand3 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            objCommand3.Parameters.AddWithValue("@numero", ComboBox7.Text)
            objCommand3.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objReader3 = objCommand3.ExecuteReader()
            objReader3.Read()
            ComboBox4.Text = objReader3.Item(0).ToString '**POSSO PRENDERLO DAL CLIENTE
            TextBox15.Text = objReader3.Item(1).ToString
            TextBox16.Text = objReader3.Item(2).ToString
            TextBox17.Text = objReader3.Item(3).ToString
            TextBox24.Text = objReader3.Item(5).ToString

            articolo = objReader3.Item(4).ToString
            objReader3.Close()

            '*------ Carica Id della Fattura ----
            sQuery = "SELECT ID FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
            objCommand2 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            objCommand2.Parameters.AddWithValue("@numero", ComboBox7.Text)
            objCommand2.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objReader2 = objCommand2.ExecuteReader()
            objReader2.Read()
            ' IDF is the key used by every later query on IvaFattureR and ClienteFatturaR.
            IDF = objReader2.Item(0)
            objReader2.Close()
            '**** Carica IVA
            RiempicomboIVA(IDF)

            If Not articolo = "" Then

            End If

            ' RiempicomboIVA leaves the connection open, so this test reopens it only if something
            ' has closed it.
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            '*-------Carica Data-------- 
            sQuery = "SELECT Giorno FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
            ' The day as text goes into TextBox1, which ComboBox7_SelectedIndexChanged later uses
            ' to build the invoice date.
            objCommand1 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            objCommand1.Parameters.AddWithValue("@numero", ComboBox7.Text)
            objCommand1.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objReader1 = objCommand1.ExecuteReader()
            objReader1.Read()
            TextBox1.Text = objReader1.Item(0).ToString
            objReader1.Close()

            ' The same day is read again and stored in GIORNO through CInt. CInt throws on a null
            ' or non-numeric value, which sends control to Catch.
            sQuery = "SELECT Giorno FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
            objCommand5 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            objCommand5.Parameters.AddWithValue("@numero", ComboBox7.Text)
            objCommand5.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objReader5 = objCommand5.ExecuteReader()
            objReader5.Read()
            GIORNO = CInt(objReader5.Item(0))
            objReader5.Close()

            '*--------- carica Cliente ---------
            attivo = 0
            ' Controllo Se cliente TEMPORANEO o Ragione Sociale Vuota
            sQuery = "SELECT count(*) FROM ClienteFatturaR WHERE Fattura = " & IDF & ""
            ' Counting first decides whether a customer row exists for this invoice before any
            ' field is read.
            objCommand51 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            objReader6 = objCommand51.ExecuteReader()
            objReader6.Read()

            Dim cliente As Integer = CInt(objReader6.Item(0))

            objReader6.Close()
            If ((cliente > 0)) Then

                '*----- CASO NORMALE LETTURA DATI -----
                sQuery = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDF & ""
                objCommand4 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
                objReader = objCommand4.ExecuteReader()
                objReader.Read()

                ' OBBLIGATORIO UNO DEI DUE SE UNO è VUOTO TAC IN ALTRO CASO

                If Not objReader.Item(0).ToString = "" And Not objReader.Item(1).ToString = "" Then
                    ' If both RagSociale and Cognome are filled, the item is "RagSociale (Nome
                    ' Cognome)". If only Cognome is filled, it is "Nome Cognome". Otherwise it is
                    ' RagSociale alone, which is empty when both are empty. The string must
                    ' exactly match an item of ComboBox8 to be selected.
                    ComboBox8.SelectedItem = objReader.Item(0).ToString & " (" & objReader.Item(2).ToString & " " & objReader.Item(1).ToString & ")"
                ElseIf objReader.Item(0).ToString = "" And Not objReader.Item(1).ToString = "" Then
                    ComboBox8.SelectedItem = objReader.Item(2).ToString & " " & objReader.Item(1).ToString
                Else
                    ComboBox8.SelectedItem = objReader.Item(0).ToString
                End If
                objReader.Close()
            Else
                '*------ Se non presente la riga Cliente la crea -----
                '*----- INITIAL VALUE IN OPENING -----
                sQuery = "INSERT INTO ClienteFatturaR (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & IDF & ",'Nessun Dato','','','','','','','','','','','R')"
                ' With no customer row, a placeholder row is inserted with RagSociale "Nessun
                ' Dato", Intestazione "R" and all other fields empty. The read below therefore
                ' always finds a row; ComboBox8 is not changed in this branch.
                objCommand = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
                objData = objCommand.ExecuteScalar
            End If
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' Both branches re-read the row. RagSociale goes to TextBox20, Cognome to TextBox19,
            ' Nome to TextBox21, Via to TextBox4, N to TextBox5, CAP to TextBox7, Città to
            ' TextBox3, Piva to TextBox8, CF to TextBox9, Stato to TextBox18 and Provincia to
            ' TextBox22.
            sQuery = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDF & ""
            objCommand4 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            objReader4 = objCommand4.ExecuteReader()
            objReader4.Read()

            TextBox20.Text = objReader4.Item(0).ToString
            TextBox19.Text = objReader4.Item(1).ToString
            TextBox21.Text = objReader4.Item(2).ToString
            TextBox3.Text = objReader4.Item(6).ToString
            TextBox4.Text = objReader4.Item(3).ToString
            TextBox5.Text = objReader4.Item(4).ToString
            TextBox7.Text = objReader4.Item(5).ToString
            TextBox18.Text = objReader4.Item(9).ToString
            TextBox8.Text = objReader4.Item(7).ToString
            TextBox9.Text = objReader4.Item(8).ToString
            TextBox22.Text = objReader4.Item(10).ToString

            objReader4.Close()
            ' attivo is set to 1 just before the test, so riempicampicliente runs every time
            ' control reaches this point, followed by riempirighefattura.
            attivo = 1

            If attivo = 1 Then
                '*----- Carica Cliente Solo se cliente attivo ----
                riempicampicliente()
            End If
            riempirighefattura()

            ' Opening when closed and then closing when open leaves objConnection closed at the
            ' end, whatever state the nested calls left it in.
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString &
                " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String
                path = Application.StartupPath & "\Error.log"

                File.AppendAllText(path, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            End If
        Catch
            ' Closing the connection also closes any reader still open on it.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Err now holds the caught exception, so the failure is reported the same way as in
            ' the other loaders.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString &
                " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String
                path = Application.StartupPath & "\Error.log"
                File.AppendAllText(path, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            End If
        End Try
    End Sub

End Class
