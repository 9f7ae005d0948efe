Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsPreventivo
    Inherits Form

    ''' <summary>
    ''' Set to 1 while Button2 issues a quote, and reset to 0 only when emettifattura reaches its
    ''' end without error.
    ''' </summary>
    Dim Immediata As Integer

    ''' <summary>
    ''' Writes a quote on objConnection: header, issuer, VAT rates, customer, line items, the
    ''' Table01 entry and the log row.
    ''' </summary>
    Private Sub emettifattura()
        ' Any failure jumps to ERR, and rows inserted before it are not removed here.
        On Error GoTo ERR
        Dim DATA As Date
        Dim FATTURA As Integer
        Dim ULTIMA As Integer
        Dim RAGSOCIALE As String
        Dim NUMEROV As String
        Dim CAP As String
        Dim CITTA As String
        Dim STATO As String
        Dim PROV As String
        Dim PIVA As String
        Dim CODICEF As String
        Dim CODICEFISCALE As Object
        Dim NOMEIP As String
        Dim REG As String
        Dim COGNOMET As String
        Dim RAGSOCIALET As String

        RAGSOCIALE = ""
        REG = ""
        NOMEIP = ""
        CODICEF = ""
        PIVA = ""
        STATO = ""
        PROV = ""
        CITTA = ""
        CAP = ""
        NUMEROV = ""
        Dim COMDF As OleDbCommand 'variabile di DEFINIZIONE COMMANDO
        Dim COMDC As OleDbCommand
        Dim COM3 As OleDbCommand
        Dim COM4 As OleDbCommand
        Dim COM5 As OleDbCommand
        Dim COM6 As OleDbCommand
        Dim COMQ As OleDbCommand
        Dim sql As String
        Dim DATAR As OleDbDataReader
        Dim TEMPO As OleDbDataReader
        Dim DATA2 As OleDbDataAdapter
        Dim ALMAX As Object
        Dim ANNO As Integer
        Dim NomeCliente As String
        Dim DATA1 As OleDbDataAdapter
        Dim GIORNO As Integer
        Dim MESE As Integer
        Dim CODICECLIENTE As OleDbDataReader
        Dim INTESTAZIONE As OleDbDataReader
        Dim INSERIMENTO As OleDbDataAdapter
        Dim COMTEMP As OleDbCommand
        Dim NUME As String
        Dim UNIT As String
        Dim DESC As String
        Dim IMPO As String
        Dim IVA As String
        Dim SCON As String
        Dim coda As String
        Dim COMMO1 As OleDbCommand
        Dim COMMO As OleDbCommand
        Dim INSERIMENTO2 As OleDbDataAdapter
        Dim INSERIMENTO3 As OleDbDataAdapter
        Dim COM2 As OleDbCommand
        Dim COM1 As OleDbCommand
        Dim ConvertImporto As Double
        Dim PREZ3 As String
        Dim CONTATORErighe As Integer

        Dim Comando As OleDbCommand

        Comando = New OleDbCommand
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Comando.Connection = objConnection
        numerofattura()
        ' Re-checked after numerofattura so the inserts below run on an open connection whatever
        ' state it leaves.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        ' Implicit conversion, so non-numeric text raises and jumps to ERR. TextBox2 is parsed as
        ' a date in the current culture.
        FATTURA = TextBox1.Text

        DATA = TextBox2.Text
        GIORNO = DATA.Day
        MESE = DATA.Month
        ANNO = DATA.Year

        ' Doubled for the SQL literal, then restored once the statement text is built.
        ComboBox4.Text = ComboBox4.Text.Replace("'", "''")
        sql = "INSERT INTO Preventivi (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) VALUES (" & FATTURA & "," & GIORNO & "," & MESE & "," & ANNO & ",'" & ComboBox4.Text & "','" & TextBox15.Text.Replace("'", "''") & "','" & TextBox16.Text.Replace("'", "''") & "','" & TextBox17.Text.Replace("'", "''") & "','" & ComboBox6.Text.Replace("'", "''") & "')"
        COMDF = New OleDbCommand(sql, objConnection)

        DATA1 = COMDF.ExecuteScalar

        ComboBox4.Text = ComboBox4.Text.Replace("''", "'")

        ' From here FATTURA holds the new row's ID, not the quote number, and every child table
        ' below is keyed by that ID. If two quotes share Numero and Anno, the first row read wins.
        sql = "SELECT ID FROM Preventivi WHERE Numero=" & FATTURA & " AND Anno=" & ANNO & ""
        COM1 = New OleDbCommand(sql, objConnection)

        DATAR = COM1.ExecuteReader
        DATAR.Read()
        FATTURA = DATAR.Item(0)
        DATAR.Close()

        ' INTESTAZIONE DATI

        sql = "SELECT count(*) FROM Datipreventivi"
        COM3 = New OleDbCommand(sql, objConnection)

        TEMPO = COM3.ExecuteReader
        TEMPO.Read()
        ALMAX = TEMPO.Item(0)

        TEMPO.Close()
        ' Issuer details are copied only when Datipreventivi holds exactly one row; otherwise the
        ' empty strings set above go into IntestazionePreventivi. Item positions 1 to 10 feed Nome
        ' through Logo in order.
        If ALMAX = 1 Then
            sql = "SELECT * FROM Datipreventivi"
            COM5 = New OleDbCommand(sql, objConnection)

            DATAR = COM5.ExecuteReader
            DATAR.Read()
            RAGSOCIALE = DATAR.Item(1).ToString
            REG = DATAR.Item(2).ToString
            NOMEIP = DATAR.Item(3).ToString
            CODICEF = DATAR.Item(4).ToString
            PIVA = DATAR.Item(5).ToString
            STATO = DATAR.Item(6).ToString
            PROV = DATAR.Item(7).ToString
            CITTA = DATAR.Item(8).ToString
            CAP = DATAR.Item(9).ToString
            NUMEROV = DATAR.Item(10).ToString
            RAGSOCIALE = RAGSOCIALE.Replace("'", "''")
            REG = REG.Replace("'", "''")
            NOMEIP = NOMEIP.Replace("'", "''")
            CODICEF = CODICEF.Replace("'", "''")
            PIVA = PIVA.Replace("'", "''")
            STATO = STATO.Replace("'", "''")
            PROV = PROV.Replace("'", "''")
            CITTA = CITTA.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            NUMEROV = NUMEROV.Replace("'", "''")
            DATAR.Close()
        End If

        sql = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & FATTURA & ",'" & RAGSOCIALE & "','" & REG & "','" & NOMEIP & "','" & CODICEF & "','" & PIVA & "','" & STATO & "','" & PROV & "','" & CITTA & "','" & CAP & "','" & NUMEROV & "')"
        COMDC = New OleDbCommand(sql, objConnection)
        INSERIMENTO2 = COMDC.ExecuteScalar

        sql = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,?,?,?,?)"
        COMMO1 = New OleDbCommand(sql, objConnection)
        COMMO1.Parameters.AddWithValue("@IDFattura", FATTURA)
        ' Rates parse with the invariant culture, so "22.5" gives 22.5 but "22,5" gives 225, the
        ' comma being read as a thousands separator.
        COMMO1.Parameters.AddWithValue("@IVA1", Double.Parse(Principale.IVA1.Text, System.Globalization.CultureInfo.InvariantCulture))
        COMMO1.Parameters.AddWithValue("@IVA2", Double.Parse(Principale.IVA2.Text, System.Globalization.CultureInfo.InvariantCulture))
        COMMO1.Parameters.AddWithValue("@IVA3", Double.Parse(Principale.IVA3.Text, System.Globalization.CultureInfo.InvariantCulture))
        COMMO1.Parameters.AddWithValue("@IVA4", Double.Parse(Principale.IVA4.Text, System.Globalization.CultureInfo.InvariantCulture))

        INSERIMENTO3 = COMMO1.ExecuteScalar

        'STO INSERENDO IL CODICE CLIENTE
        Dim Selezionato As String
        Selezionato = ""
        ' CLIENTE is index-aligned with ComboBox1, so a selection index of -1 raises and jumps to
        ' ERR.
        If Immediata = 0 Then
            'prendo il codice cliente corrispondente al combobox selezionato
            Selezionato = CLIENTE(ComboBox1.SelectedIndex)

        Else
            ' 0 stands for no address-book customer; the count below then decides which branch
            ' runs.
            Selezionato = 0
        End If

        'controllo se il cliente è stato trovato(potrà essere stato rimosso dalla rubrica)
        sql = "SELECT count(*) FROM Anagrafica WHERE ID=" & Selezionato & ""
        COM2 = New OleDbCommand(sql, objConnection)

        CODICECLIENTE = COM2.ExecuteReader
        CODICECLIENTE.Read()

        ' Only exactly one match uses the stored record; zero matches falls back to the values on
        ' the form.
        If CODICECLIENTE.Item(0) = 1 Then
            'il cliente è stato trovato
            'estraggo i dati del cliente corrispondente a "Selezionato"
            sql = "SELECT * FROM Anagrafica WHERE ID=" & Selezionato & ""
            COM1 = New OleDbCommand(sql, objConnection)

            INTESTAZIONE = COM1.ExecuteReader
            INTESTAZIONE.Read()

            ' Anagrafica is read by column position, so changing its column order shifts every
            ' field below.
            RAGSOCIALET = INTESTAZIONE.Item(1).ToString
            COGNOMET = INTESTAZIONE.Item(2).ToString
            RAGSOCIALE = INTESTAZIONE.Item(3).ToString

            REG = INTESTAZIONE.Item(8).ToString
            NOMEIP = INTESTAZIONE.Item(9).ToString
            CODICEF = INTESTAZIONE.Item(10).ToString
            PIVA = INTESTAZIONE.Item(7).ToString
            PROV = INTESTAZIONE.Item(17).ToString
            CITTA = INTESTAZIONE.Item(4).ToString
            CODICEFISCALE = INTESTAZIONE.Item(31).ToString
            STATO = INTESTAZIONE.Item(11).ToString
            RAGSOCIALE = RAGSOCIALE.Replace("'", "''")
            RAGSOCIALET = RAGSOCIALET.Replace("'", "''")
            COGNOMET = COGNOMET.Replace("'", "''")
            REG = REG.Replace("'", "''")
            NOMEIP = NOMEIP.Replace("'", "''")
            CODICEF = CODICEF.Replace("'", "''")
            PIVA = PIVA.Replace("'", "''")
            PROV = PROV.Replace("'", "''")
            CITTA = CITTA.Replace("'", "''")

            CODICEFISCALE = CODICEFISCALE.Replace("'", "''")

            STATO = STATO.Replace("'", "''")
            INTESTAZIONE.Close()

            Dim TD As Object
            TD = ""
            If RadioButton1.Checked = True Then
                TD = "R"
            Else
                TD = "CN"
                ' Only in this branch does an immediate quote with TextBox20 filled switch to "R".
                If Immediata = 1 And TextBox20.Text <> "" Then TD = "R"
            End If

            sql = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & FATTURA & ",'" & RAGSOCIALET & "','" & COGNOMET & "','" & RAGSOCIALE & "','" & REG & "','" & NOMEIP & "','" & CODICEF & "','" & PIVA & "','" & PROV & "','" & CITTA & "','" & STATO & "','" & CODICEFISCALE & "','" & TD & "')"
            COMMO = New OleDbCommand(sql, objConnection)
            INSERIMENTO = COMMO.ExecuteScalar

        Else
            'non ho trovato il nome
            If Selezionato = 0 Then
                MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

            End If

            ' Quotes are doubled in the controls themselves and undone after the insert. An error
            ' in between skips the undo, and the boxes keep the doubled quotes.
            ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
            TextBox8.Text = TextBox8.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            TextBox4.Text = TextBox4.Text.Replace("'", "''")
            TextBox5.Text = TextBox5.Text.Replace("'", "''")
            TextBox6.Text = TextBox6.Text.Replace("'", "''")
            TextBox7.Text = TextBox7.Text.Replace("'", "''")
            TextBox9.Text = TextBox9.Text.Replace("'", "''")
            TextBox20.Text = TextBox20.Text.Replace("'", "''")
            TextBox19.Text = TextBox19.Text.Replace("'", "''")
            TextBox21.Text = TextBox21.Text.Replace("'", "''")
            TextBox22.Text = TextBox22.Text.Replace("'", "''")
            TextBox18.Text = TextBox18.Text.Replace("'", "''")

            Dim TD As Object
            TD = ""
            If RadioButton1.Checked = True Then
                TD = "R"
            Else
                TD = "CN"
            End If

            sql = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & FATTURA & ",'" & TextBox20.Text & "','" & TextBox19.Text & "','" & TextBox21.Text & "','" & TextBox4.Text & "','" & TextBox5.Text & "','" & TextBox7.Text & "','" & TextBox3.Text & "','" & TextBox8.Text & "','" & TextBox9.Text & "','" & TextBox18.Text & "','" & TextBox22.Text & "','" & TD & "')"
            COMQ = New OleDbCommand(sql, objConnection)
            INSERIMENTO = COMQ.ExecuteScalar

            ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
            TextBox8.Text = TextBox8.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            TextBox4.Text = TextBox4.Text.Replace("''", "'")
            TextBox5.Text = TextBox5.Text.Replace("''", "'")
            TextBox6.Text = TextBox6.Text.Replace("''", "'")
            TextBox7.Text = TextBox7.Text.Replace("''", "'")
            TextBox9.Text = TextBox9.Text.Replace("''", "'")
            TextBox20.Text = TextBox20.Text.Replace("''", "'")
            TextBox19.Text = TextBox19.Text.Replace("''", "'")
            TextBox21.Text = TextBox21.Text.Replace("''", "'")
            TextBox22.Text = TextBox22.Text.Replace("''", "'")
            TextBox18.Text = TextBox18.Text.Replace("''", "'")

        End If

        ' Each grid row becomes one ContenutoPreventivo row. An empty cell gives Nothing, and the
        ' Replace calls then raise and jump to ERR.
        For CONTATORErighe = 0 To DataGridView1.RowCount - 1

            'inserisco il contenuto della fattura
            DESC = DataGridView1.Rows(CONTATORErighe).Cells(3).Value
            coda = DataGridView1.Rows(CONTATORErighe).Cells(0).Value
            UNIT = DataGridView1.Rows(CONTATORErighe).Cells(1).Value
            NUME = DataGridView1.Rows(CONTATORErighe).Cells(2).Value
            PREZ3 = DataGridView1.Rows(CONTATORErighe).Cells(4).Value
            IVA = DataGridView1.Rows(CONTATORErighe).Cells(9).Value
            IMPO = DataGridView1.Rows(CONTATORErighe).Cells(6).Value
            SCON = DataGridView1.Rows(CONTATORErighe).Cells(7).Value

            DESC = DESC.Replace("'", "''")

            ' Cell 6 is divided by 100, e.g. 1250 becomes 12.5, and is concatenated with the
            ' current culture's decimal separator.
            ConvertImporto = (DataGridView1.Rows(CONTATORErighe).Cells(6).Value) / 100
            coda = coda.Replace("'", "''")

            ' Values go in by position: cell 0 to Un, 1 to Quantità, 4 to PrezzoUni, 6/100 to
            ' AliquotaIVA, 7 to Sconto, 2 to CODICE, 9 to Prez3. Keep both lists in step.
            sql = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & FATTURA & ",'" & DESC & "','" & coda & "','" & Replace(UNIT, "'", "''") & "','" & Replace(PREZ3, "'", "''") & "','" & ConvertImporto & "','" & Replace(SCON, "'", "''") & "','" & Replace(NUME, "'", "''") & "','" & Replace(IVA, "'", "''") & "')"
            COMTEMP = New OleDbCommand(sql, objConnection)
            INSERIMENTO = COMTEMP.ExecuteScalar
        Next

        ' max(ID) matches FATTURA only if no other quote was inserted in between.
        sql = "SELECT max(ID) FROM Preventivi"
        COM4 = New OleDbCommand(sql, objConnection)

        DATAR = COM4.ExecuteReader
        DATAR.Read()
        ULTIMA = DATAR.Item(0)
        DATAR.Close()

        NomeCliente = TextBox23.Text
        NomeCliente = NomeCliente.ToString.Replace("'", "''")

        sql = "INSERT INTO Table01 (CampoA5,CampoA6) VALUES ('" & ULTIMA & "','" & NomeCliente & "')"
        COMDF = New OleDbCommand(sql, objConnection)

        DATA1 = COMDF.ExecuteScalar 'INSERIMENTO DATI NELLA TABELLA INTERNO ULTIME FATTURE

        If ComboBox6.Visible = True Then

            'INSERISCO I TRASPORTI

            Dim MODPAG As String
            Dim VZRVFG As String

            MODPAG = ""
            VZRVFG = ""

            MODPAG = ComboBox6.Text.Replace("'", "''")

            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("’", "''") 'aggiunto perche visual sostituisce l' con ’
            VZRVFG = TextBox13.Text

            TextBox13.Text = TextBox13.Text.Replace("''", "'")

        End If

        'qui metto i dati dell'operazione nel file log
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim CA As String = Principale.TextBox6.Text

        CA = CA.Replace("'", "''")
        ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Emessa il Preventivo N°" & TextBox1.Text.Replace("'", "''") & " del " & TextBox2.Text.Replace("'", "''") & "','" & CA & "');"
        COM6 = New OleDbCommand(sql, objConnection)
        DATA2 = COM6.ExecuteScalar

        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
        CODICECLIENTE.Close()

        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
        'Close previous connection to be able to open a new one.

        Immediata = 0

