' Issues a quote and keeps the quote form's inputs in shape. emettifattura writes the quote
' through the shared objConnection in a fixed order. The Preventivi row goes in first, and its ID
' is read back into FATTV. That ID then keys the header, VAT rates, client, line rows, payment
' note and operation log that follow. Button2 and Button6 call it, and only when it returns True
' do they print, clear the form, and call riempicomboclienti and numerofattura. Immediata, set by
' Button2, picks where the client data come from. The key filters and the Button4 and Button9
' helpers adjust prices before rows are added, and the Shown event checks for company header data.
Imports System.IO
Imports System.Data.OleDb


Partial Public Class InsPreventivo
    Inherits Form

    ' Emette il Preventivo ed inserisce i dati nel Database. True once all is saved; False after an
    ' error, which has been shown and logged.
    Private Function emettifattura() As Boolean
        ' Every failure jumps to Error_Handler and leaves the function at its default False.
        ' Statements run one by one with no transaction, so rows inserted before the failure stay
        ' in the database.
        On Error GoTo Error_Handler
        Dim NUMERO1 As String
        Dim PREZU As Double
        Dim nuova As OleDbCommand
        Dim DESCRIZIONE As String
        Dim CODICE As String
        Dim UNI As String
        Dim sconto_totale As String
        Dim prezz3 As String
        Dim iva_totale As String
        Dim iva_codice As String
        Dim datazione As Date
        Dim RIGAcontenuto As OleDbCommand
        Dim DATABASE As OleDbDataReader
        Dim comand As OleDbCommand
        Dim comand3 As OleDbCommand
        Dim comand2 As OleDbCommand
        Dim comand4 As OleDbCommand
        Dim comand5 As OleDbCommand
        Dim comand6 As OleDbCommand
        Dim comand8 As OleDbCommand
        Dim daa As OleDbDataAdapter
        Dim reader As OleDbDataReader
        Dim rea As OleDbCommand
        Dim esito As OleDbDataAdapter
        Dim NRF As String
        Dim FATTV As Integer
        Dim NDTU As OleDbDataAdapter
        Dim ssql As String
        Dim contare As Object
        Dim NOMEINT As String
        Dim comando As OleDbCommand
        Dim Invia As OleDbDataAdapter
        Dim GIORNO1 As Integer
        Dim MESE1 As Integer
        Dim ANNO1 As Integer
        Dim intesta As OleDbDataReader
        Dim INTEST As OleDbDataReader
        Dim data1 As Object
        Dim assegno As OleDbDataAdapter
        Dim TABUL As String
        Dim TERM2 As String
        Dim Data5 As String
        Dim CAP As String
        Dim PROV As String
        Dim RAG As String
        Dim PRE4 As String
        Dim FAX1 As String
        Dim LIVE1 As String
        Dim PREUNI As Object
        NOMEINT = "" ' 1
        UNI = "" ' 3
        TABUL = "" ' 4
        TERM2 = "" '5
        Data5 = "" '6
        CAP = "" '7
        PROV = "" '8
        RAG = "" '9
        PRE4 = "" '10
        FAX1 = "" '11
        comand = New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        comand.Connection = objConnection
        Call numerofattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' Both conversions are implicit and use the current culture. A non-numeric number or an
        ' unreadable date raises an error here, before anything is written.
        FATTV = TextBox1.Text
        datazione = TextBox2.Text
        GIORNO1 = datazione.Day
        MESE1 = datazione.Month
        ANNO1 = datazione.Year

        'REGISTRA IL PREVENTIVO +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ssql = "INSERT INTO Preventivi (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) VALUES (?,?,?,?,?,?,?,?,?)"
        nuova = New OleDbCommand(ssql, objConnection)
        nuova.Parameters.AddWithValue("@Numero", FATTV)
        nuova.Parameters.AddWithValue("@Giorno", GIORNO1)
        nuova.Parameters.AddWithValue("@Mese", MESE1)
        nuova.Parameters.AddWithValue("@Anno", ANNO1)
        nuova.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        nuova.Parameters.AddWithValue("@ST", TextBox15.Text)
        nuova.Parameters.AddWithValue("@SIN", TextBox16.Text)
        nuova.Parameters.AddWithValue("@SIM", TextBox17.Text)
        nuova.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        ' OLE DB binds the ? placeholders by position, so the parameters must be added in the
        ' order of the column list.
        daa = nuova.ExecuteScalar()
        ' The new row's ID is looked up by number and year, and from here on FATTV holds that ID,
        ' not the quote number. If several rows match, the first one read is used; if none
        ' matches, reader(0) raises an error.
        ssql = "SELECT ID FROM Preventivi WHERE Numero=? AND Anno=?"
        comand4 = New OleDbCommand(ssql, objConnection)
        comand4.Parameters.AddWithValue("@Numero", FATTV)
        comand4.Parameters.AddWithValue("@Anno", ANNO1)
        reader = comand4.ExecuteReader()
        reader.Read()
        FATTV = reader(0)
        reader.Close()

        ' Header data are copied only when Datipreventivi has exactly one row. With zero or
        ' several rows the fields stay empty strings, and an empty header row is still written
        ' below.
        ssql = "SELECT count(*) FROM Datipreventivi"
        comand6 = New OleDbCommand(ssql, objConnection)
        DATABASE = comand6.ExecuteReader()
        DATABASE.Read()
        contare = DATABASE(0)
        DATABASE.Close()

        ' Prende i parametri dell'Intestazione per inserirli nel Preventivo

        If contare = 1 Then
            ssql = "SELECT * FROM Datipreventivi"
            comand2 = New OleDbCommand(ssql, objConnection)
            intesta = comand2.ExecuteReader()

            intesta.Read()
            ' Fields are taken by position from SELECT *, so Datipreventivi columns 1 to 10 fill
            ' the ten text values of the header insert in the same order.
            NOMEINT = intesta(1).ToString
            UNI = intesta(2).ToString
            TABUL = intesta(3).ToString
            TERM2 = intesta(4).ToString
            Data5 = intesta(5).ToString
            CAP = intesta(6).ToString
            PROV = intesta(7).ToString
            RAG = intesta(8).ToString
            PRE4 = intesta(9).ToString
            FAX1 = intesta(10).ToString

            ' Single quotes are doubled because these values are spliced into SQL text between
            ' quotes; l'ufficio becomes l''ufficio.
            NOMEINT = NOMEINT.Replace("'", "''")
            UNI = UNI.Replace("'", "''")
            TABUL = TABUL.Replace("'", "''")
            TERM2 = TERM2.Replace("'", "''")
            Data5 = Data5.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            PROV = PROV.Replace("'", "''")
            RAG = RAG.Replace("'", "''")
            PRE4 = PRE4.Replace("'", "''")
            FAX1 = FAX1.Replace("'", "''")
            intesta.Close()
        End If

        ' FATTV is an Integer here, so it goes in unquoted, as a number.
        ssql = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & FATTV & ",'" & NOMEINT & "','" & UNI & "','" & TABUL & "','" & TERM2 & "','" & Data5 & "','" & CAP & "','" & PROV & "','" & RAG & "','" & PRE4 & "','" & FAX1 & "')"
        rea = New OleDbCommand(ssql, objConnection)
        esito = rea.ExecuteScalar()

        'REGISTRA LE IVA +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ssql = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,?,?,?,?)"
        comand8 = New OleDbCommand(ssql, objConnection)
        comand8.Parameters.AddWithValue("@IDFattura", FATTV)
        ' CDbl parses with the current culture, so 22 or 4,5 converts, while a non-numeric rate
        ' text sends control to the error handler.
        comand8.Parameters.AddWithValue("@IVA1", CDbl(Principale.IVA1.Text))
        comand8.Parameters.AddWithValue("@IVA2", CDbl(Principale.IVA2.Text))
        comand8.Parameters.AddWithValue("@IVA3", CDbl(Principale.IVA3.Text))
        comand8.Parameters.AddWithValue("@IVA4", CDbl(Principale.IVA4.Text))
        NDTU = comand8.ExecuteScalar()
        'CONTROLLA SE VA VERSO UN CLIENTE ANAGRAFICO O NON ANAGRAFICO
        Dim codcliente As String = ""
        ' The client is looked up through CLIENTE only when Immediata is 0 and an entry is picked
        ' in ComboBox1. Otherwise codcliente becomes "0", which normally leads to the typed form
        ' data being used.
        If Immediata = 0 And ComboBox1.SelectedIndex <> -1 Then
            codcliente = CLIENTE(ComboBox1.SelectedIndex)
        Else
            codcliente = 0
        End If

        ' codcliente is spliced in unquoted, so it must be numeric text. The INTEST reader stays
        ' open until near the end of the function.
        ssql = "SELECT count(*) FROM Anagrafica WHERE ID=" & codcliente & ""
        comand3 = New OleDbCommand(ssql, objConnection)
        INTEST = comand3.ExecuteReader()
        INTEST.Read()

        ' Exactly one matching Anagrafica row selects the stored client data. Zero rows, from a
        ' removed client or codcliente 0, falls through to the form data.
        If INTEST(0) = 1 Then
            ssql = "SELECT * FROM Anagrafica WHERE ID=" & codcliente & ""
            comand = New OleDbCommand(ssql, objConnection)
            intesta = comand.ExecuteReader()
            intesta.Read()
            LIVE1 = intesta(1).ToString
            NRF = intesta(2).ToString
            NOMEINT = intesta(3).ToString
            UNI = intesta(8).ToString
            TABUL = intesta(9).ToString
            TERM2 = intesta(10).ToString
            Data5 = intesta(7).ToString
            PROV = intesta(17).ToString
            RAG = intesta(4).ToString
            PREUNI = intesta(31).ToString
            CAP = intesta(11).ToString
            ' Aggiornato START==========================================================================================================
            NOMEINT = NOMEINT.Replace("'", "''")
            LIVE1 = LIVE1.Replace("'", "''")
            NRF = NRF.Replace("'", "''")
            UNI = UNI.Replace("'", "''")
            TABUL = TABUL.Replace("'", "''")
            TERM2 = TERM2.Replace("'", "''")
            Data5 = Data5.Replace("'", "''")
            PROV = PROV.Replace("'", "''")
            RAG = RAG.Replace("'", "''")
            PREUNI = PREUNI.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            ' Aggiornato END ==========================================================================================================
            intesta.Close()
            ' Intestazione is "R" when RadioButton1 is checked and "CN" otherwise, but Immediata 1
            ' with text in TextBox20 forces "R". Since Immediata 1 sets codcliente to 0, this
            ' override applies only if Anagrafica has a row with ID 0.
            data1 = ""
            If RadioButton1.Checked = True Then
                data1 = "R"
            Else
                data1 = "CN"

                If Immediata = 1 And TextBox20.Text <> "" Then
                    data1 = "R"
                End If

            End If
            ' Values go in by position, not by variable name: Anagrafica fields 1, 2, 3, 8, 9, 10,
            ' 7, 17, 4, 11 and 31 fill RagSociale through Provincia in that order.
            ssql = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & FATTV & ",'" & LIVE1 & "','" & NRF & "','" & NOMEINT & "','" & UNI & "','" & TABUL & "','" & TERM2 & "','" & Data5 & "','" & PROV & "','" & RAG & "','" & CAP & "','" & PREUNI & "','" & data1 & "')"
            comand5 = New OleDbCommand(ssql, objConnection)
            esito = comand5.ExecuteScalar()
        Else

            ' The warning appears only when a client was chosen but its row is gone. codcliente is
            ' text, so "0" is compared here as the number 0.
            If codcliente <> 0 Then
                MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" &
                       Chr(13) & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            End If

            ' The boxes are escaped in place for the SQL below and restored right after the
            ' insert. If the insert fails, the jump to Error_Handler skips the restore, and the
            ' boxes keep the doubled quotes.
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

            Dim assegnato
            assegnato = ""
            If RadioButton1.Checked = True Then
                assegnato = "R"
            Else
                assegnato = "CN"
            End If

            ' The columns take TextBox20, 19, 21, 4, 5, 7, 3, 8, 9, 18 and 22 in order, from
            ' RagSociale to Provincia. Unlike the stored-client branch, Intestazione here depends
            ' only on RadioButton1.
            ssql = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & FATTV & ",'" & TextBox20.Text & "','" & TextBox19.Text & "','" & TextBox21.Text & "','" & TextBox4.Text & "','" & TextBox5.Text & "','" & TextBox7.Text & "','" & TextBox3.Text & "','" & TextBox8.Text & "','" & TextBox9.Text & "','" & TextBox18.Text & "','" & TextBox22.Text & "','" & assegnato & "')"
            comand5 = New OleDbCommand(ssql, objConnection)
            assegno = comand5.ExecuteScalar()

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

        ' Fine Clienteanagrafico

        'REGISTRA CONTENUTO PREVENTIVO +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Dim RIGA As Integer

        ' One ContenutoPreventivo row is written per grid row, in grid order. With an empty grid
        ' the upper bound is -1 and nothing is written.
        For RIGA = 0 To (DataGridView1.RowCount - 1)
            ' The cells follow inserisciriga: 0 is the ComboBox2 text, 1 the quantity, 2 the
            ' ComboBox5 code, 3 the description, 4 the price to 2 decimals, 6 the VAT rate, 7 the
            ' discount amount and 9 the price to 3 decimals.
            DESCRIZIONE = DataGridView1.Rows(RIGA).Cells(3).Value
            CODICE = DataGridView1.Rows(RIGA).Cells(0).Value
            UNI = DataGridView1.Rows(RIGA).Cells(1).Value
            NUMERO1 = DataGridView1.Rows(RIGA).Cells(2).Value
            iva_codice = DataGridView1.Rows(RIGA).Cells(4).Value
            prezz3 = DataGridView1.Rows(RIGA).Cells(9).Value
            sconto_totale = DataGridView1.Rows(RIGA).Cells(6).Value
            iva_totale = DataGridView1.Rows(RIGA).Cells(7).Value
            ' An empty description or code cell leaves the string as Nothing, and Replace then
            ' raises an error that jumps to Error_Handler.
            DESCRIZIONE = DESCRIZIONE.Replace("'", "''")
            ' The rate is stored as a fraction: 22 gives 0.22, which the concatenation below
            ' writes in the current culture's format, such as 0,22.
            PREZU = DataGridView1.Rows(RIGA).Cells(6).Value / 100
            CODICE = CODICE.Replace("'", "''")


            ' The columns receive, in order, cell 3, cell 0, cell 1, cell 4, the rate fraction,
            ' cell 7, cell 2 and cell 9. So Un holds cell 0, Quantità cell 1 and CODICE cell 2,
            ' whatever the variable names suggest.
            ssql = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & FATTV & ",'" & DESCRIZIONE & "','" & CODICE & "','" & Replace(UNI, "'", "''") & "','" & Replace(iva_codice, "'", "''") & "','" & PREZU & "','" & Replace(iva_totale, "'", "''") & "','" & Replace(NUMERO1, "'", "''") & "','" & Replace(prezz3, "'", "''") & "')"
            RIGAcontenuto = New OleDbCommand(ssql, objConnection)
            NDTU = RIGAcontenuto.ExecuteScalar()
        Next

        ' Inserisce i Dettagli del Pagamento

        Dim RIGAcontenuto3 As OleDbCommand
        Dim PAGAM As OleDbDataAdapter
        Dim UTIL1 As String
        UTIL1 = TextBox23.Text

        UTIL1 = UTIL1.ToString.Replace("'", "''")

        ' Here FATTV, the quote ID, is written between quotes as text.
        ssql = "INSERT INTO Table01 (CampoA5,CampoA6) VALUES ('" & FATTV & "','" & UTIL1 & "')"
        RIGAcontenuto3 = New OleDbCommand(ssql, objConnection)
        PAGAM = RIGAcontenuto3.ExecuteScalar()
        Dim TERMINI As String
        Dim DATA22 As String
        If ComboBox6.Visible = True Then
            TERMINI = ""
            DATA22 = ""
            ' Straight and typographic apostrophes are both doubled as straight quotes. The
            ' restore then leaves a straight quote in TextBox13 wherever either one was typed.
            TERMINI = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("’", "''")
            DATA22 = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")
        End If
        ' Memorizza l'operazione
        '===================================================================================================================================================
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utente As String
        utente = Principale.TextBox6.Text
        utente = utente.Replace("'", "''")
        ' The date is concatenated in the current culture's format. The time is not zero-padded,
        ' so 9:05 is stored as "9:5".
        ssql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Emessa il Preventivo N°" & TextBox1.Text.Replace("'", "''") & " del " & TextBox2.Text.Replace("'", "''") & "','" & utente & "');"
        comando = New OleDbCommand(ssql, objConnection)
        Invia = comando.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        '===================================================================================================================================================

        INTEST.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Immediata = 0
        ' True is set only here, after every write has run. Falling into Error_Handler afterwards
        ' changes nothing, because Err.Number is 0.
        emettifattura = True

