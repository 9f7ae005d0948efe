' Loads the owner's Sistema TS credentials and company details from the OleDb database, then runs
' the receipt-entry form: reading a health card, adding, editing and deleting expense rows in
' DataGridView2, looking up goods by EAN-13 or UPC barcode, and sending the receipt. Most edit
' handlers end by calling VisualScontrino and VisualXML, so the receipt preview and XML follow the
' grid and fields. Clicking a grid row copies it into the input fields and stores its counter in
' TextBox7, which the modify and delete buttons then use to find the row. The shared objConnection
' is opened on demand and, on the normal path, closed again at the end of each database routine.
Imports System.Data.OleDb

Partial Public Class SistemaTSRapido
    Inherits Form

    ''' <summary>
    ''' Fills the owner fields (CodFiscP, PivaP, CodRegione, CodASL, CodSSA, UsernameP, PasswordP,
    ''' PinCodeP) from SistemaTSdati and the company fields from DatiFatture; when SistemaTSdati has
    ''' no rows it offers the setup form and closes this form instead.
    ''' </summary>
    Private Sub CaricaDatiProprietario()
        ' Any runtime error jumps to errFound, where it is shown and logged; the normal path also
        ' falls through to errFound, but Err.Number is 0 there, so nothing is reported.
        On Error GoTo errFound
        '##############################################################################################################
        '##     RECUPERO I DATI SOCIETARI INSERITI NELLA TABELLA DatiFatture                                                ##
        '##############################################################################################################
        '##############################################################################################################
        '##     CONTROLLA CHE L'ARCHIVIO SIA ABILITATO ALL'USO SISTEMA TS                                            ##
        '##############################################################################################################

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Counting first means Read on the data query below is only attempted when at least one
        ' row exists.
        Dim cerca As String = "SELECT count(*) FROM SistemaTSdati"
        Dim command As New OleDbCommand(cerca, objConnection)
        Dim reader As OleDbDataReader = command.ExecuteReader
        Dim trovati As Integer
        Dim trovati2 As Integer
        reader.Read()
        trovati = reader(0)

        reader.Close()

        If trovati = 0 Then

            ' Closed here because this branch leaves the method before reaching the closing
            ' statement at the end.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If MsgBox("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS." & vbNewLine & "Si vuole inserirli adesso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' The setup form is opened only when Principale.TextBoxiAccount reads "0";
                ' otherwise answering Yes ends the same way as No, with this form closed.
                If Principale.TextBoxiAccount.Text = "0" Then

                    ' Closes any open copy of the setup form before making it an MDI child of
                    ' Principale and showing it.
                    SistemaTSdati.Close()
                    SistemaTSdati.MdiParent = Principale
                    SistemaTSdati.Show()

                End If
            End If

            ' The form is closed whatever the answer, since nothing can be sent without the
            ' owner's Sistema TS data.
            Me.Close()
            Exit Sub

        Else

            ' Descending ID order makes the single Read land on the row with the highest ID when
            ' several have been saved.
            cerca = "SELECT * FROM SistemaTSdati Order By ID Desc"
            Dim comand As New OleDbCommand(cerca, objConnection)
            Dim reader2 As OleDbDataReader = comand.ExecuteReader
            reader2.Read()

            ' Columns are read by position: ordinals 1 to 8 map to the eight owner fields and
            ' column 0 (ID) is skipped, so reordering the table's columns would silently swap
            ' these values.
            CodFiscP = reader2(1).ToString()
            PivaP = reader2(2).ToString()
            CodRegione = reader2(3).ToString()
            CodASL = reader2(4).ToString()
            CodSSA = reader2(5).ToString()
            UsernameP = reader2(6).ToString()
            PasswordP = reader2(7).ToString()
            PinCodeP = reader2(8).ToString()

            reader2.Close()

        End If

        '##############################################################################################################
        '##     RECUPERA DATI SOCIETARI                                                                              ##
        '##############################################################################################################

        cerca = "SELECT count(*) FROM DatiFatture"
        Dim comman As New OleDbCommand(cerca, objConnection)
        Dim reade As OleDbDataReader = comman.ExecuteReader
        reade.Read()
        trovati2 = reade(0)
        reade.Close()

        ' Missing company data only triggers a notice; loading continues and the values stay as
        ' they were.
        If trovati2 = 0 Then

            MsgBox("I dati socetari non sono stati inseriti." & vbNewLine & "Non compariranno nello scontrino ma non sono necessari per la trasmissione al Sistema TS.", MsgBoxStyle.Information)

        Else

            '##############################################################################################################
            '## 	   Recupera dati societari                                                                            ##
            '##############################################################################################################

            cerca = "SELECT * FROM DatiFatture"
            ' No ORDER BY, so only the first row the provider returns is used.
            Dim comand As New OleDbCommand(cerca, objConnection)
            Dim reader2 As OleDbDataReader = comand.ExecuteReader
            reader2.Read()

            ' Each field is overwritten only when its column text is non-empty; a DBNull column
            ' gives "" through ToString, so null or blank columns leave the previous value in
            ' place.
            If Not reader2(1).ToString() = "" Then
                RagSociale = reader2(1).ToString()
            End If
            If Not reader2(2).ToString() = "" Then
                Indirizzo = reader2(2).ToString()
            End If
            If Not reader2(3).ToString() = "" Then
                Nciv = reader2(3).ToString()
            End If
            If Not reader2(4).ToString() = "" Then
                CAP = reader2(4).ToString()
            End If
            ' Ordinals are not sequential: 13 is Comune, 9 RegMinSanITCA, 11 Telefono, 12
            ' Provincia, and columns 5 to 8 and 10 are not read at all.
            If Not reader2(13).ToString() = "" Then
                Comune = reader2(13).ToString()
            End If
            If Not reader2(9).ToString() = "" Then
                RegMinSanITCA = reader2(9).ToString()
            End If
            If Not reader2(11).ToString() = "" Then
                Telefono = reader2(11).ToString()
            End If
            If Not reader2(12).ToString() = "" Then
                Provincia = reader2(12).ToString()
            End If

            reader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


errFound:
        If Err.Number <> 0 Then
            ' Str puts a leading space before a positive number, which separates it from the word
            ' before.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFilePath As String = Application.StartupPath & "\Error.log"

            ' The timestamp is built from unpadded parts, so 9:05 is written as 9:5 and
            ' single-digit days and months carry no leading zero.
            IO.File.AppendAllText(LogFilePath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & [Date].Now.Hour & ":" & [Date].Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' No error
        End If


    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        InserisciTesseraSanitaria()
    End Sub

    Private Sub InserisciTesseraSanitaria()
        Dim puntatoreTessera As String

        ' InputBox returns "" both on Cancel and on empty input, and either case exits before any
        ' field changes.
        puntatoreTessera = InputBox("Strisciare la Tessera Sanitaria:", "Sistema Tessera Sanitaria")

        If puntatoreTessera = "" Then Exit Sub

        TextBox20.Text = puntatoreTessera

        ' A swipe can return more than the fiscal code; only the first 16 characters are kept, so
        ' a 40-character read becomes its first 16.
        If TextBox20.Text.Length > 16 Then
            TextBox20.Text = TextBox20.Text.Substring(0, 16)
        End If

        ' Anything shorter than 16 characters clears the field, and Button5 then refuses to send
        ' until a card is read again.
        If TextBox20.Text.Length < 16 Then
            TextBox20.Text = ""
        End If

        If (TextBox20.Text.Length = 16) Then

            ' A failed check only warns; the code stays in TextBox20 and can still be sent.
            If controlloCODFISC(TextBox20.Text) = False Then

                MsgBox("Attenzione! Il Codice Fiscale non risulta corretto.", MsgBoxStyle.Exclamation)

            End If

        End If

        ' The preview is refreshed even when the card field was just cleared.
        VisualScontrino()
        VisualXML()

    End Sub

    Private Sub TextBox23_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.Leave
        ' Spaces are stripped when focus leaves, so "12 34" becomes "1234".
        TextBox23.Text = TextBox23.Text.ToString().Replace(" ", "")
    End Sub

    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

        ' Red marks this required receipt number as empty; Button5 refuses to send while it is
        ' blank.
        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White
        End If

        VisualScontrino()
        VisualXML()

    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

        ' Any non-numeric entry wipes the field, which re-enters this handler with empty text and
        ' turns it red.
        If Not IsNumeric(TextBox21.Text) Then
            TextBox21.Text = ""
        End If

        If TextBox21.Text = "" Then
            TextBox21.BackColor = Color.Red
        Else
            TextBox21.BackColor = Color.White
        End If

        VisualScontrino()
        VisualXML()

    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

        ' Every change here overwrites DateTimePicker3, even while CheckBox1 has made it visible,
        ' so a separate second date has to be set after this one.
        DateTimePicker3.Value = DateTimePicker1.Value

        ' A future date is only warned about; the value is kept.
        If DateTimePicker1.Value > Date.Today Then

            MsgBox("Attenzione!!! La data inserita è superiore alla data odierna!!!", MsgBoxStyle.Exclamation)

        End If

        VisualScontrino()
        VisualXML()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Dim numero As Integer
        Dim numStr As String

        numStr = TextBox1.Text

        ' Pads the description with spaces to at least 33 characters: a 10-character text runs the
        ' loop for 10 to 32, 23 times, giving 33; text longer than 32 is left unchanged.
        For numero = TextBox1.Text.Length To 32

            numStr = numStr & " "

        Next

        '' AGGIUNGE LA SPESA NELLA LISTA SCONTRINO ''

        DataGridView2.Rows.Add(1)
        ' The counter in column 0 is the 1-based row number; Button3 renumbers after deletions so
        ' it stays 1..n, and TextBox7 matches on it.
        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = DataGridView2.RowCount  '' COUNTER RIGHE ''
        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = numStr  '' DESCRIZIONE SPESA ''
        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = NumericUpDown1.Value '' QUANTITA ''
        ' The price is stored as formatted by Principale.ControlloDecimali and read back into
        ' NumericUpDown2 on a row click.
        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(NumericUpDown2.Value) '' PREZZO ''
        DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = TextBox2.Text '' IDSPESA ''
        ' Goods code from a barcode lookup, or "0" as set by CancInserimento for manual entries.
        DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = TextBox12.Text '' coice merce ''

        VisualScontrino()
        VisualXML()
        Beep()
        ' Resets the entry fields for the next line.
        CancInserimento()

    End Sub

    Private Sub CancInserimento()

        TextBox1.Text = "" '' DESCRIZIONE SPESA ''
        NumericUpDown1.Value = 0 '' QUANTITA ''
        NumericUpDown2.Value = 0 '' PREZZO ''
        ' Selecting this item lets the ComboBox2 change handlers set TextBox2 to "AA", provided
        ' the item is in the list.
        ComboBox2.SelectedItem = "AA - Altre Spese"
        TextBox12.Text = "0" '' cod merce ''

    End Sub

    ''' <summary>
    ''' Clearing TextBox7 drops the current row selection, so modify and delete need a new grid
    ''' click.
    ''' </summary>
    Private Sub CancSelezione()
        TextBox7.Text = ""
        TextBox3.Text = "" '' AGGIUNGE LA DESCRIZIONE SPESA NEL CAMPO PER EVENTUALE RIMOZIONE DALLA LISTA SCONTRINO ''
        TextBox4.Text = "" '' AGGIUNGE LA QUANTITA NEL CAMPO PER EVENTUALE RIMOZIONE DALLA LISTA SCONTRINO ''
        TextBox5.Text = ""
        TextBox6.Text = ""
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' An empty or "0" counter means no row has been selected.
        If TextBox7.Text = "" Or TextBox7.Text = "0" Then Exit Sub

        Dim numero As Integer
        Dim numStr As String

        ' Same padding to at least 33 characters as when adding a line.
        numStr = TextBox1.Text

        For numero = TextBox1.Text.Length To 32

            numStr = numStr & " "

        Next

        ' Every row whose counter equals TextBox7 is overwritten; the cell value is compared with
        ' the string through late-bound comparison.
        For i As Integer = 0 To DataGridView2.RowCount - 1 Step 1

            If DataGridView2.Item(0, i).Value = TextBox7.Text Then

                DataGridView2.Item(1, i).Value = numStr  '' DESCRIZIONE SPESA ''
                DataGridView2.Item(2, i).Value = NumericUpDown1.Value '' QUANTITA ''
                DataGridView2.Item(3, i).Value = Principale.ControlloDecimali(NumericUpDown2.Value) '' PREZZO ''
                DataGridView2.Item(4, i).Value = TextBox2.Text '' IDSPESA ''
                DataGridView2.Item(5, i).Value = TextBox12.Text '' codMerce ''

            End If

        Next

        VisualScontrino()
        VisualXML()
        ' The confirmation appears whether or not any row matched.
        MsgBox("Dati Modificati.", MsgBoxStyle.Information)
        CancInserimento()
        CancSelezione()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Only an empty counter is rejected here; "0" matches no row, so nothing is removed.
        If TextBox7.Text = "" Then Exit Sub

        For i As Integer = 0 To DataGridView2.RowCount - 1 Step 1

            If DataGridView2.Item(0, i).Value = TextBox7.Text Then

                ' After removal the counters are rewritten as 1..n, so deleting row 2 of 4 leaves
                ' 1, 2, 3.
                DataGridView2.Rows.RemoveAt(i)

                ' SISTEMA COUNTER LISTA ''

                For x As Integer = 0 To DataGridView2.RowCount - 1 Step 1

                    DataGridView2.Item(0, x).Value = x + 1

                Next

                ' Leaving at once is required: the outer For fixed its upper bound before the
                ' removal, so continuing would index past the last row.
                Exit For

            End If

        Next

        VisualScontrino()
        VisualXML()
        ' The message is shown even when no row matched.
        MsgBox("Dati Eliminati.", MsgBoxStyle.Information)
        CancInserimento()
        CancSelezione()

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ' Help text for the expense type codes; the first two letters of each ComboBox2 item are
        ' what the change handlers copy into TextBox2.
        Dim strmessagio As String = ""

        strmessagio = "Il Campo assume i seguenti valori:" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "FC = Farmaco, anche omeopatico" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "FV = Farmaco per uso veterinario" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "SP = Prestazioni Sanitarie" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "AD = Acquisto o affitto di dispositivo medico CE" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbNewLine & vbNewLine
        strmessagio = strmessagio + "CT = Cure Termali" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "PI = Protesica e integrativa" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbNewLine & vbNewLine
        strmessagio = strmessagio + "AA = Altre spese" & vbNewLine & vbNewLine

        MsgBox(strmessagio, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        Dim iDspesa As String

        ' Mid is 1-based and takes the first two characters, so "AA - Altre Spese" gives "AA".
        iDspesa = Mid(ComboBox2.Text, 1, 2)

        TextBox2.Text = iDspesa

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Hiding DateTimePicker3 also realigns it with DateTimePicker1, so a hidden second date
        ' never differs from the first.
        If CheckBox1.Checked = True Then
            DateTimePicker3.Visible = True
        Else
            DateTimePicker3.Visible = False
            DateTimePicker3.Value = DateTimePicker1.Value
        End If

        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub DataGridView2_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick

        ' TextBox7 receives the row counter that Button2 and Button3 use to find this row again;
        ' the row comes from CurrentRow.
        TextBox7.Text = DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value
        ' TrimEnd removes the padding spaces added when the line was stored.
        TextBox1.Text = DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value.ToString().TrimEnd(" ")
        TextBox3.Text = DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value.ToString().TrimEnd(" ")
        TextBox4.Text = DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value
        NumericUpDown1.Value = DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value
        NumericUpDown2.Value = DataGridView2.Item(3, DataGridView2.CurrentRow.Index).Value
        TextBox5.Text = DataGridView2.Item(3, DataGridView2.CurrentRow.Index).Value
        TextBox6.Text = DataGridView2.Item(4, DataGridView2.CurrentRow.Index).Value
        TextBox2.Text = DataGridView2.Item(4, DataGridView2.CurrentRow.Index).Value

        ' Clearing the text makes ComboBox2_TextChanged hit its caught exception, so TextBox2
        ' keeps the code loaded above.
        ComboBox2.Text = ""

        For indice As Integer = 0 To ComboBox2.Items.Count - 1 Step 1

            ' Contains matches the code anywhere in the item text, and the first matching item
            ' wins.
            If ComboBox2.Items(indice).Contains(TextBox2.Text) = True Then

                ' Setting SelectedIndex runs the ComboBox2 handlers, which rewrite TextBox2 with
                ' the first two characters of the chosen item.
                ComboBox2.SelectedIndex = indice

                Exit For

            End If

        Next

        ' Goods code is restored last, after the ComboBox2 handlers have run.
        TextBox12.Text = DataGridView2.Item(5, DataGridView2.CurrentRow.Index).Value  '' idmerce ''

    End Sub

    Private Sub NumericUpDown2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown2.MouseClick
        ' Highlights the formatted price text from its start, so typing replaces the current
        ' value.
        NumericUpDown2.Select(0, Principale.ControlloDecimali(NumericUpDown2.Value).Length)
    End Sub

    Private Sub NumericUpDown1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown1.MouseClick
        NumericUpDown1.Select(0, Principale.ControlloDecimali(NumericUpDown2.Value).Length)
    End Sub

    Private Sub ComboBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged

        Try

            ' Substring throws when the text is under two characters, for example the "" set
            ' during a row click; the exception is swallowed and TextBox2 keeps its previous
            ' value.
            TextBox2.Text = ComboBox2.Text.Substring(0, 2)

        Catch ex As Exception


        End Try

    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' SEARCHPIU''
        If TextBox1.Text.Length() = 13 And controllaseEAN() = 1 Then

            ''----------------------------------------------------------------------------------------------------------------------------''
            ''                             se il merce è presente nel database nome merce con corrispondente EAN                          ''
            ''----------------------------------------------------------------------------------------------------------------------------''

            ''-----------------CONTROL CODICE A BARRE DI 13------------------ brutto-''
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ''----------------------------------------------------------------------'
            Dim comandopresenza As String
            ' A 13-character valid EAN triggers a goods lookup; counting first ensures Read on the
            ' SELECT only runs when the barcode exists.
            comandopresenza = "SELECT count(*) FROM Merce WHERE CODBAR=?"
            Dim commandpresenza As New OleDbCommand(comandopresenza, objConnection)
            ' OleDb parameters are positional, so the "?" name is ignored and the value fills the
            ' single placeholder.
            commandpresenza.Parameters.AddWithValue("?", TextBox1.Text)
            Dim readerpresenza As OleDbDataReader = commandpresenza.ExecuteReader
            Dim trovatipresenza As Integer
            readerpresenza.Read()
            trovatipresenza = readerpresenza(0)
            readerpresenza.Close()
            'x---------verifica-presenza-articolo-----------------------------------'

            If trovatipresenza > 0 Then
                '-----------montiamo i dati--bello----------------2-----------------'

                comandopresenza = "SELECT * FROM Merce WHERE CODBAR=?"

                Dim commandselect As New OleDbCommand(comandopresenza, objConnection)
                commandselect.Parameters.AddWithValue("?", TextBox1.Text)
                Dim readerpresente As OleDbDataReader = commandselect.ExecuteReader
                Try
                    readerpresente.Read()

                    ' Column 0 of Merce goes into TextBox12 as the goods code, column 9 gives the
                    ' price, and quantity is set to 1.
                    TextBox12.Text = readerpresente(0)
                    NumericUpDown1.Value = 1
                    NumericUpDown2.Value = readerpresente(9).ToString()

                    ' A "SI" in column 19 switches the expense type to the CE-marked device item.
                    If readerpresente(19).ToString() = "SI" Then
                        ComboBox2.SelectedItem = "AD - Marchio CE"
                    End If

                    ' Replacing the barcode with the description raises this handler again; it
                    ' does nothing further unless the new text is itself a valid 12- or 13-digit
                    ' code.
                    TextBox1.Text = readerpresente(3).ToString() ''DESCRIZIONE''
                Finally
                    readerpresente.Close()
                    ' The Finally closes the reader and connection even if filling the fields
                    ' throws.
                    If objConnection.State = ConnectionState.Open Then objConnection.Close()
                End Try

            End If

            ' Also covers the path where the barcode was not found.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If

        ''++++++++++++++++++++inizio UPC+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++''
        If TextBox1.Text.Length() = 12 And controllaseUPC() = 1 Then

            ''----------------------------------------------------------------------------------------------------------------------------''
            ''                             se il merce è presente nel database nome merce con corrispondente UPC                          ''
            ''----------------------------------------------------------------------------------------------------------------------------''

            ''-----------------CONTROL CODICE A BARRE DI 12------------------ brutto-''
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ''----------------------------------------------------------------------'
            Dim comandopresenza As String
            ' Same lookup for a 12-character valid UPC; it runs on TextBox1's current text, which
            ' the EAN branch may already have replaced with a description.
            comandopresenza = "SELECT count(*) FROM Merce WHERE CODBAR=?"
            Dim commandpresenza As New OleDbCommand(comandopresenza, objConnection)
            commandpresenza.Parameters.AddWithValue("?", TextBox1.Text)
            Dim readerpresenza As OleDbDataReader = commandpresenza.ExecuteReader
            Dim trovatipresenza As Integer
            readerpresenza.Read()
            trovatipresenza = readerpresenza(0)
            readerpresenza.Close()
            'x---------verifica-presenza-articolo-----------------------------------'

            If trovatipresenza > 0 Then
                '-----------montiamo i dati--bello----------------2-----------------'

                comandopresenza = "SELECT * FROM Merce WHERE CODBAR=?"

                Dim commandselect As New OleDbCommand(comandopresenza, objConnection)
                commandselect.Parameters.AddWithValue("?", TextBox1.Text)
                Dim readerpresente As OleDbDataReader = commandselect.ExecuteReader
                Try
                    readerpresente.Read()

                    TextBox12.Text = readerpresente(0)
                    NumericUpDown1.Value = 1
                    NumericUpDown2.Value = readerpresente(9).ToString()

                    If readerpresente(19).ToString() = "SI" Then
                        ComboBox2.SelectedItem = "AD - Marchio CE"
                    End If

                    TextBox1.Text = readerpresente(3).ToString() ''DESCRIZIONE''
                Finally
                    readerpresente.Close()
                    If objConnection.State = ConnectionState.Open Then objConnection.Close()
                End Try

            End If

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when TextBox1 holds a 13-digit EAN whose last digit matches its check digit,
    ''' otherwise 0; the result is untyped and compared with 1 by the caller.
    ''' </summary>
    Public Function controllaseEAN()
        ''-----------------------------------------------------------------------------------------------------''
        ''----------------------------------controllo correttezza EAN13------------------------------------''
        ''-----------------------------------------------------------------------------------------------------''
        Dim i, sommapari, sommadispari, somma, mod10, mod10e As Integer
        ' Sized 0..13 so digits can use positions 1 to 13; index 0 is unused.
        Dim dato(13) As Integer
        ' Text that IsNumeric rejects returns 0 before any digit is read.
        If Not IsNumeric(TextBox1.Text) Then Return (0)

        If TextBox1.Text.Length() = 13 Then
            i = 1
            Do
                dato(i) = Int(TextBox1.Text.Chars(i - 1).ToString())
                i = i + 1

            Loop While (i <= 13)
            ' Odd positions count once and even positions three times; for 4006381333931, odd
            ' gives 20 and even 23 times 3 is 69, so the sum is 89.
            sommadispari = dato(1) + dato(3) + dato(5) + dato(7) + dato(9) + dato(11)
            sommapari = dato(2) + dato(4) + dato(6) + dato(8) + dato(10) + dato(12)
            somma = (sommapari * 3) + sommadispari
            i = 0
            Do
                ' Finds the smallest i from 0 that brings the sum to a multiple of 10; for 89 that
                ' is 1, and the last digit 1 matches, so the code is accepted.
                Math.DivRem(somma + i, 10, mod10)
                If mod10 = 0 Then
                    mod10e = i
                    Exit Do
                End If
                i = i + 1
            Loop While i < 11
            If mod10e = dato(13) Then
                Return (1)
            Else
                Return (0)
            End If

        Else
            Return (0)
        End If

    End Function

    ''' <summary>
    ''' Returns 1 when TextBox1 holds a 12-digit UPC whose last digit matches its check digit,
    ''' otherwise 0.
    ''' </summary>
    Public Function controllaseUPC()

        ''-----------------------------------------------------------------------------------------------------''
        ''----------------------------------controllo correttezza UPC------------------------------------''
        ''-----------------------------------------------------------------------------------------------------''
        Dim i, sommapari, sommadispari, somma, mod10, mod10e As Integer
        Dim dato(12) As Integer
        If Not IsNumeric(TextBox1.Text) Then

            Return (0)

        End If

        If TextBox1.Text.Length() = 12 Then
            i = 1
            Do
                dato(i) = Int(TextBox1.Text.Chars(i - 1).ToString())
                i = i + 1

            Loop While (i <= 12)
            ' UPC weighting is the reverse of EAN: odd positions 1 to 11 count three times and
            ' even positions 2 to 10 once; for 036000291452, 14 times 3 plus 16 gives 58, needing
            ' 2, which matches the last digit.
            sommadispari = dato(1) + dato(3) + dato(5) + dato(7) + dato(9) + dato(11)
            sommapari = dato(2) + dato(4) + dato(6) + dato(8) + dato(10)
            somma = (sommadispari * 3) + sommapari
            i = 0
            Do
                Math.DivRem(somma + i, 10, mod10)
                If mod10 = 0 Then
                    mod10e = i
                    Exit Do
                End If
                i = i + 1
            Loop While i < 11
            If mod10e = dato(12) Then
                Return (1)
            Else
                Return (0)
            End If

        Else
            Return (0)
        End If

    End Function

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click


        ' The XML is rebuilt first, so it reflects the current fields even when a check below
        ' refuses the send.
        VisualXML()

        ''+++++++++++++++++CONTROLLO DATOINTERNETCHECK+++++++++++++++++++++++++++++++++++++''
        If Principale.TextBoxInternetCheck.Text = "0" Then
            MsgBox("Impossibile procedere. Nessun Collegamento Internet!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ''++++++++++++++++++++''
        If DataGridView2.RowCount = 0 Then
            ' Checks run in order and stop at the first failure: empty receipt, card, receipt
            ' number, then cash register number.
            MsgBox("Impossibile procedere. Lo scontrino è vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If TextBox20.Text = "" Then
            MsgBox("Impossibile procedere. Nessuna Tessera Sanitaria Inserita!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If TextBox23.Text = "" Then
            MsgBox("Impossibile procedere. Inserire il Numero dello Scontrino!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If TextBox21.Text = "" Then
            MsgBox("Impossibile procedere. Inserire il Numero della Cassa!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        '' CONTROLLO CAMPI RIMBORSO (SE CI SONO) ''

        If Operazione = "R" Then

            ' For a refund, the referenced document's fields TextBox9, TextBox11 and TextBox13 are
            ' all required.
            If TextBox9.Text = "" Or TextBox11.Text = "" Or TextBox13.Text = "" Then

                MsgBox("Impossibile procedere. Inserire i dati del documento da Rimborsare!", MsgBoxStyle.Exclamation)
                Exit Sub

            End If

            ' TextBox13 must be exactly 11 characters to pass as a P.Iva.
            If TextBox13.Text.Length <> 11 Then

                MsgBox("Impossibile procedere. Il valore della P.Iva del Documento da Rimborsare non è valido!", MsgBoxStyle.Exclamation)
                Exit Sub

            End If

            ' A P.Iva different from the owner's PivaP is allowed only after the user confirms.
            If Not TextBox13.Text = PivaP Then

                If MsgBox("Attenzione! La P.Iva del Documento da Rimborsare è differente dalla P.Iva del Documento che si vuole Salvare e Inviare!" & vbNewLine & "Procedere ugualmente?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                    Exit Sub

                End If

            End If

        End If


        ' The demo check comes after all validations, so a demo user still sees field errors
        ' first.
        If Principale.TextBoxDEMO.Text = "1" Then

            MsgBox("Nella Versione DEMO non è consentito Procedere all'invio.", MsgBoxStyle.Information)
            Exit Sub

        End If

        Me.Cursor = Cursors.WaitCursor
        ' The wait cursor covers the call to InvioDati; a result of 0 skips all saving below.
        EsitoID = InvioDati()

        ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++''

        If EsitoID <> 0 Then

            ' Only operation "I" saves the sale, and only when GiàEmesso reports it has not been
            ' issued already.
            If Operazione = "I" Then
                'CONTROLLO GIà EMESSO
                If GiàEmesso() = False Then
                    SalvaVendita()
                End If

            End If

            ' The operation is recorded with the returned EsitoID for every non-zero result,
            ' whatever the operation type.
            SalvaOperazione(EsitoID)

            Resetstart()


        End If

        ' The cursor is restored whether or not the send succeeded.
        Me.Cursor = Cursors.Default

    End Sub

End Class
