' Records one fiscal receipt and all its dependent rows inside a single transaction on the shared
' objConnection, then filters typing in three amount boxes and prepares the form when it is first
' shown. emettifattura inserts the receipt header and reads back its table ID. Every later insert
' (rates, company header, customer, one content row per grid row, Table01, the optional Table03RF
' link, the Operazioni log) is keyed on that ID before the single Commit. It reads the Immediata
' field set by Button6_Click, and the ComboBox6 visibility that controlloartiva sets. It returns
' True only when execution reaches the end without an error.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO

Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

#Region " Procedura di Emissione Fatture "


    Private Function emettifattura() As Boolean

        ' Any runtime error jumps to errorHandler with the transaction still uncommitted, and the
        ' Boolean result keeps its default False, so Button6_Click stops before printing or
        ' clearing.
        On Error GoTo errorHandler

        Dim Mese As Integer
        Dim Giorno As Integer
        Dim Anno As Integer
        Dim data As DateTime
        Dim ConiugeNome As String = ""
        Dim Codice As String = ""
        Dim ID As Integer
        Dim comando0 As OleDbCommand
        Dim Ragione As String = ""
        Dim Indirizzo As String = ""
        Dim NumCaratt As String
        Dim CapCaratt As String
        Dim Cittaà As String
        Dim StatoCaratt As String
        Dim PIVACaratt As String
        Dim CodiceFiscale As String
        Dim RegistroCaratt As String
        Dim LogoCaratt As String
        Dim Nome As String
        Dim Cognome As String
        Dim Via As String
        Dim NumCiv As String
        Dim Cap As String
        Dim Città As String
        Dim Piva As String
        Dim CodFis As String
        Dim Stat As String
        Dim Provincia As Object

        NumCaratt = ""
        CapCaratt = ""
        Cittaà = ""
        StatoCaratt = ""
        PIVACaratt = ""
        CodiceFiscale = ""
        RegistroCaratt = ""
        LogoCaratt = ""
        comando0 = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            Call objConnection.Open()
        End If
        comando0.Connection = objConnection
        ' Closing the connection in errorHandler rolls back what this transaction wrote.
        Dim trans As OleDbTransaction = objConnection.BeginTransaction()

        'Registrazione
        ID = TextBox1.Text
        ' The date text is converted implicitly using the current culture. Text that is not a date
        ' raises an error here, before anything is written.
        data = TextBox2.Text
        Giorno = data.Day
        Mese = data.Month
        Anno = data.Year


        Dim pagamento As String = ComboBox4.Text


        ' Day, month and year are concatenated as plain integers. The six question marks are bound
        ' by position, so the AddWithValue calls below must stay in the same order as the column
        ' list: Numero, Pagamento, ST, SIN, SIM, ARTIVA.
        Dim cmd As New OleDbCommand("INSERT INTO RicevuteFiscali " & _
                                    "(Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) " & _
                                    "VALUES (?," & Giorno & "," & Mese & "," & Anno & ",?,?,?,?,?)", objConnection, trans)
        cmd.Parameters.AddWithValue("?", ID)
        cmd.Parameters.AddWithValue("?", pagamento)
        cmd.Parameters.AddWithValue("?", TextBox15.Text)
        cmd.Parameters.AddWithValue("?", TextBox16.Text)
        cmd.Parameters.AddWithValue("?", TextBox17.Text)
        cmd.Parameters.AddWithValue("?", ComboBox6.Text)

        ' ExecuteScalar runs the INSERT. Its return value is not used for anything after this
        ' assignment.
        Dim dtr As OleDbDataAdapter = cmd.ExecuteScalar

        'L'ID della registrazione appena generata.
        Dim comandoID As New OleDbCommand("SELECT ID FROM RicevuteFiscali WHERE Numero=? AND Anno=" & Anno & "", objConnection, trans)
        ' The lookup matches on the receipt number and year only. If more than one row shares
        ' them, Read returns whichever row comes first.
        comandoID.Parameters.AddWithValue("?", ID)
        Dim dtrID As OleDbDataReader = comandoID.ExecuteReader()

        dtrID.Read()
        ' From here on, ID holds the table key of the new receipt rather than the number typed in
        ' TextBox1, and every dependent insert uses it.
        ID = dtrID.Item(0)
        dtrID.Close()

        'CONTROLLO LE CARATTERISTICHE 
        Dim cmCaratt As New OleDbCommand("SELECT count(*) FROM DatiFatture", objConnection, trans)
        Dim dtrCaratt As OleDbDataReader = cmCaratt.ExecuteReader()
        dtrCaratt.Read()
        Dim Caratt = dtrCaratt.Item(0)
        dtrCaratt.Close()

        ' The company fields are read only when exactly one DatiFatture row exists. With zero or
        ' several rows, every header value stays an empty string, so empty text goes into
        ' IntestazioneRicevutaFiscale.
        If Caratt = 1 Then
            Dim cmtCaratt As New OleDbCommand("SELECT * FROM DatiFatture", objConnection, trans)
            dtRCaratt = cmtCaratt.ExecuteReader()

            dtRCaratt.Read()


            Ragione = dtRCaratt.Item(1).ToString
            Indirizzo = dtRCaratt.Item(2).ToString
            NumCaratt = dtRCaratt.Item(3).ToString
            CapCaratt = dtRCaratt.Item(4).ToString
            Cittaà = dtRCaratt.Item(5).ToString
            StatoCaratt = dtRCaratt.Item(6).ToString
            PIVACaratt = dtRCaratt.Item(7).ToString
            CodiceFiscale = dtRCaratt.Item(8).ToString
            RegistroCaratt = dtRCaratt.Item(9).ToString
            LogoCaratt = dtRCaratt.Item(10).ToString
            ' Single quotes are doubled because these values are concatenated into quoted SQL
            ' literals further down rather than passed as parameters.
            Ragione = Ragione.Replace("'", "''")
            Indirizzo = Indirizzo.Replace("'", "''")
            NumCaratt = NumCaratt.Replace("'", "''")
            CapCaratt = CapCaratt.Replace("'", "''")
            Cittaà = Cittaà.Replace("'", "''")
            StatoCaratt = StatoCaratt.Replace("'", "''")
            PIVACaratt = PIVACaratt.Replace("'", "''")
            CodiceFiscale = CodiceFiscale.Replace("'", "''")
            RegistroCaratt = RegistroCaratt.Replace("'", "''")
            LogoCaratt = LogoCaratt.Replace("'", "''")
            dtRCaratt.Close()
        End If

        'Richiamo Principale
        Dim cmdIVA As New OleDbCommand("INSERT INTO IvaRicFisc " & _
                                    "(IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES " & _
                                    "(" & ID & ",?,?,?,?)", objConnection, trans)
        ' The four rates are parsed with the invariant culture, so a dot is the decimal separator
        ' whatever the machine's culture is. Text that is not a number raises an error, which
        ' rolls the receipt back.
        cmdIVA.Parameters.AddWithValue("?", Decimal.Parse(Standard.Principale.IVA1.Text, CultureInfo.InvariantCulture))
        cmdIVA.Parameters.AddWithValue("?", Decimal.Parse(Standard.Principale.IVA2.Text, CultureInfo.InvariantCulture))
        cmdIVA.Parameters.AddWithValue("?", Decimal.Parse(Standard.Principale.IVA3.Text, CultureInfo.InvariantCulture))
        cmdIVA.Parameters.AddWithValue("?", Decimal.Parse(Standard.Principale.IVA4.Text, CultureInfo.InvariantCulture))

        Dim dtrIVA As OleDbDataAdapter = cmdIVA.ExecuteScalar

        'Inserimento Dati Fattura
        Dim CmdFatt As New OleDbCommand("INSERT INTO IntestazioneRicevutaFiscale(Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) " & _
                                        "VALUES (" & ID & ",'" & Ragione & "','" & Indirizzo & "','" & NumCaratt & "','" & CapCaratt & "','" & Cittaà & "','" & StatoCaratt & "','" & PIVACaratt & "','" & CodiceFiscale & "','" & RegistroCaratt & "','" & LogoCaratt & "')", objConnection, trans)

        Dim dtrfatt As OleDbDataAdapter = CmdFatt.ExecuteScalar

        'Inserimento Dati Cliente
        '-Cerco cliente esistente

        Dim ClienteID As String = ""
        ' A stored customer is looked up only when Immediata is 0 and ComboBox1 has a selection.
        ' Button6_Click sets Immediata to 1 before calling, so that path always uses ClienteID 0.
        If Immediata = 0 And ComboBox1.SelectedIndex <> -1 Then
            ClienteID = CLIENTE(ComboBox1.SelectedIndex)
        Else
            ClienteID = 0
        End If
        Dim cmd00 As New OleDbCommand("SELECT count(*) FROM Anagrafica WHERE ID=" & ClienteID & "", objConnection, trans)
        Dim dtr00 As OleDbDataReader = cmd00.ExecuteReader()
        dtr00.Read()
        ' Exactly one matching Anagrafica row means the stored customer data is copied. Otherwise
        ' the fields typed on the form are used instead.
        If dtr00.Item(0) = 1 Then
            Dim cmt As New OleDbCommand("SELECT * FROM Anagrafica WHERE ID=" & ClienteID & "", objConnection, trans)
            Dim dtRAna As OleDbDataReader = cmt.ExecuteReader()

            dtRAna.Read()

            ConiugeNome = dtRAna.Item(1).ToString
            Cognome = dtRAna.Item(2).ToString
            Nome = dtRAna.Item(3).ToString
            Piva = dtRAna.Item(8).ToString
            Via = dtRAna.Item(9).ToString
            NumCiv = dtRAna.Item(10).ToString
            Cap = dtRAna.Item(7).ToString
            Stat = dtRAna.Item(17).ToString
            CodFis = dtRAna.Item(4).ToString
            ' Provincia is declared as Object, so the Replace on it is resolved at run time.
            Provincia = dtRAna.Item(31).ToString
            Città = dtRAna.Item(11).ToString
            Nome = Nome.Replace("'", "''")
            ConiugeNome = ConiugeNome.Replace("'", "''")
            Cognome = Cognome.Replace("'", "''")
            Piva = Piva.Replace("'", "''")
            Via = Via.Replace("'", "''")
            NumCiv = NumCiv.Replace("'", "''")
            Cap = Cap.Replace("'", "''")
            Stat = Stat.Replace("'", "''")
            CodFis = CodFis.Replace("'", "''")
            Provincia = Provincia.Replace("'", "''")
            Città = Città.Replace("'", "''")
            dtRAna.Close()
            Dim Intestaz As Object = ""
            ' Intestaz is "R" when RadioButton1 is checked. Otherwise it is "CN", except that an
            ' immediate receipt with a name in TextBox20 still gets "R".
            If RadioButton1.Checked = True Then
                Intestaz = "R"
            Else
                Intestaz = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then
                    Intestaz = "R"
                End If
            End If

            'Dati fatturazione cliente
            Codice = "INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) " & _
                    "VALUES (" & ID & ",'" & ConiugeNome & "','" & Cognome & "','" & Nome & "','" & Piva & "','" & Via & "','" & NumCiv & "','" & Cap & "','" & Stat & "','" & CodFis & "','" & Città & "','" & Provincia & "','" & Intestaz & "')"
            Dim cmdF As New OleDbCommand(Codice, objConnection, trans)

            Dim dtrCliFatt As OleDbDataAdapter = cmdF.ExecuteScalar

        Else
            ' ClienteID is a string compared with 0, so the warning appears only when a real
            ' customer was selected but no longer has exactly one row.
            If ClienteID <> 0 Then
                MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "La Ricevuta Fiscale sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            End If
            ' The text boxes themselves are rewritten with doubled quotes so the INSERT below can
            ' embed them in literals. Lines from 462 onward turn each doubled quote back into one,
            ' so the form shows the typed text again.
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
            ' Unlike the stored-customer branch, this path has no Immediata override, so only
            ' RadioButton1 decides the value.
            Dim Intestaz As Object = ""
            If RadioButton1.Checked = True Then
                Intestaz = "R"
            Else
                Intestaz = "CN"
            End If

            'Dati fatturazione cliente
            Codice = "INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) " & _
                    "VALUES (" & ID & ",'" & TextBox20.Text & "','" & TextBox19.Text & "','" & TextBox21.Text & "','" & TextBox4.Text & "','" & TextBox5.Text & "','" & TextBox7.Text & "','" & TextBox3.Text & "','" & TextBox8.Text & "','" & TextBox9.Text & "','" & TextBox18.Text & "','" & TextBox22.Text & "','" & Intestaz & "')"
            Dim cmdF As New OleDbCommand(Codice, objConnection, trans)


            Dim dtrCliFatt As OleDbDataAdapter = cmdF.ExecuteScalar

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


        'Inserimento Dati Contenuto delle Fatture
        Dim Descrizione As String
        Dim Codcons As String
        Dim Prezzo As String
        Dim ALI As String
        Dim SC As String
        Dim QU As String
        Dim ScontoRiga As Double
        Dim P2 As String
        Dim CODICE2 As String

        ' Each grid row becomes one ContenutoRicevutaFiscale row under the same receipt ID. An
        ' empty grid writes no content rows, although Button6_Click requires at least one row.
        For i = 0 To DataGridView1.RowCount - 1

            Descrizione = Me.DataGridView1.Rows(i).Cells(3).Value
            Codcons = Me.DataGridView1.Rows(i).Cells(0).Value
            QU = Me.DataGridView1.Rows(i).Cells(1).Value
            Prezzo = Me.DataGridView1.Rows(i).Cells(2).Value
            SC = Me.DataGridView1.Rows(i).Cells(4).Value
            ALI = Me.DataGridView1.Rows(i).Cells(9).Value
            P2 = Me.DataGridView1.Rows(i).Cells(6).Value
            CODICE2 = Me.DataGridView1.Rows(i).Cells(7).Value

            ' Column 6 is divided as a number, so a value of 10 gives 0.1. A cell that is empty or
            ' not numeric raises an error and rolls back the whole receipt.
            ScontoRiga = DataGridView1.Rows(i).Cells(6).Value / 100
            Dim Contenuto As String
            Contenuto = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) " & _
                    "VALUES (" & ID & ",?,?,?,?,?,?,?,?)"
            Dim cmd2 As New OleDbCommand(Contenuto, objConnection, trans)
            ' The eight parameters bind by position, not by name. If(x, "") turns a cell holding
            ' Nothing into an empty string.
            cmd2.Parameters.AddWithValue("?", If(Descrizione, ""))
            cmd2.Parameters.AddWithValue("?", If(Codcons, ""))
            cmd2.Parameters.AddWithValue("?", If(QU, ""))
            cmd2.Parameters.AddWithValue("?", If(SC, ""))
            ' CStr formats the fraction using the current culture before it is sent as text.
            cmd2.Parameters.AddWithValue("?", CStr(ScontoRiga))
            cmd2.Parameters.AddWithValue("?", If(CODICE2, ""))
            cmd2.Parameters.AddWithValue("?", If(Prezzo, ""))
            cmd2.Parameters.AddWithValue("?", If(ALI, ""))

            Dim dtrF As OleDbDataAdapter = cmd2.ExecuteScalar

        Next
        'FINE Inserimenti dati contenuto fattura

        'Table01 e Table03RF prendono l'ID della ricevuta appena inserita.
        Dim IDmax As Integer = ID

        Dim TitoloRT As String = TextBox23.Text
        TitoloRT = TitoloRT.ToString.Replace("'", "''")

        ' Table01 stores the receipt's table ID as text, together with the title from TextBox23
        ' with its quotes doubled.
        Dim cmd5 As New OleDbCommand("INSERT INTO Table01 (CampoA7,CampoA8) VALUES ('" & IDmax & "','" & TitoloRT & "')", objConnection, trans)
        Dim dtrID3 As OleDbDataAdapter = cmd5.ExecuteScalar



        'FINE

        'ASSOCIO 
        If ComboBox6.Visible = True Then
            Dim NomeArt As String = ""
            Dim IDArt As String = ""
            NomeArt = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            ' Typographic apostrophes are also turned into doubled straight quotes. After the
            ' restore on the next lines, TextBox13 shows straight apostrophes where curly ones
            ' were typed.
            TextBox13.Text = TextBox13.Text.Replace("’", "''")
            IDArt = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")


            Dim cmdArtS As New OleDbCommand("INSERT INTO Table03RF (Codice,CampoA1,Note1) VALUES ('" & IDmax.ToString & "','" & NomeArt & "','" & IDArt & "')", objConnection, trans)
            Dim DTRArtS As OleDbDataAdapter = cmdArtS.ExecuteScalar()

            ' The association row is found again by its Codice, which is the receipt ID as text.
            ' If several rows share it, the first one read is used.
            Dim cmdARtS2 As New OleDbCommand("SELECT ID FROM Table03RF WHERE Codice='" & IDmax & "'", objConnection, trans)
            Dim dtrARtS2 As OleDbDataReader = cmdARtS2.ExecuteReader()
            dtrARtS2.Read()
            Dim IDARTS = dtrARtS2.Item(0)
            dtrARtS2.Close()

            ' ARTIVA on the receipt is overwritten with the Table03RF row ID, replacing the
            ' ComboBox6 text inserted earlier.
            Dim CmdArtS3 As New OleDbCommand("UPDATE RicevuteFiscali SET ARTIVA='" & IDARTS.ToString & "' WHERE ID=" & IDmax & "", objConnection, trans)
            Dim DtrARtS3 As OleDbDataAdapter = CmdArtS3.ExecuteScalar
        End If
        'END

        If objConnection.State = ConnectionState.Closed Then
            Call objConnection.Open()
        End If

        'Registro Operazione nel Login
        '----------------------------------------------------------------------------------------
        Dim Utente As String
        Utente = Principale.TextBox6.Text
        Utente = Utente.Replace("'", "''")

        ' The time is built without padding, so 09:05 is stored as "9:5". Only the description
        ' text is a parameter.
        Dim Login As New OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES " & _
                                      "('" & Now.Date() & "','" & Now.Hour & ":" & Now.Minute & "',?,'" & Utente & "');", objConnection, trans)
        Login.Parameters.AddWithValue("?", "Emessa la Ricevuta Fiscale N°" & TextBox1.Text & " del " & TextBox2.Text)

        Dim dtr5 As OleDbDataAdapter = Login.ExecuteScalar
        ' Commit is the only point where the receipt becomes permanent. Every statement above runs
        ' inside trans.
        trans.Commit()

        '-----------------------------------------------------------------------------------------

        If objConnection.State = ConnectionState.Open Then
            Call objConnection.Close()
        End If

        ' dtr00 stays open from the customer count through both customer branches, so it is closed
        ' only here and in errorHandler.
        dtr00.Close()

        If objConnection.State = ConnectionState.Open Then
            Call objConnection.Close()
        End If

        ' Resetting Immediata lets the next call made with a ComboBox1 selection use the stored
        ' customer again.
        Immediata = 0
        emettifattura = True

