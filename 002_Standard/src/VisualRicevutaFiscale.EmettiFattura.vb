' Reopens a saved fiscal receipt, chosen by year, month and number, and saves the edited receipt
' back to the database. Choosing a year fills the month list. Choosing a month fills the number
' list. Choosing a number loads the grid through riempifattura and computes the row and page
' counts. emettifattura finds the receipt row by number and year, rewrites its header, copies the
' issuer and customer data, replaces every content line with the grid rows and logs the action in
' Operazioni. The database routines share the form's objConnection, open and close it themselves,
' and report errors by message box and an entry in Error.log.
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.data.oledb
Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the currently loaded receipt. Every statement after the first lookup is keyed on the
    ''' receipt's table ID, so header, issuer, customer and content rows stay tied to the same
    ''' record even when the number or year is edited on the form.
    ''' </summary>
    Private Sub emettifattura()
        ' Any runtime error jumps to L0. No transaction is used, so statements that already ran
        ' stay applied. For example, a failure inside the content loop leaves the old lines
        ' deleted and only part of the grid inserted.
        On Error GoTo L0

        Dim cmd As New OleDbCommand
        Dim FATTURA As Integer
        Dim COMANDO As OleDbCommand
        Dim COMANDO1 As OleDbCommand
        Dim COMANDO2 As OleDbCommand
        Dim COMANDO3 As OleDbCommand
        Dim COMANDO4 As OleDbCommand
        Dim COMANDO5 As OleDbCommand
        Dim dtr As OleDbDataReader
        Dim dtr1 As OleDbDataReader
        Dim dad As OleDbDataAdapter
        Dim SERIE As String
        Dim NUMERO As Integer
        Dim DATA As Date
        Dim GIORNO1 As Integer
        Dim MES As Integer
        Dim ANNO As Integer
        Dim QUERY As String
        Dim Comando6 As OleDbCommand
        Dim Aliquota As Double
        Dim QUANTITA As String
        Dim CODICE As String
        Dim DESCRIZIONE As String
        Dim dtr2 As OleDbDataReader
        Dim UM As String
        Dim IVA As String
        Dim dad1 As OleDbDataAdapter
        Dim SCONTO As String
        Dim tipopag As String
        Dim Nome As String
        Dim Indirizzo As String
        Dim NumeroA As String
        Dim CAP As String
        Dim CittA As String
        Dim Provincia As String
        Dim Paese As String
        Dim PIVA As String
        Dim CF As String
        Dim Comando7 As OleDbCommand
        Dim Comando8 As OleDbCommand
        Dim dad7 As OleDbDataAdapter
        Dim Comando9 As OleDbCommand
        Dim dad8 As OleDbDataAdapter
        Dim NOMELOGO As String
        Dim DATA1 As Date
        Dim DATA2 As Date
        Dim GIORNO2 As Integer
        Dim DATA3 As Date
        Dim GIORNO3 As Integer
        Dim DATA4 As Date
        Dim GIORNO4 As Integer
        Dim MESE As Integer
        Dim dtr4 As OleDbDataReader
        Dim intestazione As String
        Dim IntestazioneAA As String
        Dim dad3 As OleDbDataAdapter
        Dim comandonumerofattura As OleDbCommand
        Dim VIA As String
        Dim dad2 As OleDbDataAdapter
        Dim CognomeIntestazione As String
        Dim dad4 As OleDbDataAdapter
        Dim VialeIntestazione As String
        Dim CITTAIntestazione As String
        Dim CAPIntestazione As String
        Dim StatoIntesraziome As String
        Dim ClientePIVA As String
        Dim ClienteCodiceFiscale As String
        Dim regimefiscale As String
        Dim Aliquotaa As String
        Dim DescrizioneA As String
        Dim PrezzoVendita As String
        Dim cmd2 As OleDbCommand
        Dim PrezzoTotale As String
        Dim dad10 As OleDbDataAdapter
        Dim Comando10 As OleDbCommand
        Dim dad11 As OleDbDataAdapter
        Dim Comando11 As OleDbCommand
        Dim Ritenuta As String
        Dim ritenuta2 As String
        Dim SerieCampi As String
        Dim NOTEP As String
        Dim cmd1 As OleDbCommand
        Dim adapter As OleDbDataAdapter
        Dim Display As DataSet
        Dim UnitadiMisura As String
        Dim VDescrizione As String
        Dim sqlquery As String
        Dim r As Integer
        Dim IdCliente As Integer
        Dim tab2 As String
        Dim Tipo As String
        Dim maxnumero As Integer
        Dim Esiste As Integer
        Dim id As Integer
        Dim numprogressivo As Integer
        Dim stoContadire As OleDbDataReader
        Dim coman As OleDbCommand
        Dim daddon As OleDbDataReader
        Dim qryddon As String
        Dim maxddon As Integer
        Dim dsstoContadire As DataSet
        Dim UnitadiMisuraddon As String
        Dim QuantitaDaProdottoddon As String
        Dim Prezzo1ddon As String
        Dim IvaAcquistoRigaddon As String
        Dim ScontoMaxRigaddon As String
        Dim totale As Double
        Dim pagam As String
        Dim qryddon1 As String
        Dim commandopag As OleDbCommand
        Dim daddonpag As OleDbDataReader
        Dim maxPAGADDON As Integer
        Dim N As Double
        Dim DESCRIZIONEAGG As String
        Dim dataAgg As String
        Dim Fatturadiprovenienza As String
        Dim DESCRIZIONEGruppo As String
        Dim cont As Integer
        Dim id_progressivo As Integer
        Dim progservizi As String
        Dim sqlStoContaServ As String
        Dim stoContaServ As OleDbDataReader
        Dim cmdServ As OleDbCommand
        Dim contaServ As Integer
        Dim VettoreServ() As String
        Dim Vettorestr() As String
        Dim iss As Integer
        Dim Str As String
        Dim UMServ As String
        Dim scontoServ As String
        Dim s As Integer
        Dim str1 As String
        Dim vet As Integer
        Dim daddonS As OleDbDataReader
        Dim Indice As Double
        Dim Indicedic As Integer
        Dim VETTORESERVIZI() As String
        Dim Vettore() As String
        Dim Cambioses() As String
        Dim x As Integer
        Dim SERVIZIO As String
        Dim UM2 As String
        Dim ScontoPrezzo As String
        Dim Sconto2 As String
        Dim cmd22 As OleDbCommand
        Dim tabella As String
        Dim col1 As String
        Dim col2 As String
        Dim col3 As String
        Dim col4 As String
        Dim col5 As String
        Dim col6 As String
        Dim col7 As String
        Dim tx As String
        Dim L As String
        Dim Sconto7 As String
        Dim Quantita7 As String
        Dim TABB As String
        Dim Codice7 As String
        Dim Descrizione7 As String
        Dim UM7 As String
        Dim Prezzo7 As Double
        Dim dad7de As OleDbDataAdapter
        Dim NumRighe7 As Integer
        Dim Cmd3 As OleDbCommand
        Dim aliq As Double
        Dim IVA7 As String
        Dim adapter7 As OleDbDataAdapter
        Dim Display7 As DataSet
        ' Open is called without checking the state, so the shared connection must be closed on
        ' entry; if it is already open, the call raises an error and control goes to L0.
        objConnection.Open()
        cmd.Connection = objConnection
        'Prendo la data
        DATA = (System.DateTime.Now.Date)
        GIORNO1 = DATA.Day
        MESE = DATA.Month
        ANNO = DATA.Year

        Dim query2 As String
        'PRENDO L'ID DELLA FATTURA
        query2 = "SELECT ID FROM RicevuteFiscali WHERE Numero=? AND Anno=?"
        ' OleDb binds ? placeholders by position, so parameters must be added in the same order as
        ' the placeholders; this holds for every command in the file. The receipt is matched on
        ' the number and year selected in the combo boxes.
        Comando7 = New OleDbCommand(query2, objConnection)
        Comando7.Parameters.AddWithValue("?", ComboBox7.Text)
        Comando7.Parameters.AddWithValue("?", ComboBox1.Text)
        dtr = Comando7.ExecuteReader
        dtr.Read()
        ' If no receipt matches, Read returns False and reading column 0 raises an error that ends
        ' in L0. If several match, only the first row's ID is used. NUMERO holds the table ID, not
        ' the printed number.
        NUMERO = dtr(0)
        dtr.Close()


        Dim query44 As String

        'MODIFICO LA RICEVUTA FISCALE
        query2 = "UPDATE RicevuteFiscali SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=?"
        ' Sets the new number, the day from the GIORNO member, the month from ComboBox9, the year,
        ' the payment type and the three amounts typed in TextBox15 to TextBox17 on the row found
        ' above.
        Comando6 = New OleDbCommand(query2, objConnection)
        Comando6.Parameters.AddWithValue("?", ComboBox7.Text)
        Comando6.Parameters.AddWithValue("?", GIORNO)
        Comando6.Parameters.AddWithValue("?", ComboBox9.Text)
        Comando6.Parameters.AddWithValue("?", ComboBox1.Text)
        Comando6.Parameters.AddWithValue("?", ComboBox4.Text)
        Comando6.Parameters.AddWithValue("?", TextBox15.Text)
        Comando6.Parameters.AddWithValue("?", TextBox16.Text)
        Comando6.Parameters.AddWithValue("?", TextBox17.Text)
        Comando6.Parameters.AddWithValue("?", NUMERO)
        dad = Comando6.ExecuteScalar


        'PRENDO I DATI DELL'INTESTAZIONE
        query2 = "SELECT * FROM DatiFatture"
        ' Only the first row of DatiFatture is read, and columns are taken by position 1 to 10
        ' with column 0 skipped, so reordering that table's columns would shift every value.
        Comando = New OleDbCommand(query2, objConnection)
        dtr1 = Comando.ExecuteReader
        dtr1.Read()
        Nome = dtr1(1).ToString
        Indirizzo = dtr1(2).ToString
        NumeroA = dtr1(3).ToString
        CAP = dtr1(4).ToString
        CittA = dtr1(5).ToString
        Paese = dtr1(6).ToString
        PIVA = dtr1(7).ToString
        CF = dtr1(8).ToString
        Provincia = dtr1(9).ToString
        NOMELOGO = dtr1(10).ToString
        dtr1.Close()


        'INSERISCO I DATI DELL'INTESTAZIONE
        query2 = "UPDATE IntestazioneRicevutaFiscale SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=?"
        ' Paese fills the Stato column and Provincia fills Reg, following the placeholder order.
        Comando2 = New OleDbCommand(query2, objConnection)
        Comando2.Parameters.AddWithValue("?", Nome)
        Comando2.Parameters.AddWithValue("?", Indirizzo)
        Comando2.Parameters.AddWithValue("?", NumeroA)
        Comando2.Parameters.AddWithValue("?", CAP)
        Comando2.Parameters.AddWithValue("?", CittA)
        Comando2.Parameters.AddWithValue("?", Paese)
        Comando2.Parameters.AddWithValue("?", PIVA)
        Comando2.Parameters.AddWithValue("?", CF)
        Comando2.Parameters.AddWithValue("?", Provincia)
        Comando2.Parameters.AddWithValue("?", NOMELOGO)
        Comando2.Parameters.AddWithValue("?", NUMERO)
        dad2 = Comando2.ExecuteScalar

        'Ricerco I presenza dei Dati del Cliente
        query2 = "SELECT count(*) FROM Anagrafica WHERE ID=?"
        ' The customer ID comes from CLIENTE, indexed by the position selected in ComboBox8, so
        ' that list must stay aligned with the combo's items.
        Comando10 = New OleDbCommand(query2, objConnection)
        Comando10.Parameters.AddWithValue("?", CLIENTE(ComboBox8.SelectedIndex))
        dtr4 = Comando10.ExecuteReader
        dtr4.Read()

        'SE PRESENTI I DATI DEL CLIENTE
        If dtr4(0) = 1 Then


            'PRENDO I DATI DEL CLIENTE
            query2 = "SELECT * FROM Anagrafica WHERE ID=?"
            ' Customer fields are read by fixed column positions; province comes from column 31
            ' and country from column 11, so changing the Anagrafica layout breaks this mapping.
            Comando3 = New OleDbCommand(query2, objConnection)
            Comando3.Parameters.AddWithValue("?", CLIENTE(ComboBox8.SelectedIndex))
            dtr2 = Comando3.ExecuteReader
            dtr2.Read()
            Nome = dtr2(1).ToString
            Indirizzo = dtr2(2).ToString
            NumeroA = dtr2(3).ToString
            CAP = dtr2(4).ToString
            CittA = dtr2(5).ToString
            PIVA = dtr2(6).ToString
            CF = dtr2(7).ToString
            Provincia = dtr2(31).ToString
            Paese = dtr2(11).ToString
            dtr2.Close()


            Dim intes As Object
            intes = ""
            ' Intestazione stores "R" when RadioButton1 is checked and "CN" otherwise; the else
            ' branch below applies the same rule.
            If RadioButton1.Checked Then
                intes = "R"
            Else
                intes = "CN"
            End If

            'INSERISCO I DATI DEL CLIENTE
            query2 = "UPDATE ClienteRicevutaFiscale SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=?  WHERE Fattura=?"
            Comando4 = New OleDbCommand(query2, objConnection)
            Comando4.Parameters.AddWithValue("?", Nome)
            Comando4.Parameters.AddWithValue("?", Indirizzo)
            Comando4.Parameters.AddWithValue("?", NumeroA)
            Comando4.Parameters.AddWithValue("?", CAP)
            Comando4.Parameters.AddWithValue("?", CittA)
            Comando4.Parameters.AddWithValue("?", PIVA)
            Comando4.Parameters.AddWithValue("?", CF)
            Comando4.Parameters.AddWithValue("?", Paese)
            Comando4.Parameters.AddWithValue("?", Provincia)
            Comando4.Parameters.AddWithValue("?", intes)
            Comando4.Parameters.AddWithValue("?", NUMERO)
            dad1 = Comando4.ExecuteScalar

        Else

            ' The customer row no longer exists, so the receipt is saved with whatever the form's
            ' text boxes currently show.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La ricevuta fiscale sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            'INSERISCO I DATI DELL'INTESTAZIONE
            intestazione = ""
            If RadioButton1.Checked Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If
            query2 = "UPDATE ClienteRicevutaFiscale SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=? WHERE Fattura=?"
            Comando5 = New OleDbCommand(query2, objConnection)
            Comando5.Parameters.AddWithValue("?", ComboBox1.Text)
            Comando5.Parameters.AddWithValue("?", TextBox8.Text)
            Comando5.Parameters.AddWithValue("?", TextBox3.Text)
            Comando5.Parameters.AddWithValue("?", TextBox4.Text)
            Comando5.Parameters.AddWithValue("?", TextBox5.Text)
            Comando5.Parameters.AddWithValue("?", TextBox7.Text)
            Comando5.Parameters.AddWithValue("?", TextBox9.Text)
            Comando5.Parameters.AddWithValue("?", TextBox18.Text)
            Comando5.Parameters.AddWithValue("?", TextBox22.Text)
            Comando5.Parameters.AddWithValue("?", intestazione)
            Comando5.Parameters.AddWithValue("?", NUMERO)
            dad3 = Comando5.ExecuteScalar


        End If


        'CANCELLA IL VECCHIO CONTENUTO
        query2 = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & NUMERO & ""
        Comando9 = New OleDbCommand(query2, objConnection)
        dad10 = Comando9.ExecuteScalar



        'SCRIVE IL CONTENUTO PRODOTTI
        For y As Integer = 0 To DataGridView1.RowCount - 1

            'LEGGO I DATI
            DESCRIZIONE = DataGridView1.Rows(y).Cells(3).Value
            ' The inline remarks give the real meaning of the cells: cell 0 holds the unit and
            ' cell 1 the quantity, and these go to the Un and Quantità columns. Cell 3 is the
            ' description, cell 4 the price, cell 6 the VAT label and cell 7 the discount.
            Codice = DataGridView1.Rows(y).Cells(0).Value   'unità di misura
            UM = DataGridView1.Rows(y).Cells(1).Value   'quantità
            QUANTITA = DataGridView1.Rows(y).Cells(2).Value  'codice
            PrezzoVendita = DataGridView1.Rows(y).Cells(4).Value  'prezzo
            Aliquotaa = DataGridView1.Rows(y).Cells(6).Value    'aliquota
            SconTo = DataGridView1.Rows(y).Cells(7).Value  'sconto

            'aquisisco l'aliquota
            If Aliquotaa = "4" Then
                Aliquota = 0.04
            End If
            If Aliquotaa = "10" Then
                Aliquota = 0.1
            End If
            If Aliquotaa = "20" Then
                Aliquota = 0.2
            End If
            If Aliquotaa = "Esente" Then
                Aliquota = 0
            End If

            'INSERISCO I DATI DEL PRODOTTO 
            query = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (?,?,?,?,?,?,?)"
            Comando1 = New OleDbCommand(query, objConnection)
            Comando1.Parameters.AddWithValue("?", NUMERO)
            Comando1.Parameters.AddWithValue("?", DESCRIZIONE)
            ' If(x, String.Empty) turns an empty grid cell, whose value is Nothing, into an empty
            ' string so that the parameter always has a value; the description is passed without
            ' this substitution.
            Comando1.Parameters.AddWithValue("?", If(Codice, String.Empty))
            Comando1.Parameters.AddWithValue("?", If(UM, String.Empty))
            Comando1.Parameters.AddWithValue("?", If(PrezzoVendita, String.Empty))
            ' The rate is stored as text produced by CStr, which follows the current culture's
            ' decimal separator, so 0.1 is written with a comma or a dot depending on the machine.
            Comando1.Parameters.AddWithValue("?", CStr(Aliquota))
            Comando1.Parameters.AddWithValue("?", If(SconTo, String.Empty))
            dad = Comando1.ExecuteScalar

        Next


        'ISERIMENTO TRACCIABILITA'
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        NOTEP = Principale.TextBox6.Text
        query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        cmd1 = New OleDbCommand(query, objConnection)
        ' The date is written as culture-formatted text, and the time as hour and minute without
        ' zero padding; for example, five past nine is stored as "9:5".
        cmd1.Parameters.AddWithValue("?", CStr(Date.Now.Date))
        cmd1.Parameters.AddWithValue("?", Date.Now.Hour & ":" & Date.Now.Minute)
        ' The log text says "Visualizzata" and identifies the receipt by the number and year
        ' selected in the combo boxes. The user name comes from TextBox6 on the Principale form.
        cmd1.Parameters.AddWithValue("?", "Visualizzata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cmd1.Parameters.AddWithValue("?", NOTEP)
        adapter = cmd1.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        ' dtr4, the customer-count reader, has stayed open since the customer check and is closed
        ' only here, after the connection itself.
        dtr4.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


' L0 is reached both after a normal run and after an error; Err.Number is 0 on the normal path, so
' nothing more happens then.
L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'generazione del file di log errore
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else

        End If
    End Sub



    ''' <summary>
    ''' Lets through digits, backspace (code 8) and comma (code 44) and swallows every other key, so
    ''' amounts are typed with a comma as the decimal separator; a dot is rejected.
    ''' </summary>
    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking the field clears the "0,00" placeholder so that typing starts from empty; any other
    ''' content is left as it is.
    ''' </summary>
    Private Sub TextBox15_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click, as for TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click, as for TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub
    ''' <summary>
    ''' Choosing a year restarts the cascade: the month list is refilled, the number combo is
    ''' emptied and disabled until a month is picked, and the grid is cleared. The prompt text
    ''' "Selezionare" is ignored.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            'ABILITA IL MESE
            ComboBox9.Enabled = True
            'riempie i mesi
            riempimesi()
            'disrabilita il numero
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            'pulisce la griglia
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have receipts in the selected year. It first
    ''' counts them, then reads exactly that many rows, so the count and the list query must use the
    ''' same filter.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo L0
        Dim cmd As New OleDbCommand
        Dim esiste As Integer
        Dim dtr As OleDbDataReader
        Dim comanda As OleDbCommand
        Dim query As String
        Dim dad As OleDbDataReader
        Dim tab As String
        Dim i As Integer
        Dim Dataset As DataSet
        Dim n As Integer

        'apro la connessione al database
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'definico il comando
        cmd.Connection = objConnection
        'Conto se esiste già qualcosa per quell'anno e quel mese
        query = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=?)"
        comanda = New OleDbCommand(query, objConnection)
        comanda.Parameters.AddWithValue("?", ComboBox1.Text)
        dtr = comanda.ExecuteReader
        dtr.Read()
        esiste = dtr(0)
        dtr.Close()

        'svuoto le combobox
        ComboBox9.Items.Clear()
        'se esiste travasa gli elementi
        If esiste <> 0 Then
            'ora lo travaso
            query = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=?)"
            cmd = New OleDbCommand(query, objConnection)
            cmd.Parameters.AddWithValue("?", ComboBox1.Text)
            dad = cmd.ExecuteReader
            ' The loop reads exactly esiste rows instead of looping until Read returns False. If
            ' the table changed between the two queries, the counts would differ.
            For i = 0 To esiste - 1
                dad.Read()
                ComboBox9.Items.Add(dad(0))
            Next
            dad.Close()
            ' "Selezionare" is the prompt that ComboBox9_SelectedIndexChanged skips, so the number
            ' list is not filled until a real month is chosen.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            'se non esiste scrive che non ci sono ricevute fiscali per quell'anno
            ComboBox9.Text = "Nessuna Ricevuta Fiscale"
            ' With no months, the combo is disabled and shows the message as its text, which
            ' blocks the next step of the cascade.
            ComboBox9.Enabled = False
        End If

        'chiudo la connessione al database
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


L0:

        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'generazione del file di log errore
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else

        End If




    End Sub
    ''' <summary>
    ''' Fills ComboBox7 with the receipt numbers for the selected year and month, using the same
    ''' count-then-read pattern as riempimesi.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo L0


        Dim cmd As New OleDbCommand
        Dim query As String
        Dim esiste As Integer
        Dim dtr As OleDbDataReader
        Dim comanda As OleDbCommand
        Dim dad As OleDbDataReader
        Dim tab As String
        Dim i As Integer
        Dim Dataset As DataSet
        Dim n As Integer

        'apro la connessione al database
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'definico il comando
        cmd.Connection = objConnection



        'SERVE PER CONTROLLARE CHE LE FATTURE ESISTANO DI UN CERTO ANNO E MESE
        'Conto se esiste già qualcosa per quell'anno e quel mese
        query = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=? AND Mese=?"
        ' Year and month are passed as the combo texts; their order must match the placeholders
        ' Anno then Mese.
        comanda = New OleDbCommand(query, objConnection)
        comanda.Parameters.AddWithValue("?", ComboBox1.Text)
        comanda.Parameters.AddWithValue("?", ComboBox9.Text)
        dtr = comanda.ExecuteReader
        dtr.Read()
        esiste = dtr(0)
        dtr.Close()

        'svuoto le combobox
        ComboBox7.Items.Clear()
        'se esiste travasa gli elementi
        If esiste <> 0 Then
            'ora lo travaso
            query = "SELECT Numero FROM RicevuteFiscali WHERE Anno=? AND Mese=?"
            cmd = New OleDbCommand(query, objConnection)
            cmd.Parameters.AddWithValue("?", ComboBox1.Text)
            cmd.Parameters.AddWithValue("?", ComboBox9.Text)
            dad = cmd.ExecuteReader
            ' One number is added per counted receipt. Numbers appear in the order the database
            ' returns them, since the query has no ORDER BY.
            For i = 0 To esiste - 1
                dad.Read()
                ComboBox7.Items.Add(dad(0))
            Next
            dad.Close()
            ' Sets the prompt text; the actual load happens only when the user selects a number
            ' and ComboBox7_SelectedIndexChanged fires.
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True

        Else
            'se non esiste scrive che non ci sono fatture per quell'anno
            ComboBox7.Text = "Nessuna Ricevuta Fiscale"
            ComboBox7.Enabled = False
        End If
        'chiudo la connessione al database
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

L0:

        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'generazione del file di log errore
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Choosing a month clears the grid before refilling the number list, so no lines from a
    ''' previous receipt remain visible while a new number is picked.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            'pulisce la griglia
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Every change of the selected number reloads the grid and the page data.
        caricadatifattura()
    
    End Sub

    ''' <summary>
    ''' Loads the selected receipt into the grid through riempifattura, which reports success in
    ''' riempifatturaRiuscita. On failure Button6 is disabled and the counters are left unchanged.
    ''' </summary>
    Private Sub caricadatifattura()
        'RIEMPIE LA GRIGLIA
        riempifattura()
        If Not riempifatturaRiuscita Then
            Button6.Enabled = False
            Exit Sub
        End If

        'RIMPIE IL NUMERO DI RIGHE
        NumeroRighe = DataGridView1.RowCount
        'RIMPIE IL NUMERO DI PAGINE
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        ' Button6 is enabled only after a successful load.
        Button6.Enabled = True

    End Sub


End Class