' Reached on success too; Err.Number is then 0 and nothing is reported.
ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Err.Erl is 0 here because the source carries no line numbers.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If


    End Sub


    ''' <summary>
    ''' Lets through digits, backspace (8) and comma (44), so decimals are typed with a comma.
    ''' Pasted text does not pass through here.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub


    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub InsFattura_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        controlloDS()
    End Sub

    ''' <summary>
    ''' Immediata is set before validation and stays 1 if the data are rejected.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Immediata = 1
        ' And binds tighter than Or, so the test passes with grid rows, a payment term, and either
        ' TextBox20 filled or both TextBox19 and TextBox21 filled.
        If (DataGridView1.RowCount > 0) And (TextBox20.Text <> "" Or Not (TextBox19.Text = "") And (Not TextBox21.Text = "")) And ComboBox4.Text <> "" Then


            ' emettifattura reports its own errors and returns normally, so the message, print
            ' request and clearing below run either way.
            emettifattura()
            MsgBox("Preventivo emesso", MsgBoxStyle.OkOnly)
            richiedistampa()

            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere il Preventivo!!!", MsgBoxStyle.Critical)
        End If
    End Sub


    ''' <summary>
    ''' Turns a VAT-inclusive price into a net one with v = c / (1 + i/100), e.g. 122 at 22 gives
    ''' 100.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim c As Double
        Dim i As Integer
        Dim v As Double
        ' Converted in the current culture; non-numeric text raises.
        c = TextBox12.Text
        Select Case Me.ComboBox3.Text
            Case Principale.IVA1.Text
                ' i is Integer, so a fractional rate is rounded before use. The first matching
                ' Case wins, and if none matches, i stays 0 and the price is unchanged.
                i = Principale.IVA1.Text
            Case Principale.IVA2.Text
                i = Principale.IVA2.Text
            Case Principale.IVA3.Text
                i = Principale.IVA3.Text
            Case Principale.IVA4.Text
                i = Principale.IVA4.Text
        End Select
        v = c / (1 + i / 100)
        Math.Round(v, 2, MidpointRounding.AwayFromZero)
        ' Shown to three decimals, e.g. 100 at 22 gives 81.967.
        TextBox12.Text = Math.Round(v, 3, MidpointRounding.AwayFromZero)
        ' Disabled after one conversion, since a second press would divide the already net price
        ' again.
        Button4.Enabled = False

    End Sub

End Class
