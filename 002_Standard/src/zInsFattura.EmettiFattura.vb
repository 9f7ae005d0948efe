' Saves a new invoice into MySQL from this form's fields and grid. It also limits three amount
' boxes to numeric input, sets up the form when it is shown, and handles the button that issues
' the invoice. emettifattura works through a fixed sequence on the shared objConnection. It
' inserts the header into Fatture and reads back that row's ID, then uses the ID as the key for
' the heading, VAT, customer, line-item, reference, optional note and Operazioni log inserts. The
' ID lookup must follow the header insert and come before every dependent insert. Button2_Click
' sets Immediata to 1 before calling emettifattura, which resets it to 0 only on success.
Imports MySql.Data.MySqlClient

Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides the MarchioCE column ("SI" when checked, "NO" otherwise); zInsFattura_Shown
    ''' pre-checks it from Principale.TextBoxMarchioCE.
    ''' </summary>
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' When checked, the header's IPC column gets 1; otherwise it gets 0.
    ''' </summary>
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Disabled by zInsFattura_Shown when Principale.TextBoxDEMO holds "1".
    ''' </summary>
    Friend WithEvents Button11 As System.Windows.Forms.Button
    ''' <summary>
    ''' Its text is stored as Numerazione and is also part of the lookup, with Numero and Anno, that
    ''' finds the new header's ID.
    ''' </summary>
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Its text is saved as CampoA2 in Table01 next to the invoice ID.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextBox15 to TextBox17 accept only digits, comma and backspace, and clear a "0,00"
    ''' placeholder on click; their text goes to ST, SIN and SIM.
    ''' </summary>
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns True only when every step up to the log insert completes. An error sends control to
    ''' Errore, where the result is left at its Boolean default of False, so Button2_Click stops
    ''' before printing.
    ''' </summary>
    Private Function emettifattura() As Boolean

        ' Any runtime error jumps to Errore and skips every later insert. The connection is
        ' then closed at Errore.
        On Error GoTo Errore

        ' Holds each grid row's discount divided by 100, reused on every pass of the line loop.
        Dim ReOdV As Double

        Dim NOMEFATT As String = ""
        Dim CognomeFATT As String = ""
        Dim ViaFATT As String = ""
        Dim NFATT As String = ""
        Dim CapFATT As String = ""
        Dim CittaFATT As String = ""
        Dim StatoFATT As String = ""
        Dim PIVAFatt As String = ""
        Dim CodFiscFATT As String = ""
        Dim RegimeFATT As String = ""

        Dim oCmd As MySqlCommand
        Dim oRDR As MySqlDataAdapter

        '*******************************************************************************************
        Dim OBJPER As Date
        Dim Anno As Integer
        Dim Mese As Integer
        Dim Giorno As Integer
        '*******************************************************************************************

        Dim Bollo As Integer
        Dim STerzemano As String
        Dim Riferimento As String

        Dim sSQL As String
        Dim sFATT As String
        Dim NUMFATT As Integer

        ' Controllo se la connessione è stata aperta
        ' ******************************************
        If objConnection.State = ConnectionState.Closed Then
            ' The connection is opened here and checked again after numerofattura, so the header
            ' insert runs on an open connection whatever state that call leaves it in.
            objConnection.Open()
        End If
        ' ******************************************

        ' ------------------------------------------------------------------------------------------------------------------
        ' RECUPERO NUMERO FATTURA
        ' ------------------------------------------------------------------------------------------------------------------
        numerofattura()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        '
        ' ------------------------------------------------------------------------------------------------------------------
        ' REGISTRAZIONE TESTATA FATTURA
        ' ------------------------------------------------------------------------------------------------------------------
        NUMFATT = TextBox1.Text
        ' The text is converted to Date using the current culture; text that cannot be parsed ends
        ' the method at Errore before any insert.
        OBJPER = TextBox2.Text
        Giorno = OBJPER.Day    'giorno
        Mese = OBJPER.Month    'mese
        Anno = OBJPER.Year     'anno
        Bollo = 0

        If CheckBox3.Checked = True Then
            Bollo = 1
        End If


        ' MarchioCE is stored as the text "SI" or "NO". This is the same value that
        ' zInsFattura_Shown checks on Principale.TextBoxMarchioCE.
        STerzemano = "NO"
        If CheckBox4.Checked = True Then
            STerzemano = "SI"
        End If

        ' Day, month, year and Bollo are concatenated as numbers, while every text value goes in
        ' as a parameter. For example, with CheckBox3 checked the statement contains IPC value 1.
        sFATT = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (@Numero," & Giorno & "," & Mese & "," & Anno & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione," & Bollo & ",@MarchioCE)"

        oCmd = New MySqlCommand(sFATT, objConnection)
        oCmd.Parameters.AddWithValue("@Numero", TextBox1.Text)
        oCmd.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        oCmd.Parameters.AddWithValue("@ST", TextBox15.Text)
        oCmd.Parameters.AddWithValue("@SIN", TextBox16.Text)
        oCmd.Parameters.AddWithValue("@SIM", TextBox17.Text)
        oCmd.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        oCmd.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        oCmd.Parameters.AddWithValue("@MarchioCE", STerzemano)
        oRDR = oCmd.ExecuteScalar

        ' Finds the header just inserted by number, year and numbering series. If several rows
        ' match, the first row returned is used; if none match, Item(0) throws and control goes to
        ' Errore with the header already saved.
        sFATT = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=" & Anno & " AND Numerazione=@Numerazione"
        Dim Comm1 As New MySqlCommand(sFATT, objConnection)
        Comm1.Parameters.AddWithValue("@Numero", TextBox1.Text)
        Comm1.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)

        Dim Read1 As MySqlDataReader
        Read1 = Comm1.ExecuteReader()
        Read1.Read()
        ' CONTO_ANAG is the invoice ID and the key written into every later insert of this method.
        Dim CONTO_ANAG As Integer = Read1.Item(0)
        Read1.Close()
        '
        ' ------------------------------------------------------------------------------------------------------------------
        ' TRATTAMENTO INTESTAZIONE FATTURA
        ' ------------------------------------------------------------------------------------------------------------------
        sFATT = "SELECT count(*) FROM DatiFatture"
        Dim Comm As New MySqlCommand(sFATT, objConnection)

        Dim Read As MySqlDataReader
        Read = Comm.ExecuteReader
        Read.Read()
        Dim n1 = Read.Item(0)
        Read.Close()
        If n1 = 1 Then
            sFATT = "SELECT * FROM DatiFatture"
            Dim Comm2 As New MySqlCommand(sFATT, objConnection)
            Dim Read2 As MySqlDataReader
            Read2 = Comm2.ExecuteReader
            Read2.Read()
            ' Columns are read by position 1 to 10 and column 0 is skipped, so reordering
            ' DatiFatture's columns changes what lands in each variable.
            NOMEFATT = Read2.Item(1).ToString
            CognomeFATT = Read2.Item(2).ToString
            ViaFATT = Read2.Item(3).ToString
            NFATT = Read2.Item(4).ToString
            CapFATT = Read2.Item(5).ToString
            CittaFATT = Read2.Item(6).ToString
            StatoFATT = Read2.Item(7).ToString
            PIVAFatt = Read2.Item(8).ToString
            CodFiscFATT = Read2.Item(9).ToString
            RegimeFATT = Read2.Item(10).ToString
            Read2.Close()
        End If

        ' Writes one heading row for the invoice, keyed by CONTO_ANAG.
        sFATT = "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & CONTO_ANAG & ",@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"

        Dim Comm3 As New MySqlCommand(sFATT, objConnection)
        Comm3.Parameters.AddWithValue("@Nome", NOMEFATT)
        Comm3.Parameters.AddWithValue("@Via", CognomeFATT)
        Comm3.Parameters.AddWithValue("@N", ViaFATT)
        Comm3.Parameters.AddWithValue("@CAP", NFATT)
        Comm3.Parameters.AddWithValue("@Citta", CapFATT)
        Comm3.Parameters.AddWithValue("@Stato", CittaFATT)
        Comm3.Parameters.AddWithValue("@Piva", StatoFATT)
        Comm3.Parameters.AddWithValue("@CF", PIVAFatt)
        Comm3.Parameters.AddWithValue("@Reg", CodFiscFATT)
        Comm3.Parameters.AddWithValue("@Logo", RegimeFATT)
        Dim Read3 As MySqlDataAdapter
        Read3 = Comm3.ExecuteScalar

        ' The four VAT rates are taken as text from the main form Principale and stored once per
        ' invoice.
        sFATT = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & CONTO_ANAG & ",@IVA1,@IVA2,@IVA3,@IVA4)"

        Dim Comm4 As New MySqlCommand(sFATT, objConnection)
        Comm4.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
        Comm4.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
        Comm4.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
        Comm4.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
        Dim Read4 As MySqlDataAdapter
        Read4 = Comm4.ExecuteScalar
        '
        ' ------------------------------------------------------------------------------------------------------------------
        ' TRATTAMENTO CLIENTE FATTURA
        ' ------------------------------------------------------------------------------------------------------------------
        '
        Dim ClienteFatturaCONTO As String = ""
        '
        If Immediata = 0 Then ' Immediata a zero significa che è stato preventivamente selezionato un cliente dall'elenco
            ' The customer ID comes from CLIENTE at the position selected in ComboBox1.
            ClienteFatturaCONTO = CLIENTE(ComboBox1.SelectedIndex)
        Else
            ' Assigning 0 to the String gives "0", so the count below looks for Anagrafica row ID
            ' 0.
            ClienteFatturaCONTO = 0 ' Immediata a "1" è cliente estemporaneo con registrazione immediata su anagrafica
        End If
        '

        sSQL = "SELECT count(*) FROM Anagrafica WHERE ID=" & ClienteFatturaCONTO & ""
        Dim Comm11 As New MySqlCommand(sSQL, objConnection)
        Dim Read11 As MySqlDataReader
        Read11 = Comm11.ExecuteReader()
        Read11.Read()
        Dim XXXID As Integer = Read11.Item(0)
        Read11.Close()
        '
        If XXXID = 1 Then ' Cliente preventivamente selezionato in Anagrafica o registrato su anagrafica in modo immediato

            ' Anagrafica columns are read by position, not in table order. For example, city comes
            ' from column 7 and the fiscal code from column 31.
            sSQL = "SELECT * FROM Anagrafica WHERE ID=" & ClienteFatturaCONTO & ""
            Dim Comm20 As New MySqlCommand(sSQL, objConnection)
            Dim Read20 As MySqlDataReader
            Read20 = Comm20.ExecuteReader()
            Read20.Read()
            Dim RagSociale As String
            RagSociale = Read20.Item(1).ToString
            Dim Cognome As String
            Cognome = Read20.Item(2).ToString
            Dim nome As String
            nome = Read20.Item(3).ToString
            Dim via As String
            via = Read20.Item(8).ToString
            Dim n As String
            n = Read20.Item(9).ToString
            Dim cap As String
            cap = Read20.Item(10).ToString
            Dim citta As String
            citta = Read20.Item(7).ToString
            Dim PROVINCIA As String
            PROVINCIA = Read20.Item(17).ToString
            Dim stato As String
            stato = Read20.Item(4).ToString
            Dim piva As String
            piva = Read20.Item(11).ToString

            '**************************************************************
            '*** 05/11/2012 - Nella stampa della fattura veniva riportato  
            '***              un campo CF che, nel ClienteFatture NON 
            '***              viene memorizzato.
            '***              E' stato aggiunto...
            Dim CodiceFiscale
            CodiceFiscale = Read20.Item(31).ToString
            '**************************************************************

            Read20.Close()

            Dim IntestCF As String = ""

            ' "R" when RadioButton1 is checked; otherwise "CN", unless this is an immediate
            ' customer with TextBox20 filled. For example, Immediata 1, RadioButton1 off and
            ' TextBox20 "X" gives "R".
            If RadioButton1.Checked = True Then
                IntestCF = "R"
            Else
                IntestCF = "CN"

                If Immediata = 1 And TextBox20.Text <> "" Then
                    IntestCF = "R"
                End If

            End If

            ' Same column list as the form-field branch below, so both branches produce the same
            ' ClienteFattura row shape.
            sSQL = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & CONTO_ANAG & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"

            Dim Comm00 As New MySqlCommand(sSQL, objConnection)
            Comm00.Parameters.AddWithValue("@RagSociale", RagSociale)
            Comm00.Parameters.AddWithValue("@Cognome", Cognome)
            Comm00.Parameters.AddWithValue("@Nome", nome)
            Comm00.Parameters.AddWithValue("@Via", via)
            Comm00.Parameters.AddWithValue("@N", n)
            Comm00.Parameters.AddWithValue("@CAP", cap)
            Comm00.Parameters.AddWithValue("@Citta", citta)
            Comm00.Parameters.AddWithValue("@Piva", PROVINCIA)
            Comm00.Parameters.AddWithValue("@CF", stato)
            Comm00.Parameters.AddWithValue("@Stato", piva)
            Comm00.Parameters.AddWithValue("@Provincia", CodiceFiscale)
            Comm00.Parameters.AddWithValue("@Intestazione", IntestCF)
            Dim Read00 As MySqlDataAdapter
            Read00 = Comm00.ExecuteScalar

        Else

            If ClienteFatturaCONTO = 0 Then
                MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "La fattura sarà emessa con i dati visualizzati.", vbExclamation)
            End If

            Dim Intestazione As String
            Intestazione = ""
            ' In this branch only RadioButton1 decides, with no TextBox20 override.
            If RadioButton1.Checked = True Then
                Intestazione = "R"
            Else
                Intestazione = "CN"
            End If

            '*09/11/12* INIZIO> Se non lo metto, la fattura non la vede in Modifica
            sSQL = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & CONTO_ANAG & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"
            '*09/11/12* FINE

            Dim Comm00 As New MySqlCommand(sSQL, objConnection)
            ' Customer values are taken exactly as shown in the form's text boxes.
            Comm00.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
            Comm00.Parameters.AddWithValue("@Cognome", TextBox19.Text)
            Comm00.Parameters.AddWithValue("@Nome", TextBox21.Text)
            Comm00.Parameters.AddWithValue("@Via", TextBox4.Text)
            Comm00.Parameters.AddWithValue("@N", TextBox5.Text)
            Comm00.Parameters.AddWithValue("@CAP", TextBox7.Text)
            Comm00.Parameters.AddWithValue("@Citta", TextBox3.Text)
            Comm00.Parameters.AddWithValue("@Piva", TextBox8.Text)
            Comm00.Parameters.AddWithValue("@CF", TextBox9.Text)
            Comm00.Parameters.AddWithValue("@Stato", TextBox18.Text)
            Comm00.Parameters.AddWithValue("@Provincia", TextBox22.Text)
            Comm00.Parameters.AddWithValue("@Intestazione", Intestazione)
            Dim Read00 As MySqlDataAdapter
            Read00 = Comm00.ExecuteScalar

        End If

        ' Inserts one ContenutoFattura row per grid row. A failure part-way through jumps to
        ' Errore, and the rows already inserted stay saved.
        For num As Integer = 0 To (DataGridView1.RowCount - 1)
            Dim DESCRIZIONE As String
            Dim QUANTITA As String
            Dim PREZZO As String
            Dim UNITA As String
            Dim PREZZOImp As String
            Dim PREZZO3 As String
            Dim SCONTO As String
            Dim IVA As String
            Dim Sconto2 As String

            UNITA = DataGridView1.Rows(num).Cells(3).Value
            QUANTITA = DataGridView1.Rows(num).Cells(0).Value
            ' Commas become dots so decimals reach MySQL with a point; for example "12,50" becomes
            ' "12.50". ToString on an empty cell throws and ends the method at Errore.
            PREZZO = DataGridView1.Rows(num).Cells(1).Value.ToString().Replace(",", ".")
            DESCRIZIONE = DataGridView1.Rows(num).Cells(2).Value
            PREZZOImp = DataGridView1.Rows(num).Cells(4).Value.ToString().Replace(",", ".")
            PREZZO3 = DataGridView1.Rows(num).Cells(9).Value.ToString().Replace(",", ".")
            SCONTO = DataGridView1.Rows(num).Cells(6).Value
            IVA = DataGridView1.Rows(num).Cells(7).Value.ToString().Replace(",", ".")

            ' Converts the percentage to a fraction, for example 10 to 0.1. Assigning it to a
            ' String uses the current culture, which can give "0,1", so the next line turns that
            ' into "0.1".
            ReOdV = DataGridView1.Rows(num).Cells(6).Value / 100
            Sconto2 = ReOdV
            Sconto2 = Sconto2.Replace(",", ".")

            sFATT = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & CONTO_ANAG & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"

            Dim Comm5 As New MySqlCommand(sFATT, objConnection)
            Comm5.Parameters.AddWithValue("@Descrizione", UNITA)
            Comm5.Parameters.AddWithValue("@Un", QUANTITA)
            Comm5.Parameters.AddWithValue("@Quantita", PREZZO)
            Comm5.Parameters.AddWithValue("@PrezzoUni", PREZZOImp)
            Comm5.Parameters.AddWithValue("@AliquotaIVA", Sconto2)
            Comm5.Parameters.AddWithValue("@Sconto", IVA)
            Comm5.Parameters.AddWithValue("@CODICE", DESCRIZIONE)
            Comm5.Parameters.AddWithValue("@Prez3", PREZZO3)
            Dim Read5 As MySqlDataAdapter
            Read5 = Comm5.ExecuteScalar

        Next

        ' REGISTRAZIONE RIFERIMENTO FATTURA
        ' ------------------------------------------------------------------------------------------------------------------
        '

        Dim IDatt As Integer = CONTO_ANAG

        Riferimento = TextBox23.Text

        ' The invoice ID is quoted as text in CampoA1, and the reference goes in as a parameter.
        sSQL = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('" & IDatt & "',@CampoA2)"

        Dim Comm6 As New MySqlCommand(sSQL, objConnection)
        Comm6.Parameters.AddWithValue("@CampoA2", Riferimento)
        Dim Read6 As MySqlDataAdapter
        Read6 = Comm6.ExecuteScalar


        ' Runs only when ComboBox6 is visible. The note is stored in Table03 under the invoice ID,
        ' then that Table03 row's ID replaces the ComboBox6 text written into Fatture.ARTIVA
        ' earlier.
        If ComboBox6.Visible = True Then
            Dim TESTO1 As String = ""
            Dim TESTO As String = ""

            TESTO1 = ComboBox6.Text
            ' Curly apostrophes are replaced with straight ones in the text box itself, so the
            ' user also sees the change.
            TextBox13.Text = TextBox13.Text.Replace("’", "'")
            TESTO = TextBox13.Text

            sSQL = "INSERT INTO Table03 (Codice,CampoA1,Note1) VALUES ('" & IDatt.ToString & "',@CampoA1,@Note1)"

            Dim Comm62 As New MySqlCommand(sSQL, objConnection)
            Comm62.Parameters.AddWithValue("@CampoA1", TESTO1)
            Comm62.Parameters.AddWithValue("@Note1", TESTO)
            Dim Read62 As MySqlDataAdapter
            Read62 = Comm62.ExecuteScalar

            ' If several Table03 rows share this Codice, the first row returned is used.
            sSQL = "SELECT ID FROM Table03 WHERE Codice='" & IDatt & "'"
            Dim Comm63 As New MySqlCommand(sSQL, objConnection)
            Dim Reader63 As MySqlDataReader
            Reader63 = Comm63.ExecuteReader
            Reader63.Read()
            Dim DIdati As Object = Reader63.Item(0)
            Reader63.Close()

            sSQL = "UPDATE Fatture SET ARTIVA='" & DIdati.ToString & "' WHERE ID=" & IDatt & ""

            Dim Comm82 As New MySqlCommand(sSQL, objConnection)
            Dim Read82 As MySqlDataAdapter
            Read82 = Comm82.ExecuteScalar

        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim operatore As String


        ' The operator name logged with the operation is read from Principale.TextBox6.
        operatore = Principale.TextBox6.Text

        sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"

        Dim Comm101 As New MySqlCommand(sSQL, objConnection)
        ' Both values use Principale.DataMySql with mode "D". The time parts are not zero-padded,
        ' so 9:05:03 is written as "9:5:3".
        Comm101.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        Comm101.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text repeats the number and date exactly as typed in TextBox1 and TextBox2.
        Comm101.Parameters.AddWithValue("@Testo", "Emessa la Fattura N°" & TextBox1.Text & " del " & TextBox2.Text)
        Comm101.Parameters.AddWithValue("@Utente", operatore)
        Dim Read101 As MySqlDataAdapter
        Read101 = Comm101.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Read11.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reset so that the next call, unless Button2_Click sets it again, takes the
        ' selected-customer path.
        Immediata = 0
        emettifattura = True


Errore:
        ' Err.Number is non-zero only when reached through On Error; after a successful run
        ' control falls through this label with 0, and the cleanup is skipped.
        If Err.Number <> 0 Then
            If Not Read1 Is Nothing AndAlso Not Read1.IsClosed Then
                Read1.Close()
            End If
            ' Closes the shared connection so the next call starts from the Closed check at the
            ' top.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", vbOKOnly)
            Dim myWriter As System.IO.StreamWriter
            myWriter = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            ' Appends one line of the form day/month/year Ora:hour:minute, followed by the error
            ' number, Erl, form name and description, to Error.log in the startup folder.
            myWriter.Write(Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            myWriter.Close()

        End If

    End Function

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        ' Lets digits, backspace (8) and comma (44) through. Any other key is marked handled and
        ' never reaches the box, so a dot is refused and decimals must use a comma. More than one
        ' comma is not blocked.
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) Then
            If (Asc(e.KeyChar) = 44) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clears the "0,00" placeholder on click so typing starts from an empty box; any other
        ' content is kept.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) Then
            If (Asc(e.KeyChar) = 44) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) Then
            If (Asc(e.KeyChar) = 44) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick


    End Sub

    ''' <summary>
    ''' Runs controlloDS first. It then pre-checks the CE mark from Principale and disables Button11
    ''' when the demo flag is "1".
    ''' </summary>
    Private Sub zInsFattura_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        controlloDS()

        If Principale.TextBoxMarchioCE.Text = "SI" Then
            CheckBox4.Checked = True    ' Marchio C.E.
        End If

        If Principale.TextBoxDEMO.Text = "1" Then
            Button11.Enabled = False
        Else
            Button11.Enabled = True

        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Button FATTURA

        Immediata = 1

        ' And binds tighter than Or. The check therefore needs grid rows, a payment text, and
        ' either TextBox20 or both TextBox19 and TextBox21 filled. For example, TextBox19 alone is
        ' rejected.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then

            ' On failure the sub returns at once, and Immediata stays 1 because only a successful
            ' emettifattura resets it.
            If Not emettifattura() Then Exit Sub

            '
            ' Multiazienda
            ' ------------
            If Principale.TextBoxFOL.Text <> 0 Then
                UpFatturaOnLine()
            End If

            ' Multiazienda
            ' ------------
            '

            MsgBox("Fattura emessa", vbOKOnly)
            ' Printing is offered only after the invoice has been saved and the message
            ' acknowledged.
            richiedistampa()

            If Principale.TextBoxFOL.Text <> 0 Then
                ' SbloccaFattureOnline runs only when neither the ModFattura form nor the
                ' DelFattura form is visible.
                If ModFattura.Visible = False And DelFattura.Visible = False Then
                    SbloccaFattureOnline()
                End If

                Me.Close()
            Else
                ' In single-company mode the form stays open: fields are cleared, customers
                ' reloaded and the next invoice number fetched.
                cancellatutto()
                riempicomboclienti()
                numerofattura()
            End If

        Else
            MsgBox("Dati insufficienti per emettere la Fattura!!!", vbCritical + vbOKOnly)
        End If
    End Sub

End Class