Error_Handler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf &
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log",
                               Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" &
                               Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute &
                               " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString &
                               " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Function

    ''' <summary>
    ''' This runs once the form is displayed, so controlloDS can close the form when no company
    ''' header data exist.
    ''' </summary>
    Private Sub InsPreventivo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        controlloDS()
    End Sub

    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, Backspace (code 8) and the comma (code 44) get through. Several commas can
        ' still be typed, as in 1,2,3.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox15.MouseClick

        ' Only the exact text "0,00" is cleared on click, so typing starts from an empty box; any
        ' other value is left alone.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If

    End Sub

    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15: digits, Backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox16.MouseClick

        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If

    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same filter as TextBox15: digits, Backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox17.MouseClick

        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Immediata = 1
        ' And binds tighter than Or, so the check needs TextBox20, or both TextBox19 and
        ' TextBox21; TextBox19 alone is rejected. Immediata is already 1 here, so it stays 1 when
        ' the data are rejected.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            ' Printing, clearing and renumbering run only when emettifattura returns True.
            If Not emettifattura() Then Exit Sub
            Call MsgBox("Preventivo emesso")
            Call richiedistampa()
            Call cancellatutto()
            Call riempicomboclienti()
            Call numerofattura()
        Else
            Call MsgBox("Dati insufficienti per emettere il Preventivo!!!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim PREZZOTOTALE As Double
        ' This turns the VAT-inclusive price in TextBox12 into a net price for the rate in
        ' ComboBox3: 122 at rate 22 gives 122 / 1.22 = 100. IVAPEZZO is an Integer, so the rate is
        ' rounded to a whole number. A rate matching none of the four Principale rates leaves it
        ' at 0, and the price changes only by rounding.
        PREZZOTOTALE = TextBox12.Text
        Dim IVAPEZZO As Integer
        Dim tipo1 As String
        tipo1 = ComboBox3.Text
        Select Case tipo1
            Case Principale.IVA1.Text
                IVAPEZZO = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVAPEZZO = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVAPEZZO = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVAPEZZO = Principale.IVA4.Text
        End Select
        Dim calcolo As Double
        calcolo = PREZZOTOTALE / (1 + IVAPEZZO / 100)
        TextBox12.Text = Math.Round(calcolo, 3, MidpointRounding.AwayFromZero)

        ' Disabling the button keeps the division from being applied a second time to a price that
        ' is already net.
        Button4.Enabled = False
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim IVAPE As Integer
        Dim PART As Double
        ' TextBox14 goes in as a percentage and comes out as an amount: price 10, TextBox10 2 and
        ' percentage 5 give 10 * 2 / 100 * 5 = 1.
        PART = TextBox14.Text
        Dim sconto As Double
        sconto = TextBox10.Text
        Dim PRE As Double
        PRE = TextBox12.Text
        Dim ris As Double
        ris = Math.Round((PRE * sconto / 100 * PART), 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = ris
        Dim tipo1 As String
        tipo1 = ComboBox3.Text
        Select Case tipo1
            Case Principale.IVA1.Text
                IVAPE = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVAPE = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVAPE = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVAPE = Principale.IVA4.Text
        End Select
        ' =====================================================================================================
        ' VERIFICA SE LA SOMMA DELLO SCONTO RENDE IL PREZZO DI VENDITA INFERIORE AL COSTO QUANTITA'
        Dim COSTO As Double
        Dim SOMMA As Double
        ' COSTO is the discount amount plus its VAT, and SOMMA is the price times TextBox10. With
        ' a discount of 1 at rate 22, COSTO is 1.22.
        COSTO = (CType(TextBox14.Text, Double) * 1) + (CType(TextBox14.Text, Double) * 1 / 100 * IVAPE)
        SOMMA = (CType(TextBox12.Text, Double) * 1) * CType(TextBox10.Text, Double)
        ' The condition reduces to COSTO <= SOMMA, so COSTO 1.22 against SOMMA 20 enables Button5,
        ' which ComboBox4's handler requires before it enables Button6. Button9 is then disabled
        ' so TextBox14 is not converted twice.
        If Not (COSTO > SOMMA) Or COSTO = SOMMA Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' =====================================================================================================
        Button9.Enabled = False
    End Sub


End Class
