' Form for quick entry of health-expense lines for the Sistema TS. Each line carries a
' description, quantity, unit price, two-letter expense type and goods ID. A line can be loaded
' into the edit fields by clicking DataGridView2, or filled from the Merce table by typing a
' barcode whose check digit is valid. The radio buttons store the kind of operation in Operazione,
' while SalvaVariazione writes every grid row to StoricoListaVenditeVariazione under one new
' operation number held in NewIDL. GiàEmesso checks whether the receipt number and date already
' exist. Every database method opens objConnection only if it is closed and closes it before
' returning, so none of them expects the connection to stay open between calls.
Partial Public Class SistemaTSRapido
    Inherits System.Windows.Forms.Form

    'Dati Piva Profilo

    'Operazione

    'Num Interno


    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Builds the help text for the two-letter expense type codes, one paragraph per code, and
        ' shows it in an information box; nothing on the form is changed.
        Dim S As String = ""
        S = "Il Campo assume i seguenti valori:" & vbCrLf & vbCrLf
        S = S & "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbCrLf & vbCrLf
        S = S & "FC = Farmaco, anche omeopatico" & vbCrLf & vbCrLf
        S = S & "FV = Farmaco per uso veterinario" & vbCrLf & vbCrLf
        S = S & "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbCrLf & vbCrLf
        S = S & "SP = Prestazioni Sanitarie" & vbCrLf & vbCrLf
        S = S & "AD = Acquisto o affitto di dispositivo medico CE" & vbCrLf & vbCrLf
        S = S & "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbCrLf & vbCrLf
        S = S & "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbCrLf & vbCrLf
        S = S & "CT = Cure Termali" & vbCrLf & vbCrLf
        S = S & "PI = Protesica e integrativa" & vbCrLf & vbCrLf
        S = S & "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbCrLf & vbCrLf
        S = S & "AA = Altre spese" & vbCrLf & vbCrLf
        MsgBox(S, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Copies the first two characters of the chosen item into TextBox2 as the type code, so
        ' "AD - Marchio CE" gives "AD"; every item must be at least two characters long or
        ' Substring throws.
        TextBox2.Text = ComboBox2.Text.Substring(0, 2)
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Ticking the box shows the second date picker; unticking hides it and gives it the same
        ' value as DateTimePicker1.
        If CheckBox1.Checked = True Then
            DateTimePicker3.Visible = True
        Else
            DateTimePicker3.Visible = False
            DateTimePicker3.Value = DateTimePicker1.Value
        End If
        ' Refreshes through VisualScontrino and VisualXML, like the other handlers here that
        ' change the operation or its fields.
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        Dim i As Integer
        ' Copies the current row into the edit fields: column 0 to TextBox7, column 1 to TextBox1
        ' and TextBox3, column 2 to TextBox4 and NumericUpDown1, column 3 to NumericUpDown2 and
        ' TextBox5, column 4 to TextBox6 and TextBox2, and column 5 to TextBox12.
        TextBox7.Text = DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value
        ' Setting TextBox1 raises TextBox1_TextChanged, which queries the database only when the
        ' trimmed description is a 12 or 13-digit code with a valid check digit.
        TextBox1.Text = DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value.ToString.TrimEnd(" "c)
        TextBox3.Text = DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value.ToString.TrimEnd(" "c)
        TextBox4.Text = DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value
        NumericUpDown1.Value = DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value
        NumericUpDown2.Value = DataGridView2.Item(3, DataGridView2.CurrentRow.Index).Value
        TextBox5.Text = DataGridView2.Item(3, DataGridView2.CurrentRow.Index).Value
        TextBox6.Text = DataGridView2.Item(4, DataGridView2.CurrentRow.Index).Value
        TextBox2.Text = DataGridView2.Item(4, DataGridView2.CurrentRow.Index).Value

        ' Clearing the combo raises ComboBox2_TextChanged, where Substring fails on the empty text
        ' and the error is swallowed, so TextBox2 keeps the grid's code. The loop then selects the
        ' first item containing that code, and if none matches the combo stays empty.
        ComboBox2.Text = ""
        For i = 0 To ComboBox2.Items.Count - 1
            If ComboBox2.Items(i).Contains(TextBox2.Text) = True Then
                ComboBox2.SelectedIndex = i
                Exit For
            End If
        Next
        TextBox12.Text = DataGridView2.Item(5, DataGridView2.CurrentRow.Index).Value

    End Sub

    Private Sub NumericUpDown2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown2.MouseClick
        ' Highlights as many leading characters as the string that Principale.ControlloDecimali
        ' returns for the current value.
        NumericUpDown2.Select(0, Principale.ControlloDecimali(NumericUpDown2.Value).Length)
    End Sub

    Private Sub NumericUpDown1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown1.MouseClick
        NumericUpDown1.Select(0, Principale.ControlloDecimali(NumericUpDown1.Value).Length)
    End Sub

    Private Sub ComboBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        ' The Try is needed because the text can be empty or one character long, for example when
        ' DataGridView2_CellClick clears the combo or while the user is typing.
        Try
            TextBox2.Text = ComboBox2.Text.Substring(0, 2)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' A 13-character entry is treated as an EAN-13 barcode only if controllaseEAN confirms its
        ' check digit; otherwise the text is left as a plain description.
        If TextBox1.Text.Length = 13 And controllaseEAN() = 1 Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim rs As OleDb.OleDbDataReader
            Dim CMDSQL As String
            Dim ControllaSeContiene As Integer
            ' The count query runs first so that the full record is read only when at least one
            ' Merce row has this barcode; if several match, only the first one read is used.
            CMDSQL = "SELECT count(*) FROM Merce WHERE CODBAR=?"
            cmd = New OleDb.OleDbCommand(CMDSQL, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox1.Text)
            rs = cmd.ExecuteReader
            rs.Read()
            ControllaSeContiene = rs.Item(0)
            rs.Close()
            If ControllaSeContiene > 0 Then
                CMDSQL = "SELECT * FROM Merce WHERE CODBAR=?"
                Dim cmdX As New OleDb.OleDbCommand(CMDSQL, objConnection)
                cmdX.Parameters.AddWithValue("?", TextBox1.Text)
                Dim rsX As OleDb.OleDbDataReader = cmdX.ExecuteReader
                Try
                    rsX.Read()
                    TextBox12.Text = rsX.Item(0)

                    ' A scanned item starts with quantity 1 and with the unit price from column 9
                    ' of the Merce row, while column 0 goes to TextBox12.
                    NumericUpDown1.Value = 1
                    NumericUpDown2.Value = rsX.Item(9).ToString
                    ' The value "SI" in column 19 selects the CE-marked device type; any other
                    ' value leaves the current type in place.
                    If rsX.Item(19).ToString = "SI" Then
                        ComboBox2.SelectedItem = "AD - Marchio CE"
                    End If

                    ' Replacing the barcode with the description in column 3 raises this handler
                    ' again. Another lookup happens only if that description is itself a valid 12
                    ' or 13-digit code.
                    TextBox1.Text = rsX.Item(3).ToString
                Finally
                    rsX.Close()
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                End Try

            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If

        ' Same lookup for a 12-character UPC-A code. It is checked after the EAN branch, so it
        ' tests the text as that branch left it.
        If TextBox1.Text.Length = 12 And controllaseUPC() = 1 Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim cmd As OleDb.OleDbCommand
            Dim rs As OleDb.OleDbDataReader
            Dim CMDSQL As String
            Dim ControllaSeContiene As Integer
            CMDSQL = "SELECT count(*) FROM Merce WHERE CODBAR=?"
            cmd = New OleDb.OleDbCommand(CMDSQL, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox1.Text)
            rs = cmd.ExecuteReader
            rs.Read()
            ControllaSeContiene = rs.Item(0)
            rs.Close()
            If ControllaSeContiene > 0 Then
                CMDSQL = "SELECT * FROM Merce WHERE CODBAR=?"
                Dim cmdX As New OleDb.OleDbCommand(CMDSQL, objConnection)
                cmdX.Parameters.AddWithValue("?", TextBox1.Text)
                Dim rsX As OleDb.OleDbDataReader = cmdX.ExecuteReader
                Try
                    rsX.Read()
                    TextBox12.Text = rsX.Item(0)

                    NumericUpDown1.Value = 1
                    NumericUpDown2.Value = rsX.Item(9).ToString
                    If rsX.Item(19).ToString = "SI" Then
                        ComboBox2.SelectedItem = "AD - Marchio CE"
                    End If

                    TextBox1.Text = rsX.Item(3).ToString
                Finally
                    rsX.Close()
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                End Try

            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when TextBox1 holds 13 characters whose last digit is the EAN-13 check digit of
    ''' the first twelve, and 0 otherwise. The function reads the text box directly and takes no
    ''' argument.
    ''' </summary>
    Public Function controllaseEAN()
        Dim resto As Integer
        Dim a(13) As Integer
        Dim i As Integer
        Dim pari As Integer
        Dim dispari As Integer
        Dim somma As Integer
        Dim cifraControllo As Integer

        ' Rejects non-numeric text before any character is converted to a digit.
        If Not IsNumeric(TextBox1.Text) Then Return 0

        If TextBox1.Text.Length = 13 Then
            ' The array is used from index 1, so a(i) is the digit at position i counted from the
            ' left, and index 0 is left unused.
            For i = 1 To 13
                a(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next
            pari = a(1) + a(3) + a(5) + a(7) + a(9) + a(11)
            dispari = a(2) + a(4) + a(6) + a(8) + a(10) + a(12)
            ' Digits in even positions have weight 3 and digits in odd positions weight 1. For
            ' 1234567890128 the odd positions sum to 26 and the even ones to 22, so somma = 66 +
            ' 26 = 92.
            somma = 3 * dispari + pari
            ' Finds the smallest i that brings somma up to a multiple of 10. For somma 92 that is
            ' 8, which matches the last digit of 1234567890128, so the function returns 1.
            For i = 0 To 10
                Math.DivRem((somma + i), 10, resto)
                If resto = 0 Then
                    cifraControllo = i
                    Exit For
                End If
            Next
            If cifraControllo = a(13) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Returns 1 when TextBox1 holds 12 characters whose last digit is the UPC-A check digit of the
    ''' first eleven, and 0 otherwise.
    ''' </summary>
    Public Function controllaseUPC()
        Dim resto As Integer
        Dim a(12) As Integer
        Dim i As Integer
        Dim pari As Integer
        Dim dispari As Integer
        Dim somma As Integer
        Dim cifraControllo As Integer
        If Not IsNumeric(TextBox1.Text) Then Return 0


        If TextBox1.Text.Length = 12 Then
            For i = 1 To 12
                a(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next
            pari = a(1) + a(3) + a(5) + a(7) + a(9) + a(11)
            dispari = a(2) + a(4) + a(6) + a(8) + a(10)
            ' In UPC-A the weight 3 goes on the odd positions instead. For 123456789012 the odd
            ' positions 1 to 11 sum to 26 and the even positions 2 to 10 sum to 20, so somma = 78
            ' + 20 = 98 and the check digit is 2, which matches the last digit.
            somma = 3 * pari + dispari
            For i = 0 To 10
                Math.DivRem((somma + i), 10, resto)
                If resto = 0 Then
                    cifraControllo = i
                    Exit For
                End If
            Next
            If cifraControllo = a(12) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub

    ''' <summary>
    ''' Writes each row of DataGridView2 as one record of StoricoListaVenditeVariazione. All the
    ''' records share one new operation number and the customer found from the fiscal code in
    ''' TextBox20.
    ''' </summary>
    Private Sub SalvaVariazione()
        Dim cmd As OleDb.OleDbCommand
        Dim NewCodInterno As String = ""
        Dim NewIVAConsigliata As String = ""
        Dim rs As OleDb.OleDbDataReader

        Dim newIDS As Integer = 0
        Dim CmdSQL2 As String = ""
        Dim I As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        newIDS = 0

        ' NewIDL is one more than the highest ID in SistemaTSGestione, for example 42 when the
        ' maximum is 41, or 1 when the table is empty and MAX returns NULL. Every row inserted
        ' below uses this value as IDOperazione.
        CmdSQL2 = "SELECT max(ID) FROM SistemaTSGestione"
        cmd = New OleDb.OleDbCommand(CmdSQL2, objConnection)
        rs = cmd.ExecuteReader
        rs.Read()
        If IsDBNull(rs.Item(0)) Then
            NewIDL = 1
        Else
            NewIDL = rs.Item(0) + 1
        End If
        rs.Close()

        Try
            ' Looks up the customer by the fiscal code in TextBox20. If no record matches or the
            ' query fails, newIDS stays 0 and the rows are saved with customer 0.
            CmdSQL2 = "SELECT ID FROM Anagrafica WHERE CoficeFiscale=?"
            Dim cmdX As New OleDb.OleDbCommand(CmdSQL2, objConnection)
            cmdX.Parameters.AddWithValue("?", TextBox20.Text)
            Dim rsX As OleDb.OleDbDataReader = cmdX.ExecuteReader
            If rsX.Read() Then newIDS = rsX.Item(0)
            rsX.Close()
        Catch ex As Exception

        End Try

        'Inserimento nel DB Vendite
        For I = 0 To DataGridView2.Rows.Count - 1

            ' Each row's goods ID is in grid column 5. When no Materiale row matches, Read returns
            ' False, Item throws and the catch leaves NewCodInterno and NewIVAConsigliata empty.
            NewCodInterno = ""
            NewIVAConsigliata = ""
            Try
                CmdSQL2 = "SELECT CodInterno,IVAConsigliata FROM Materiale WHERE Merce=?"
                Dim cmdX As New OleDb.OleDbCommand(CmdSQL2, objConnection)
                cmdX.Parameters.AddWithValue("?", "" & DataGridView2.Item(5, I).Value)
                Dim rsX As OleDb.OleDbDataReader = cmdX.ExecuteReader
                Try
                    rsX.Read()
                    NewCodInterno = rsX.Item(0)
                    NewIVAConsigliata = rsX.Item(1)
                Finally
                    rsX.Close()
                End Try
            Catch ex As Exception

            End Try

            ' CH is always 'S' and ModPag is always 'Contanti'. The receipt number comes from
            ' TextBox23, the health card from TextBox20, the expense type from grid column 4 and
            ' NumeroCassa from TextBox21.
            CmdSQL2 = "INSERT INTO StoricoListaVenditeVariazione (IDOperazione,IDMerce,Descrizione,"
            CmdSQL2 = CmdSQL2 & "Qta,PrezzoUnitario,CodiceInterno,"
            CmdSQL2 = CmdSQL2 & "CH,IVA,DataLista,ModPag,"
            CmdSQL2 = CmdSQL2 & "NumScontrino,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES "
            CmdSQL2 = CmdSQL2 & "(?,?,?,"
            CmdSQL2 = CmdSQL2 & "?,?,?,"
            CmdSQL2 = CmdSQL2 & "'S',?,?,'Contanti',"
            CmdSQL2 = CmdSQL2 & "?,?,?,?,?)"
            ' OleDb parameters are matched to the ? marks by position, not by name, so these
            ' AddWithValue calls must stay in the same order as the column list above.
            cmd = New OleDb.OleDbCommand(CmdSQL2, objConnection)
            cmd.Parameters.AddWithValue("?", NewIDL)
            cmd.Parameters.AddWithValue("?", "" & DataGridView2.Item(5, I).Value)
            cmd.Parameters.AddWithValue("?", DataGridView2.Item(1, I).Value.ToString)
            cmd.Parameters.AddWithValue("?", "" & DataGridView2.Item(2, I).Value)
            cmd.Parameters.AddWithValue("?", "" & DataGridView2.Item(3, I).Value)
            cmd.Parameters.AddWithValue("?", NewCodInterno)
            cmd.Parameters.AddWithValue("?", NewIVAConsigliata)
            ' Stores only the first ten characters of the culture-formatted date, which drops the
            ' time part when the short date uses a four-digit year.
            cmd.Parameters.AddWithValue("?", DateTimePicker1.Value.Date.ToString.Substring(0, 10))
            cmd.Parameters.AddWithValue("?", TextBox23.Text)
            cmd.Parameters.AddWithValue("?", newIDS)
            cmd.Parameters.AddWithValue("?", TextBox20.Text)
            cmd.Parameters.AddWithValue("?", "" & DataGridView2.Item(4, I).Value)
            cmd.Parameters.AddWithValue("?", TextBox21.Text)
            ' The insert runs once for each grid row, so an empty grid writes nothing, yet NewIDL
            ' has still been advanced.
            Dim rs2 As OleDb.OleDbDataAdapter = cmd.ExecuteScalar
        Next
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
    End Sub

    ''' <summary>
    ''' Returns True when StoricoListaVendite already has at least one row with the receipt number
    ''' in TextBox23 on the date of DateTimePicker1, and closes the connection before returning.
    ''' </summary>
    Public Function GiàEmesso() As Boolean
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDb.OleDbCommand
        Dim rs As OleDb.OleDbDataReader
        Dim NumRecord As Integer
        Dim CMDSQL As String
        ' The date is written as a #month/day/year# literal, so the query does not depend on the
        ' user's date format. Single quotes in the receipt number are doubled so that they stay
        ' inside the string literal.
        CMDSQL = "SELECT Count(*) FROM StoricoListaVendite WHERE NumScontrino='" & TextBox23.Text.Replace("'", "''") & "' AND DataLista=#" & DateTimePicker1.Value.Month.ToString & "/" & DateTimePicker1.Value.Day.ToString & "/" & DateTimePicker1.Value.Year.ToString & "#"
        cmd = New OleDb.OleDbCommand(CMDSQL, objConnection)
        rs = cmd.ExecuteReader
        rs.Read()
        NumRecord = rs.Item(0)
        rs.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If NumRecord > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            Operazione = "I"
            Button5.Text = "(INVIO DIRETTO)" & vbCrLf & "SALVA SCONTRINO VENDITA E" & vbCrLf & "INVIA COME PRIMO INSERIMENTO"
            Button10.Text = "(INVIO TRAMITE DELEGATO)" & vbCrLf & "SALVA SCONTRINO VENDITA E" & vbCrLf & "ESPORTA FILE <XML> PER DELEGATO"
        End If
        ' The button that loses its check also raises CheckedChanged, so switching between options
        ' runs the refresh twice, but only the newly checked button sets Operazione.
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            Operazione = "C"
            Button5.Text = "(INVIO DIRETTO)" & vbCrLf & "SALVA OPERAZIONE" & vbCrLf & "INVIA COME CANCELLAZIONE"
            Button10.Text = "(INVIO TRAMITE DELEGATO)" & vbCrLf & "SALVA OPERAZIONE" & vbCrLf & "ESPORTA FILE <XML> PER DELEGATO"
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            Operazione = "V"
            Button5.Text = "(INVIO DIRETTO)" & vbCrLf & "SALVA OPERAZIONE" & vbCrLf & "INVIA COME VARIAZIONE"
            Button10.Text = "(INVIO TRAMITE DELEGATO)" & vbCrLf & "SALVA OPERAZIONE" & vbCrLf & "ESPORTA FILE <XML> PER DELEGATO"
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            Operazione = "R"
            Button5.Text = "(INVIO DIRETTO)" & vbCrLf & "SALVA OPERAZIONE" & vbCrLf & "INVIA COME RIMBORSO"
            Button10.Text = "(INVIO TRAMITE DELEGATO)" & vbCrLf & "SALVA OPERAZIONE" & vbCrLf & "ESPORTA FILE <XML> PER DELEGATO"
            ' A refund pre-fills TextBox13 with PivaP and shows the extra date, number and text
            ' fields with their labels.
            TextBox13.Text = PivaP
            DateTimePicker2.Visible = True
            TextBox9.Visible = True
            TextBox11.Visible = True
            Label9.Visible = True
            Label8.Visible = True
            Label10.Visible = True
            Label11.Visible = True
            Label12.Visible = True
            TextBox13.Visible = True
        Else
            DateTimePicker2.Visible = False
            TextBox9.Visible = False
            TextBox11.Visible = False
            Label9.Visible = False
            Label8.Visible = False
            Label10.Visible = False
            Label11.Visible = False
            Label12.Visible = False
            TextBox13.Visible = False
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        ' Any non-numeric entry empties the box, and that assignment raises this handler once more
        ' with the empty text.
        If Not IsNumeric(TextBox9.Text) Then TextBox9.Text = ""
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub
End Class