' A successful run falls through this label with Err.Number equal to 0, so the block is skipped
' and the function returns True.
errorHandler:

        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString _
                & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The reader and connection are closed here too. Closing the connection discards
            ' whatever the uncommitted transaction wrote.
            If Not dtr00 Is Nothing AndAlso Not dtr00.IsClosed Then
                dtr00.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                Call objConnection.Close()
            End If
            Exit Function
        End If

    End Function

#End Region

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (8) and comma (44) are accepted, which matches the comma decimal
        ' format that cancellatutto writes.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears the "0,00" placeholder so the user types a fresh amount instead of
        ' editing the zero.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub InsRicevutaFiscale_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' controlloDS can close the form when no company header data exists. RiempiTipoDiSpesa
        ' still runs in this handler after that call.
        controlloDS()
        RiempiTipoDiSpesa()
    End Sub

    ''' <summary>
    ''' Fills ComboBox8 from the newest SistemaTSOpzioni row, ordered by descending ID. A blank
    ''' entry comes first, then each code whose flag column equals 1.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()

        ComboBox8.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            Call objConnection.Open()
        End If

        Dim p As String = "SELECT count(*) FROM SistemaTSOpzioni"
        Dim c0 As New OleDbCommand(p, objConnection)
        Dim dtr0 As OleDbDataReader = c0.ExecuteReader()
        dtr0.Read()
        Dim ID1 As Integer = dtr0.Item(0)
        dtr0.Close()
        ' With no option rows, the list stays empty and nothing is selected, because the method
        ' returns before the blank entry is added.
        If (ID1 = 0) Then
            objConnection.Close()
            Exit Sub
        End If

        p = "SELECT * FROM SistemaTSOpzioni Order By ID Desc"
        Dim c As New OleDbCommand(p, objConnection)
        Dim dtr As OleDbDataReader = c.ExecuteReader()
        dtr.Read()
        '-----------------------------
        ComboBox8.Items.Add("  ")

        ' Column 12 is checked first, so "AA" sits right after the blank entry while columns 1 to
        ' 11 follow in order.
        If dtr.Item(12) = 1 Then
            ComboBox8.Items.Add("AA")
        End If
        If dtr.Item(1) = 1 Then
            ComboBox8.Items.Add("TK")
        End If
        If dtr.Item(2) = 1 Then
            ComboBox8.Items.Add("FC")
        End If
        If dtr.Item(3) = 1 Then
            ComboBox8.Items.Add("FV")
        End If
        If dtr.Item(4) = 1 Then
            ComboBox8.Items.Add("SV")
        End If
        If dtr.Item(5) = 1 Then
            ComboBox8.Items.Add("SP")
        End If
        If dtr.Item(6) = 1 Then
            ComboBox8.Items.Add("AD")
        End If
        If dtr.Item(7) = 1 Then
            ComboBox8.Items.Add("AS")
        End If
        If dtr.Item(8) = 1 Then
            ComboBox8.Items.Add("SR")
        End If
        If dtr.Item(9) = 1 Then
            ComboBox8.Items.Add("CT")
        End If
        If dtr.Item(10) = 1 Then
            ComboBox8.Items.Add("PI")
        End If
        If dtr.Item(11) = 1 Then
            ComboBox8.Items.Add("IC")
        End If

        dtr.Close()

        If objConnection.State = ConnectionState.Open Then
            Call objConnection.Close()
        End If
        ' Selection works by string equality, so this value must match the two-space entry added
        ' above exactly.
        ComboBox8.SelectedItem = "  "

    End Sub

End Class
