' Edits an existing invoice from the FattureR table and its related rows in MySQL, using the
' shared objConnection, which each routine opens when closed and closes when done. Saving runs
' from Button6 through emettifattura in a fixed order. It finds the invoice ID from the chosen
' number and year, updates the invoice record, then rewrites the heading and customer rows and
' replaces the line items with the grid rows. Last, it writes an entry to the Operazioni log.
' Choosing a year clears the number selection so a new number must be picked, and three amount
' boxes accept only digits, comma and backspace.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the two material text boxes from the Materiale row whose CodEsterno equals the text
    ''' chosen in ComboBox5; only the first matching row is read.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Any runtime error jumps to Sh; on the normal path execution also falls through to Sh,
        ' where Err.Number is 0, so the handler body is skipped.
        On Error GoTo Sh
        Dim mySqlString As String
        Dim CERCA As String
        ' objConnection is shared by the whole form, so it is opened only if closed and closed
        ' again before leaving.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        CERCA = ComboBox5.Text
        mySqlString = "SELECT * FROM Materiale WHERE CodEsterno=@CodEsterno"
        Dim objCommand As MySqlCommand = New MySqlCommand(mySqlString, objConnection)
        objCommand.Parameters.AddWithValue("@CodEsterno", CERCA)
        Dim objReader As MySqlDataReader = objCommand.ExecuteReader()
        ' The result of Read is not checked, so if no material matches, reading the columns below
        ' raises an error that is handled at Sh.
        objReader.Read()
        ' Columns are read by position, so TextBox11 gets column 1 and TextBox12 gets column 4 of
        ' the Materiale row; a change in the table's column order changes what is shown here.
        TextBox11.Text = objReader.Item(1).ToString
        TextBox12.Text = objReader.Item(4).ToString
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The reader is closed before the connection, and both only if still open, so the handler works
' whether the error came before or after ExecuteReader.
Sh:
        If Err.Number <> 0 Then
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The error log is a plain text file next to the executable; each error appends one
            ' line with day/month/year, hour:minute, the error number and description, and the
            ' form name.
            Dim correntFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(correntFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation is shown after emettifattura returns, and that method returns both on
        ' success and after its own error handler has run.
        emettifattura()
        MsgBox("Fattura modificata")
    End Sub

    ''' <summary>
    ''' Saves every edited part of the invoice, in this order: resolve the invoice ID, update
    ''' FattureR, copy the company data into IntestazioneFatturaR, rewrite ClienteFatturaR, and
    ''' replace the ContenutoFatturaR rows with the grid rows. Each later statement keys on the ID
    ''' found in the first step, which is why that lookup must succeed first. Errors go to Sh, which
    ''' closes the connection and logs.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo Sh
        Dim Prezzo3 As Double
        Dim objCommand As MySqlCommand
        Dim giorn As Date
        Dim myAdapter1 As MySqlDataAdapter
        Dim Rag As String = ""
        Dim COG As String
        Dim NOME As String = ""
        Dim PIVA As String = ""
        Dim cognome As String
        Dim NOME2 As String
        Dim VIA As String
        Dim NUMMM As String = ""
        Dim CAP2 As String
        Dim CITTA As String
        Dim CodiceF As String
        Dim Stato As String
        Dim objCommand2 As MySqlCommand
        Dim objReader2 As MySqlDataReader
        Dim NFFU As Integer
        Dim NomeSocietà As String
        Dim viaSocietà As String
        Dim nciviSocietà As String
        Dim capSocietà As String
        Dim cittàSocietà As String
        Dim pivaSocietà As String
        Dim cfSocietà As String
        Dim statosocietà As String
        Dim regioneSocietà As String
        Dim logoSocietà As String
        Dim provinciacliec As String
        Dim dataagg As String = ""
        Dim mqbis As String
        Dim DESCRIZONE As String
        Dim QUANTI As String
        Dim UNMIS As String
        Dim AlIQUOTA3 As String
        Dim PREZ2 As String
        Dim SCONTO2 As String
        Dim SCONTO As String
        Dim CODGLOBALE As String
        Dim SCONTOBIS As String


        NomeSocietà = ""
        viaSocietà = ""
        nciviSocietà = ""
        capSocietà = ""
        cittàSocietà = ""
        pivaSocietà = ""
        cfSocietà = ""
        statosocietà = ""
        regioneSocietà = ""
        logoSocietà = ""
        cognome = ""
        NOME2 = ""
        VIA = ""
        NUMMM = ""
        CAP2 = ""
        CITTA = ""
        PIVA = ""
        CodiceF = ""
        Stato = ""
        provinciacliec = ""
        Dim CMD1 As New MySqlCommand
        ' Every query below runs on this one connection, which stays open until the operation log
        ' entry is written.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        CMD1.Connection = objConnection

        Dim i As Integer


        giorn = Date.Now.Date
        Dim giornoF As Integer = giorn.Day
        Dim MeseF As Integer = giorn.Month
        Dim AnnoF As Integer = giorn.Year
        ' The invoice is identified by number (ComboBox7) and year (ComboBox1) among rows with an
        ' empty Numerazione; if no row matches, reading column 0 raises an error and nothing is
        ' changed.
        dataagg = "SELECT ID FROM FattureR WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=''"
        objCommand2 = New MySqlCommand(dataagg, objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        ' NFFU is the invoice's primary key; all later UPDATE, DELETE and INSERT statements are
        ' scoped to it.
        NFFU = CInt(objReader2.Item(0))
        objReader2.Close()
        ' GIORNO is a form-level value; it is replaced only when TextBox1 has text, otherwise the
        ' value it already held is written as the day.
        If TextBox1.Text <> "" Then
            GIORNO = CInt(TextBox1.Text)
        End If


        ' Day, month and year come from the form-level values GIORNO, MESER and ANNOR and are
        ' concatenated into the SQL text; the other fields are passed as parameters.
        dataagg = "UPDATE FattureR " & "SET Numero=@Numero,NumeroRBis=@NumeroRBis ,Giorno=" & GIORNO & ",Mese=" & MESER & ",Anno=" & ANNOR & ",Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=" & NFFU & ""

        objCommand = New MySqlCommand(dataagg, objConnection)
        objCommand.Parameters.AddWithValue("@Numero", Me.ComboBox7.Text)
        objCommand.Parameters.AddWithValue("@NumeroRBis", Me.TextBox24.Text)
        objCommand.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        objCommand.Parameters.AddWithValue("@ST", TextBox15.Text)
        objCommand.Parameters.AddWithValue("@SIN", TextBox16.Text)
        objCommand.Parameters.AddWithValue("@SIM", TextBox17.Text)
        ' ExecuteScalar is used only to run the UPDATE; its result is not used.
        myAdapter1 = objCommand.ExecuteScalar()
        ' The company data is copied only when DatiFatture holds exactly one row; with 0 or 2 rows
        ' the strings keep their initial "" and the heading is overwritten with blanks.
        dataagg = "SELECT count(*) FROM DatiFatture"
        Dim cercamateriali3 As New MySqlCommand(dataagg, objConnection)
        Dim tirrttu1 As MySqlDataReader
        tirrttu1 = cercamateriali3.ExecuteReader()
        tirrttu1.Read()
        Dim dicdico As Object = CType(tirrttu1.Item(0), Object)
        tirrttu1.Close()
        If dicdico = 1 Then
            dataagg = "SELECT * FROM DatiFatture"
            Dim CercamateriAlii3 As New MySqlCommand(dataagg, objConnection)
            Dim tirrttu2 As MySqlDataReader
            tirrttu2 = CercamateriAlii3.ExecuteReader()
            tirrttu2.Read()
            ' Columns 1 to 10 of the single DatiFatture row map in order to name, street, house
            ' number, CAP, city, state, VAT number, tax code, region and logo.
            NomeSocietà = tirrttu2.Item(1).ToString()
            viaSocietà = tirrttu2.Item(2).ToString()
            nciviSocietà = tirrttu2.Item(3).ToString()
            capSocietà = tirrttu2.Item(4).ToString()
            cittàSocietà = tirrttu2.Item(5).ToString()
            statosocietà = tirrttu2.Item(6).ToString()
            pivaSocietà = tirrttu2.Item(7).ToString()
            cfSocietà = tirrttu2.Item(8).ToString()
            regioneSocietà = tirrttu2.Item(9).ToString()
            logoSocietà = tirrttu2.Item(10).ToString()
            tirrttu2.Close()
        End If
        ' The heading row of this invoice is rewritten in full on every save, so it always
        ' reflects the current DatiFatture row rather than the one at creation.
        dataagg = "UPDATE IntestazioneFatturaR SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & NFFU & ""
        Dim cercaposta3 As New MySqlCommand(dataagg, objConnection)
        cercaposta3.Parameters.AddWithValue("@Nome", NomeSocietà)
        cercaposta3.Parameters.AddWithValue("@Via", viaSocietà)
        cercaposta3.Parameters.AddWithValue("@N", nciviSocietà)
        cercaposta3.Parameters.AddWithValue("@CAP", capSocietà)
        cercaposta3.Parameters.AddWithValue("@Citta", cittàSocietà)
        cercaposta3.Parameters.AddWithValue("@Stato", statosocietà)
        cercaposta3.Parameters.AddWithValue("@Piva", pivaSocietà)
        cercaposta3.Parameters.AddWithValue("@CF", cfSocietà)
        cercaposta3.Parameters.AddWithValue("@Reg", regioneSocietà)
        cercaposta3.Parameters.AddWithValue("@Logo", logoSocietà)
        Dim myaldfaaz As MySqlDataAdapter
        myaldfaaz = cercaposta3.ExecuteScalar()
        ' Checks that exactly one Fornitori row has the ID that CLIENTE gives for the selected
        ' index of ComboBox8.
        dataagg = "SELECT count(*) FROM Fornitori WHERE ID=" & Me.CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim cercamateriaal3 As New MySqlCommand(dataagg, objConnection)
        Dim tirrtt2 As MySqlDataReader
        tirrtt2 = cercamateriaal3.ExecuteReader()
        tirrtt2.Read()
        Dim dicdic1 As Integer = tirrtt2.Item(0)
        tirrtt2.Close()
        ' The stored record is used only when it exists and CheckBox2 is ticked; otherwise the
        ' values typed on the form are used. Both branches issue the same UPDATE on
        ' ClienteFatturaR.
        If dicdic1 = 1 And CheckBox2.Checked = True Then
            dataagg = "SELECT * FROM Fornitori WHERE ID=" & Me.CLIENTE(ComboBox8.SelectedIndex) & ""
            Dim idpozz As New MySqlCommand(dataagg, objConnection)
            Dim mtricke As MySqlDataReader
            mtricke = idpozz.ExecuteReader()
            mtricke.Read()
            Rag = mtricke.Item(1).ToString()
            NOME = mtricke.Item(3).ToString()
            ' Column 2 is read into cognome and column 3 into NOME; the parameters below then send
            ' NOME to Cognome and cognome to Nome, so column 3 lands in Cognome and column 2 in
            ' Nome.
            cognome = mtricke.Item(2).ToString()
            VIA = mtricke.Item(8).ToString()
            NUMMM = mtricke.Item(9).ToString()
            CAP2 = mtricke.Item(10).ToString()
            CITTA = mtricke.Item(7).ToString()
            PIVA = mtricke.Item(17).ToString()
            CodiceF = mtricke.Item(4).ToString()
            provinciacliec = mtricke.Item(31).ToString()
            Stato = mtricke.Item(11).ToString()
            mtricke.Close()
            Dim interR As Object = ""
            ' The Intestazione field gets "R" when RadioButton1 is checked and "CN" in every other
            ' case.
            If RadioButton1.Checked = True Then
                interR = "R"
            Else
                interR = "CN"
            End If
            dataagg = "UPDATE ClienteFatturaR SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & NFFU & ""
            Dim cercaposta4 As New MySqlCommand(dataagg, objConnection)
            cercaposta4.Parameters.AddWithValue("@RagSociale", Rag)
            cercaposta4.Parameters.AddWithValue("@Cognome", NOME)
            cercaposta4.Parameters.AddWithValue("@Nome", cognome)
            cercaposta4.Parameters.AddWithValue("@Via", VIA)
            cercaposta4.Parameters.AddWithValue("@N", NUMMM)
            cercaposta4.Parameters.AddWithValue("@CAP", CAP2)
            cercaposta4.Parameters.AddWithValue("@Citta", CITTA)
            cercaposta4.Parameters.AddWithValue("@Piva", PIVA)
            cercaposta4.Parameters.AddWithValue("@CF", CodiceF)
            cercaposta4.Parameters.AddWithValue("@Stato", Stato)
            cercaposta4.Parameters.AddWithValue("@Provincia", provinciacliec)
            cercaposta4.Parameters.AddWithValue("@Intestazione", interR)
            Dim myadp3 As MySqlDataAdapter
            myadp3 = cercaposta4.ExecuteScalar()

        Else
            ' Warns the user that the customer data will be the values visible on screen, then
            ' reads them from the text boxes.
            MsgBox("La fattura sarà registrata con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)

            Rag = TextBox20.Text
            COG = TextBox19.Text
            NOME2 = TextBox21.Text
            VIA = TextBox4.Text
            NUMMM = TextBox5.Text
            CAP2 = TextBox7.Text
            CITTA = TextBox3.Text
            PIVA = TextBox8.Text
            CodiceF = TextBox9.Text
            provinciacliec = TextBox22.Text
            Stato = TextBox18.Text
            Dim interR As Object = ""
            If RadioButton1.Checked = True Then
                interR = "R"
            Else
                interR = "CN"
            End If
            dataagg = "UPDATE ClienteFatturaR SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & NFFU & ""
            Dim cerca2 As New MySqlCommand(dataagg, objConnection)
            cerca2.Parameters.AddWithValue("@RagSociale", Rag)
            cerca2.Parameters.AddWithValue("@Cognome", COG)
            cerca2.Parameters.AddWithValue("@Nome", NOME2)
            cerca2.Parameters.AddWithValue("@Via", VIA)
            cerca2.Parameters.AddWithValue("@N", NUMMM)
            cerca2.Parameters.AddWithValue("@CAP", CAP2)
            cerca2.Parameters.AddWithValue("@Citta", CITTA)
            cerca2.Parameters.AddWithValue("@Piva", PIVA)
            cerca2.Parameters.AddWithValue("@CF", CodiceF)
            cerca2.Parameters.AddWithValue("@Stato", Stato)
            cerca2.Parameters.AddWithValue("@Provincia", provinciacliec)
            cerca2.Parameters.AddWithValue("@Intestazione", interR)
            Dim myAdapte1r As MySqlDataAdapter
            myAdapte1r = cerca2.ExecuteScalar()
        End If

        ' The old line items are deleted before the grid rows are inserted, so a save replaces the
        ' items; without the DELETE every save would add a second copy of each row.
        dataagg = "DELETE FROM ContenutoFatturaR WHERE Fattura=" & NFFU & ""
        Dim cercaposta5 As New MySqlCommand(dataagg, objConnection)
        Dim myad7 As MySqlDataAdapter
        myad7 = cercaposta5.ExecuteScalar()

        ' Each grid row becomes one ContenutoFatturaR row; cells are read by position, so
        ' reordering the grid columns changes which value goes into which field.
        For i = 0 To DataGridView1.RowCount - 1
            mqbis = DataGridView1.Rows(i).Cells(3).Value
            DESCRIZONE = DataGridView1.Rows(i).Cells(0).Value
            ' Decimal commas are turned into dots so the values reach MySQL in dot-decimal form,
            ' for example a quantity of "2,5" is sent as "2.5".
            QUANTI = DataGridView1.Rows(i).Cells(1).Value.ToString.Replace(",", ".")
            UNMIS = DataGridView1.Rows(i).Cells(2).Value
            AlIQUOTA3 = DataGridView1.Rows(i).Cells(4).Value.ToString.Replace(",", ".")
            PREZ2 = DataGridView1.Rows(i).Cells(9).Value.ToString.Replace(",", ".")
            SCONTO2 = DataGridView1.Rows(i).Cells(6).Value
            SCONTO = DataGridView1.Rows(i).Cells(7).Value.ToString.Replace(",", ".")
            CODGLOBALE = DataGridView1.Rows(i).Cells(2).Value
            ' Cell 6 is divided by 100: a value of 22 gives 0.22, which a comma-decimal culture
            ' turns into the string "0,22", and the next line makes that "0.22".
            Prezzo3 = DataGridView1.Rows(i).Cells(6).Value / 100
            SCONTOBIS = Prezzo3
            SCONTOBIS = SCONTOBIS.Replace(",", ".")
            ' The invoice ID is concatenated and the rest are parameters. Cell 3 goes to
            ' Descrizione, cell 0 to Un, cell 1 to Quantità, cell 4 to PrezzoUni, cell 6 divided
            ' by 100 to AliquotaIVA, cell 7 to Sconto, cell 2 to CODICE and cell 9 to Prez3.
            dataagg = "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & NFFU & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
            Dim cercposta As New MySqlCommand(dataagg, objConnection)
            cercposta.Parameters.AddWithValue("@Descrizione", mqbis)
            cercposta.Parameters.AddWithValue("@Un", DESCRIZONE)
            cercposta.Parameters.AddWithValue("@Quantita", QUANTI)
            cercposta.Parameters.AddWithValue("@PrezzoUni", AlIQUOTA3)
            cercposta.Parameters.AddWithValue("@AliquotaIVA", SCONTOBIS)
            cercposta.Parameters.AddWithValue("@Sconto", SCONTO)
            cercposta.Parameters.AddWithValue("@CODICE", CODGLOBALE)
            cercposta.Parameters.AddWithValue("@Prez3", PREZ2)
            Dim cercaposta9 As MySqlDataAdapter
            cercaposta9 = cercposta.ExecuteScalar()
        Next


        ' Records the change in Operazioni, with the user taken from Principale.TextBox6.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim inserimen As String
        inserimen = Principale.TextBox6.Text
        dataagg = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        Dim cercaposta1 As New MySqlCommand(dataagg, objConnection)
        cercaposta1.Parameters.AddWithValue("@Data", Principale.DataMySql(DateAndTime.Now.Date, "D"))
        ' The time is appended to the formatted date without zero padding, so 9:05:03 is written
        ' as "9:5:3".
        cercaposta1.Parameters.AddWithValue("@Ora", Principale.DataMySql(DateAndTime.Now.Date, "D") & " " & CStr(DateAndTime.Now().Hour) & ":" & CStr(DateAndTime.Now().Minute) & ":" & CStr(DateAndTime.Now().Second))
        ' The log text names the invoice by the number and year used to find it, for example
        ' "Modificata la Fattura (R) N°12 del 2023" for number 12 and year 2023.
        cercaposta1.Parameters.AddWithValue("@Testo", "Modificata la Fattura (R) N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cercaposta1.Parameters.AddWithValue("@Utente", inserimen)
        Dim myAdapte61 As MySqlDataAdapter
        myAdapte61 = cercaposta1.ExecuteScalar()

        ' Closes the connection on success; the error path below does the same.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached both on success, where Err.Number is 0 and nothing happens, and after any error in the
' steps above, where the connection is closed, the user is told, and a line is appended to
' Error.log.
Sh:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim correntFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(correntFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Lets through only digits, backspace (code 8) and comma (code 44), the decimal comma
        ' these amount fields use; any other key is swallowed by setting Handled.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears the "0,00" default so the user can type an amount without deleting it
        ' first; any other content is kept.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub


    Private Sub ComboBox1_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Swallowing every key stops typing in the year box, so it changes only by picking from
        ' the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' "Selezionare" is the prompt entry and triggers no reset. Any real year enables ComboBox9
        ' and calls riempimesi.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ' The invoice number is cleared and locked because emettifattura finds the invoice by
            ' number and year together, so a number picked for the previous year must not be kept.
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub

End Class
