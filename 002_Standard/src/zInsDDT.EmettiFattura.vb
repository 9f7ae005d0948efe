' Saves a transport document (DDT) from this form's controls and grid into MySQL, and handles the
' form's input boxes and its issue and price buttons. Button2 sets the form field Immediata to 1,
' checks that enough data is filled in, and then calls emettifattura. emettifattura inserts the
' DDT row and reads back its database ID, which then keys the header, customer and line rows it
' writes next. The shared objConnection is opened when it is found closed and is closed after the
' last insert. Immediata is reset to 0 only after a successful save. Any runtime error shows a
' message, appends a line to Error.log and makes emettifattura return False.
Imports MySql.Data.MySqlClient
Imports System.IO



Partial Public Class zInsDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the note in this order: the DDT row, the company header, the customer, one
    ''' ContenutoDDT row per grid line, the Table02 row and finally the Operazioni log entry.
    ''' True once all is saved; False after an error, which has been shown and logged.
    ''' </summary>
    Private Function emettifattura() As Boolean
        ' Any runtime error from here on jumps to errore, such as a text that won't convert, a
        ' missing row or an empty grid cell. Each command runs on its own with no transaction, so
        ' rows inserted before the error stay in the database.
        On Error GoTo errore

        Dim giorno As Integer
        Dim nI As Double
        Dim cmd As MySqlCommand
        Dim cmd1 As MySqlCommand
        Dim cmd2 As MySqlCommand
        Dim DataMySql As Date
        Dim DataF As String
        Dim DataFat As Date
        Dim da As MySqlDataAdapter
        Dim mese As Integer
        Dim anno As Integer
        Dim descrizione As String
        Dim da1 As MySqlDataAdapter
        Dim sconto As String
        Dim da4 As MySqlDataAdapter
        Dim indice As Integer
        Dim NOTE As String
        Dim NOTE1 As String
        Dim Pagamento As String
        Dim NPAG As String
        Dim NomeForIT As String = ""
        Dim ViaIT As String = ""
        Dim NIT As String = ""
        Dim CapIT As String = ""
        Dim CittàIT As String = ""
        Dim StatoIT As String = ""
        Dim PIVAIT As String = ""
        Dim CFIT As String = ""
        Dim REGIT As String = ""
        Dim LogoIT As String = ""
        NOTE = ""
        NPAG = ""
        cmd = New MySqlCommand
        ' The form-wide connection is reused, and it is opened only when it is found closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        ' numerofattura runs with the connection open, before TextBox1 is read below.
        numerofattura()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Fattura As Integer
        ' Fattura first takes the number typed in TextBox1 by implicit conversion. It is replaced
        ' further down by the DDT row's ID, and that ID is the key for every child row.
        Fattura = TextBox1.Text
        ' The text is converted to Date with the current culture. Text that is not a date raises
        ' an error before any insert runs.
        DataFat = TextBox2.Text

        giorno = DataFat.Day
        mese = DataFat.Month
        anno = DataFat.Year


        Dim query As String
        query = "INSERT INTO DDT (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,nota01) VALUES (@Numero,@Giorno,@Mese,@Anno,@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@nota01)"

        cmd = New MySqlCommand(query, objConnection)
        cmd.Parameters.AddWithValue("@Numero", TextBox1.Text)
        cmd.Parameters.AddWithValue("@Giorno", giorno)
        cmd.Parameters.AddWithValue("@Mese", mese)
        cmd.Parameters.AddWithValue("@Anno", anno)
        cmd.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        cmd.Parameters.AddWithValue("@ST", TextBox15.Text)
        cmd.Parameters.AddWithValue("@SIN", TextBox16.Text)
        cmd.Parameters.AddWithValue("@SIM", TextBox17.Text)
        cmd.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        cmd.Parameters.AddWithValue("@nota01", TextBox23.Text)
        da4 = cmd.ExecuteScalar

        Dim cmd7 As MySqlCommand
        Dim ris6 As MySqlDataReader
        Dim Pagamento2 As String

        ' The new row is found again by Numero and Anno, which must match the values just
        ' inserted. If no row comes back, Item(0) fails and errore runs.
        query = "SELECT ID FROM DDT WHERE Numero=@Numero AND Anno=@Anno"
        cmd7 = New MySqlCommand(query, objConnection)
        cmd7.Parameters.AddWithValue("@Numero", TextBox1.Text)
        cmd7.Parameters.AddWithValue("@Anno", anno)
        ris6 = cmd7.ExecuteReader
        ris6.Read()
        Fattura = ris6.Item(0)
        ris6.Close()

        Dim cmd8 As MySqlCommand
        Dim ris7 As MySqlDataReader
        Dim traduttore As Object
        ' Header data is copied only when DatiDDT holds exactly one row. With 0 or 2 rows the
        ' fields keep the "" they were declared with, and the header row is inserted with empty
        ' strings.
        query = "SELECT count(*) FROM DatiDDT"
        cmd8 = New MySqlCommand(query, objConnection)
        ris7 = cmd8.ExecuteReader
        ris7.Read()
        traduttore = ris7.Item(0)
        ris7.Close()
        If traduttore = 1 Then

            query = "SELECT * FROM DatiDDT"
            Dim cmd4IT As MySqlCommand
            Dim ris4IT As MySqlDataReader
            cmd4IT = New MySqlCommand(query, objConnection)
            ris4IT = cmd4IT.ExecuteReader
            ris4IT.Read()

            ' Columns are read by position and ordinal 0 is skipped. Reordering the DatiDDT
            ' columns changes what lands in each header field.
            NomeForIT = ris4IT.Item(1).ToString()
            ViaIT = ris4IT.Item(2).ToString()
            NIT = ris4IT.Item(3).ToString()
            CapIT = ris4IT.Item(4).ToString()
            CittàIT = ris4IT.Item(5).ToString()
            StatoIT = ris4IT.Item(6).ToString()
            PIVAIT = ris4IT.Item(7).ToString()
            CFIT = ris4IT.Item(8).ToString()
            REGIT = ris4IT.Item(9).ToString()
            LogoIT = ris4IT.Item(10).ToString()

            ris4IT.Close()

        End If

        Dim queryIT As String
        Dim cmdIT As MySqlCommand
        Dim da2MySQLIT As MySqlDataAdapter

        queryIT = "INSERT INTO IntestazioneDDT (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
        cmdIT = New MySqlCommand(queryIT, objConnection)
        cmdIT.Parameters.AddWithValue("@Fattura", Fattura)
        cmdIT.Parameters.AddWithValue("@Nome", NomeForIT)
        cmdIT.Parameters.AddWithValue("@Via", ViaIT)
        cmdIT.Parameters.AddWithValue("@N", NIT)
        cmdIT.Parameters.AddWithValue("@CAP", CapIT)
        cmdIT.Parameters.AddWithValue("@Citta", CittàIT)
        cmdIT.Parameters.AddWithValue("@Stato", StatoIT)
        cmdIT.Parameters.AddWithValue("@Piva", PIVAIT)
        cmdIT.Parameters.AddWithValue("@CF", CFIT)
        cmdIT.Parameters.AddWithValue("@Reg", REGIT)
        cmdIT.Parameters.AddWithValue("@Logo", LogoIT)
        da2MySQLIT = cmdIT.ExecuteScalar

        Dim Scel As String
        Scel = ""

        ' Scel chooses the customer source: the CLIENTE entry at the selected combo index, but
        ' only when Immediata is 0 and an item is selected, and "0" otherwise. Button2 sets
        ' Immediata to 1 before calling, so from that button Scel is always "0".
        If Immediata = 0 And ComboBox1.SelectedIndex <> -1 Then
            Scel = CLIENTE(ComboBox1.SelectedIndex)
        Else
            Scel = 0
        End If

        Dim cmd3MySQL As MySqlCommand
        Dim ris2MySQL As MySqlDataReader
        Dim query1MySQL As String
        ' A count of exactly one Fornitori row for this ID means the customer is copied from that
        ' table. Any other count falls through to the text boxes.
        query1MySQL = "SELECT count(*) FROM Fornitori WHERE ID=@ID"
        cmd3MySQL = New MySqlCommand(query1MySQL, objConnection)
        cmd3MySQL.Parameters.AddWithValue("@ID", Scel)
        ris2MySQL = cmd3MySQL.ExecuteReader
        ris2MySQL.Read()
        Dim IDDest As Integer
        IDDest = ris2MySQL.Item(0)
        ris2MySQL.Close()

        If IDDest = 1 Then

            query = "SELECT * FROM Fornitori WHERE ID=@ID"
            Dim cmd6MySQL As MySqlCommand
            Dim ris5MySQL As MySqlDataReader
            cmd6MySQL = New MySqlCommand(query, objConnection)
            cmd6MySQL.Parameters.AddWithValue("@ID", Scel)
            ris5MySQL = cmd6MySQL.ExecuteReader
            ris5MySQL.Read()

            Dim NomeFor As String
            Dim cmdMySQL As MySqlCommand
            Dim da2MySQL As MySqlDataAdapter
            Dim Cognome As String
            Dim Nome As String
            Dim Via As String
            Dim N As String
            Dim Cap As String
            Dim Città As String
            Dim Stato As String
            Dim PIVA As String
            Dim CF As String
            Dim REG As String

            ' Fornitori columns are read by ordinal and not in order. For example, the city is at
            ' 7, the street at 8, the VAT number at 17, and ordinal 31 is saved as Provincia.
            NomeFor = ris5MySQL.Item(1).ToString()
            Cognome = ris5MySQL.Item(2).ToString()
            Nome = ris5MySQL.Item(3).ToString()
            Via = ris5MySQL.Item(8).ToString()
            N = ris5MySQL.Item(9).ToString()
            Cap = ris5MySQL.Item(10).ToString()
            Città = ris5MySQL.Item(7).ToString()
            PIVA = ris5MySQL.Item(17).ToString()
            CF = ris5MySQL.Item(4).ToString()
            REG = ris5MySQL.Item(31).ToString()
            Stato = ris5MySQL.Item(11).ToString()

            ris5MySQL.Close()
            ' Inside this block Immediata is a local variable that hides the form field. The
            ' assignments here don't change the field that is tested elsewhere in this function.
            Dim Immediata As Object
            Immediata = ""

            If RadioButton1.Checked = True Then
                Immediata = "R"
            Else
                Immediata = "CN"
            End If

            query = "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@Fattura,@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"
            cmdMySQL = New MySqlCommand(query, objConnection)
            cmdMySQL.Parameters.AddWithValue("@Fattura", Fattura)
            cmdMySQL.Parameters.AddWithValue("@RagSociale", NomeFor)
            cmdMySQL.Parameters.AddWithValue("@Cognome", Cognome)
            cmdMySQL.Parameters.AddWithValue("@Nome", Nome)
            cmdMySQL.Parameters.AddWithValue("@Via", Via)
            cmdMySQL.Parameters.AddWithValue("@N", N)
            cmdMySQL.Parameters.AddWithValue("@CAP", Cap)
            cmdMySQL.Parameters.AddWithValue("@Citta", Città)
            cmdMySQL.Parameters.AddWithValue("@Piva", PIVA)
            cmdMySQL.Parameters.AddWithValue("@CF", CF)
            cmdMySQL.Parameters.AddWithValue("@Stato", Stato)
            cmdMySQL.Parameters.AddWithValue("@Provincia", REG)
            cmdMySQL.Parameters.AddWithValue("@Intestazione", Immediata)
            da2MySQL = cmdMySQL.ExecuteScalar



            ' The jump skips the insert built from the text boxes, so each DDT gets a single
            ' ClienteDDT row.
            GoTo 15
        End If

        ' This point is reached when no single Fornitori row matched. Scel is compared to 0 as a
        ' number, so the warning appears whenever Scel is "0", which includes every call from
        ' Button2.
        If Scel = 0 Then

            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
        End If

        Dim Immediata1 As Object
        Immediata1 = ""


        ' Intestazione is "R" when RadioButton1 is checked. Otherwise it is "CN", unless Immediata
        ' is 1 and TextBox20 is filled: with RadioButton1 unchecked, Immediata 1 and a company
        ' name typed, it becomes "R".
        If RadioButton1.Checked = True Then
            Immediata1 = "R"
        Else
            Immediata1 = "CN"
            If Immediata = 1 And TextBox20.Text <> "" Then
                Immediata1 = "R"
            End If
        End If


        query = "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@Fattura,@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"
        cmd1 = New MySqlCommand(query, objConnection)
        cmd1.Parameters.AddWithValue("@Fattura", Fattura)
        cmd1.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
        cmd1.Parameters.AddWithValue("@Cognome", TextBox19.Text)
        cmd1.Parameters.AddWithValue("@Nome", TextBox21.Text)
        cmd1.Parameters.AddWithValue("@Via", TextBox4.Text)
        cmd1.Parameters.AddWithValue("@N", TextBox5.Text)
        cmd1.Parameters.AddWithValue("@CAP", TextBox7.Text)
        cmd1.Parameters.AddWithValue("@Citta", TextBox3.Text)
        cmd1.Parameters.AddWithValue("@Piva", TextBox8.Text)
        cmd1.Parameters.AddWithValue("@CF", TextBox9.Text)
        cmd1.Parameters.AddWithValue("@Stato", TextBox18.Text)
        cmd1.Parameters.AddWithValue("@Provincia", TextBox22.Text)
        cmd1.Parameters.AddWithValue("@Intestazione", Immediata1)
        da1 = cmd1.ExecuteScalar


15:

        ' Each grid row becomes one ContenutoDDT row under Fattura. The variable names don't match
        ' the columns: sconto holds the quantity (cell 1), Pagamento the unit price (cell 4), NPAG
        ' the discount (cell 7), NOTE the unit (cell 0) and NOTE1 the code (cell 2). A cell whose
        ' Value is Nothing makes ToString fail, which sends control to errore after the earlier
        ' rows have been saved.
        For indice = 0 To DataGridView1.RowCount - 1

            descrizione = DataGridView1.Rows(indice).Cells(3).Value
            NOTE = DataGridView1.Rows(indice).Cells(0).Value
            ' Commas become dots so the number reaches MySQL in dot form, so "2,5" becomes "2.5".
            sconto = DataGridView1.Rows(indice).Cells(1).Value.ToString.Replace(",", ".")
            NOTE1 = DataGridView1.Rows(indice).Cells(2).Value
            Pagamento = DataGridView1.Rows(indice).Cells(4).Value.ToString.Replace(",", ".")
            Pagamento2 = DataGridView1.Rows(indice).Cells(6).Value
            NPAG = DataGridView1.Rows(indice).Cells(7).Value.ToString.Replace(",", ".")

            If Pagamento2 = "4" Then
                nI = 0.04
            End If


            If Pagamento2 = "10" Then
                nI = 0.1
            End If


            If Pagamento2 = "20" Then
                nI = 0.2
            End If

            If Pagamento2 = "Esente" Then
                nI = 0
            End If


            ' The rate is cell 6 divided by 100: "10" gives 0.1 and "4" gives 0.04. A non-numeric
            ' value such as "Esente" raises a conversion error here.
            nI = DataGridView1.Rows(indice).Cells(6).Value / 100
            Dim nic As String
            ' Converting the Double to a String uses the current culture. Under a comma culture
            ' 0.1 becomes "0,1", and the Replace below turns it into "0.1".
            nic = nI
            nic = nic.Replace(",", ".")

            query = "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE)"
            cmd2 = New MySqlCommand(query, objConnection)
            cmd2.Parameters.AddWithValue("@Fattura", Fattura)
            cmd2.Parameters.AddWithValue("@Descrizione", descrizione)
            cmd2.Parameters.AddWithValue("@Un", NOTE)
            cmd2.Parameters.AddWithValue("@Quantita", sconto)
            cmd2.Parameters.AddWithValue("@PrezzoUni", Pagamento)
            cmd2.Parameters.AddWithValue("@AliquotaIVA", nic)
            cmd2.Parameters.AddWithValue("@Sconto", NPAG)
            cmd2.Parameters.AddWithValue("@CODICE", NOTE1)
            da = cmd2.ExecuteScalar

        Next

        Dim cmd5MySQL As MySqlCommand
        Dim Rs1MySQL As MySqlDataReader
        Dim Fattura1 As Integer
        ' Fattura1 is the highest ID in DDT, which is read again here and is not the Fattura value
        ' read after the insert.
        query = "SELECT max(ID) FROM DDT"
        cmd5MySQL = New MySqlCommand(query, objConnection)
        Rs1MySQL = cmd5MySQL.ExecuteReader
        Rs1MySQL.Read()
        Fattura1 = Rs1MySQL.Item(0)
        Rs1MySQL.Close()

        Dim ID As String
        Dim IND As String
        Dim Inizio As String
        Dim seriale As String

        ID = TextBox23.Text
        IND = TextBox24.Text
        Inizio = TextBox25.Text
        seriale = TextBox26.Text
        ' The picker's date goes through Principale.DataMySql with "D", the same helper the log
        ' entry uses.
        DataMySql = DateTimePicker1.Value
        DataF = Principale.DataMySql(DataMySql.Date, "D")


        Dim cmd9MySQL As MySqlCommand
        Dim da4MySQL As MySqlDataAdapter

        query = "INSERT INTO Table02 (CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,Data01) VALUES (@CampoA1,@CampoA2,@CampoA3,@CampoA4,@CampoA5,@Data01)"
        cmd9MySQL = New MySqlCommand(query, objConnection)
        cmd9MySQL.Parameters.AddWithValue("@CampoA1", Fattura1)
        cmd9MySQL.Parameters.AddWithValue("@CampoA2", ID)
        cmd9MySQL.Parameters.AddWithValue("@CampoA3", seriale)
        cmd9MySQL.Parameters.AddWithValue("@CampoA4", Inizio)
        cmd9MySQL.Parameters.AddWithValue("@CampoA5", IND)
        cmd9MySQL.Parameters.AddWithValue("@Data01", DataF)
        da4MySQL = cmd9MySQL.ExecuteScalar


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmd1MySQL As MySqlCommand
        Dim da1MySQL As MySqlDataAdapter
        Dim UTE As String

        UTE = Principale.TextBox6.Text

        query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"


        cmd1MySQL = New MySqlCommand(query, objConnection)
        cmd1MySQL.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' Ora joins the date with hour, minute and second without zero padding, so 9:05:03 is
        ' stored as "9:5:3".
        cmd1MySQL.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        cmd1MySQL.Parameters.AddWithValue("@Testo", "Emessa la Fattura N°" & TextBox1.Text & " del " & TextBox2.Text)
        cmd1MySQL.Parameters.AddWithValue("@Utente", UTE)
        da1MySQL = cmd1MySQL.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Resetting the field means a later call takes the customer from the combo, unless Button2
        ' sets Immediata to 1 again.
        Immediata = 0
        ' The function is set to True only here. The error path leaves the default False.
        emettifattura = True

        Exit Function


errore:


        ' The user gets the error number and the form name. Then a line with unpadded
        ' day/month/year and hour:minute, the number, Err.Erl and the description is appended to
        ' Error.log in the application folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & "" _
                & Err.Number.ToString & " in Form " & Me.Name.ToString _
                & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


        End If

    End Function

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (8) and comma (44) get through, so a typed '.' or letter is
        ' dropped. Only keystrokes are filtered.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' A click clears the "0,00" placeholder so the user can type a value directly.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as TextBox15: the "0,00" placeholder is cleared on click.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as TextBox15: the "0,00" placeholder is cleared on click.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub zInsDDT_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' controlloDS runs when the form is first displayed.
        controlloDS()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Setting Immediata to 1 makes emettifattura take the customer from the text boxes rather
        ' than from the combo.
        Immediata = 1

        ' And binds tighter than Or. The DDT needs at least one grid row, a payment in ComboBox4,
        ' and either TextBox20 or both TextBox19 and TextBox21. With TextBox20 empty and only
        ' TextBox19 filled, the request is refused.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            ' On False the error has already been shown. The form is left as it was, so the user
            ' can retry.
            If Not emettifattura() Then Exit Sub
            MsgBox("DDT emesso")
            ' After saving, the order is: the print request first, then clearing the form,
            ' refilling the customer combo and fetching a new number.
            richiedistampa()

            cancellatutto()
            riempicomboclienti()
            numerofattura()

        Else

            MsgBox("Dati insufficienti per emettere il DDT!!!", MsgBoxStyle.Critical)
            Exit Sub


        End If
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim IMPORTO1 As Double
        Dim ALIQUOTA1 As Integer
        Dim Aliquota As String
        Dim IMPONI As Double

        ' The gross amount in TextBox12 becomes the net amount. For example, 122 at "20" gives
        ' 122/1.2 = 101.666…, shown as 101.67. An unmatched rate leaves ALIQUOTA1 at 0, so only
        ' rounding is applied. A non-numeric TextBox12 throws, because this handler has no error
        ' trap.
        IMPORTO1 = TextBox12.Text
        Aliquota = ComboBox3.Text

        Select Case Aliquota
            Case "Esente"
                ALIQUOTA1 = 0
            Case "4"
                ALIQUOTA1 = 4
            Case "10"
                ALIQUOTA1 = 10
            Case "20"
                ALIQUOTA1 = 20
        End Select

        IMPONI = IMPORTO1 / (1 + (ALIQUOTA1 / 100))
        Math.Round(IMPONI, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(IMPONI, 2, MidpointRounding.AwayFromZero)
        ' Disabling the button after one use keeps the same amount from being divided a second
        ' time.
        Button4.Enabled = False


    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zModFornitore.Show()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim sconto, imponibile, IVA, QT, imponibile1, iva3 As Double
        Dim Aliquota As String
        Dim ALIQ As Integer
        ' TextBox14 is read as a percentage and replaced by the discount amount. For price 50,
        ' quantity 3 and 10, that is 50*3/100*10 = 15.00.
        sconto = TextBox14.Text
        QT = TextBox10.Text
        imponibile = TextBox12.Text
        IVA = Math.Round(imponibile * QT / 100 * sconto, 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = IVA

        Aliquota = ComboBox3.Text
        Select Case Aliquota
            Case "Esente"
                ALIQ = 0
            Case "4"
                ALIQ = 4
            Case "10"
                ALIQ = 10
            Case "20"
                ALIQ = 20
        End Select
        ' The discount amount is compared with price × quantity, and Button5 is enabled only when
        ' the discount is no larger than that total. For example, 15 against 150 enables it.
        imponibile1 = TextBox14.Text * 1
        iva3 = (TextBox12.Text * 1) * TextBox10.Text
        If Not imponibile1 > iva3 Or imponibile1 = iva3 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Disabling the button stops the percentage step from running again on an amount that has
        ' already been converted.
        Button9.Enabled = False
    End Sub

End Class
