' Saves an edited order back to the database from the form's fields and item grid. emettifattura
' finds the order's ID from its number and year, then updates the order row. It refreshes the
' header and customer copies kept for that order, replaces all its item rows, upserts a text value
' in Table01 and appends an entry to Operazioni. RicavaIDMerce turns each row's goods code into a
' Merce ID while the rows are inserted. Both use the form's objConnection and open it when closed;
' emettifattura closes it at the end or in its error handler.
Imports System.Drawing.Printing
Imports System.ServiceModel.Security.Tokens
Imports System.Xml.Serialization
Imports System.Security.Cryptography

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of the order written into the order UPDATE. It is set only when TextBox1 is not empty,
    ''' so an empty box reuses the value from the previous save on this form, or 0 before any save.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' Its text is bound as the Mese parameter of the order update.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Its text is saved twice: as the order's Validita and as CampoA4 in the Table01 row keyed by
    ''' the order ID.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns the ID of the Merce row whose CODINT equals CodInt, or 0 when there is none. The
    ''' count query runs first so that an unknown code gives 0 instead of a read on an empty reader.
    ''' With several matches, the first row the second query returns wins. The connection is opened
    ''' if needed and left open for the caller.
    ''' </summary>
    Public Function RicavaIDMerce(ByVal CodInt As String) As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDb.OleDbCommand
        Dim dataReader As OleDb.OleDbDataReader
        Dim N As Integer
        Dim strInsert As String = "SELECT count(*) FROM Merce Where CODINT=?"
        cmd = New OleDb.OleDbCommand(strInsert, objConnection)
        cmd.Parameters.AddWithValue("?", CodInt)
        dataReader = cmd.ExecuteReader()
        dataReader.Read()
        ' count(*) always yields exactly one row, so this Read needs no check.
        N = dataReader.Item(0)
        dataReader.Close()
        If N > 0 Then
            strInsert = "SELECT ID FROM Merce Where CODINT=?"
            Dim cmd2 As New OleDb.OleDbCommand(strInsert, objConnection)
            cmd2.Parameters.AddWithValue("?", CodInt)
            Dim dataReader2 As OleDb.OleDbDataReader = cmd2.ExecuteReader()
            dataReader2.Read()
            Dim A As Integer = dataReader2.Item(0)
            dataReader2.Close()
            Return A
        Else
            Return 0
        End If
    End Function
    Private Sub emettifattura()
        Dim Query As String
        Dim ord As Double
        Dim rag2 As String = ""
        Dim cognome As String = ""
        Dim nome As String = ""
        Dim Via As String = ""
        Dim N As String = ""
        Dim CAP As String = ""
        Dim Citta As String = ""
        Dim Stato As String = ""
        Dim Piva As String = ""
        Dim CF As String = ""
        Dim Reg As String = ""
        Dim FILE As String = ""
        Dim Provincia As String = ""
        Dim oggi As Date
        Dim giornoOggi As Integer
        Dim mese As Integer
        Dim anno As Integer
        Dim confermato As String
        Dim IDx As Integer
        Dim cmd As Data.OleDb.OleDbCommand
        Dim cmdId As Data.OleDb.OleDbCommand
        Dim cmdAggiorna As Data.OleDb.OleDbCommand
        Dim cmdConta As Data.OleDb.OleDbCommand
        Dim cmdDati As Data.OleDb.OleDbCommand
        Dim Intestazione As Data.OleDb.OleDbCommand
        Dim SicurezzaEse As Data.OleDb.OleDbCommand
        Dim cmd2 As Data.OleDb.OleDbCommand
        Dim cmdCliente As Data.OleDb.OleDbCommand
        Dim cmdCliente2 As Data.OleDb.OleDbCommand
        Dim cmdElimina As Data.OleDb.OleDbCommand
        Dim cmdRiga As Data.OleDb.OleDbCommand
        Dim cmdCampo As Data.OleDb.OleDbCommand
        Dim cmd6 As Data.OleDb.OleDbCommand
        Dim pc6 As Data.OleDb.OleDbCommand
        Dim LogOp As Data.OleDb.OleDbCommand
        Dim esato As Data.OleDb.OleDbDataReader
        Dim NAT As Data.OleDb.OleDbDataReader
        Dim NATT As Data.OleDb.OleDbDataReader
        Dim esato2 As Data.OleDb.OleDbDataReader
        Dim esato6 As Data.OleDb.OleDbDataReader
        Dim esato11 As Data.OleDb.OleDbDataReader
        Dim DA As Data.OleDb.OleDbDataAdapter
        Dim DT As Data.OleDb.OleDbDataAdapter
        Dim DS As Data.OleDb.OleDbDataAdapter
        Dim DSE As Data.OleDb.OleDbDataAdapter
        Dim DD As Data.OleDb.OleDbDataAdapter
        Dim dry As Data.OleDb.OleDbDataAdapter
        Dim ED As Data.OleDb.OleDbDataAdapter
        Dim cd As Data.OleDb.OleDbDataAdapter
        Dim dcb As Data.OleDb.OleDbDataAdapter
        Dim conteggio As Object
        Dim Tipologia As Object
        Dim Tipologia2 As Object
        Dim c As Integer
        Dim DORS As String
        Dim QUI As String
        Dim CODI As String
        Dim QUE As String
        Dim MCO As String
        Dim CONT As String
        Dim Pather As String
        Dim INTE As String
        Dim QU2 As String
        Dim CODICE1 As String
        Dim PCh As String
        Dim compassoLog As String

        ' Any error jumps to GestioneErrore and skips the remaining steps. Statements already
        ' executed stay written, because no transaction wraps them.
        On Error GoTo GestioneErrore

        cmd = New Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection

        oggi = Date.Now.Date
        giornoOggi = oggi.Day
        mese = oggi.Month
        anno = oggi.Year

        ' Confermato is stored as the text SI or NO. CheckBox4 also decides below whether each row
        ' is passed to controllaMerceOrdinata.
        confermato = "NO"
        If CheckBox4.Checked = True Then
            confermato = "SI"
        End If
        ' Consegnata is written as the number 1 or 0, unquoted in the SQL.
        Dim consegna As Integer = "0"
        If CheckBox6.Checked = True Then
            consegna = "1"
        End If

        ' The order is found by its number (ComboBox7) and year (ComboBox1). If no row matches,
        ' Read returns False and reading Item(0) raises an error that goes to the handler.
        Query = "SELECT ID FROM Ordinazioni WHERE Numero=? AND Anno=?"
        cmdId = New Data.OleDb.OleDbCommand(Query, objConnection)
        cmdId.Parameters.AddWithValue("?", ComboBox7.Text)
        cmdId.Parameters.AddWithValue("?", ComboBox1.Text)
        esato = cmdId.ExecuteReader()
        esato.Read()
        IDx = esato.Item(0)
        esato.Close()
        ' Quotes are doubled only for embedding in the SQL literal and are put back right after
        ' the update.
        ComboBox4.Text = ComboBox4.Text.Replace("'", "''")
        If TextBox1.Text <> "" Then
            GIORNO = TextBox1.Text
        End If
        ' Mixes inlined values with "?" markers. OLE DB binds markers by position, so the six
        ' AddWithValue calls below must follow the marker order: Numero, Mese, Anno, ST, SIN, SIM.
        Query = "UPDATE Ordinazioni SET Numero=?,Giorno=" & GIORNO & ",Mese=?,Anno=?,Pagamento='" & ComboBox4.Text & "',ST=?,SIN=?,SIM=?,Validita='" & TextBox23.Text.Replace("'", "''") & "',Confermato='" & confermato & "',Consegnata=" & consegna & ",Giorniconsegna=" & NumericUpDown1.Value & " WHERE ID=" & IDx & ""
        cmdAggiorna = New Data.OleDb.OleDbCommand(Query, objConnection)
        cmdAggiorna.Parameters.AddWithValue("?", ComboBox7.Text)
        cmdAggiorna.Parameters.AddWithValue("?", ComboBox9.Text)
        cmdAggiorna.Parameters.AddWithValue("?", ComboBox1.Text)
        cmdAggiorna.Parameters.AddWithValue("?", TextBox15.Text)
        cmdAggiorna.Parameters.AddWithValue("?", TextBox16.Text)
        cmdAggiorna.Parameters.AddWithValue("?", TextBox17.Text)
        DA = cmdAggiorna.ExecuteScalar

        ComboBox4.Text = ComboBox4.Text.Replace("''", "'")

        Query = "SELECT count(*) FROM DatiOrdinazione"
        cmdConta = New Data.OleDb.OleDbCommand(Query, objConnection)
        NAT = cmdConta.ExecuteReader()
        NAT.Read()
        conteggio = NAT.Item(0)
        NAT.Close()
        ' The header is copied only when DatiOrdinazione holds exactly one row. With zero or
        ' several rows, IntestazioneOrdinazione for this order keeps its previous values.
        If conteggio = 1 Then
            Query = "SELECT * FROM DatiOrdinazione"
            cmdDati = New Data.OleDb.OleDbCommand(Query, objConnection)
            NATT = cmdDati.ExecuteReader()
            NATT.Read()
            ' Columns are read by position, so this depends on the column order of
            ' DatiOrdinazione: indexes 1 to 10 feed nome, Via, N, CAP, Citta, Stato, Piva, CF, Reg
            ' and FILE in that order.
            nome = NATT.Item(1).ToString
            Via = NATT.Item(2).ToString
            N = NATT.Item(3).ToString
            CAP = NATT.Item(4).ToString
            Citta = NATT.Item(5).ToString
            Stato = NATT.Item(6).ToString
            Piva = NATT.Item(7).ToString
            CF = NATT.Item(8).ToString
            Reg = NATT.Item(9).ToString
            FILE = NATT.Item(10).ToString

            nome = nome.Replace("'", "''")
            Via = Via.Replace("'", "''")
            N = N.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            Citta = Citta.Replace("'", "''")
            Stato = Stato.Replace("'", "''")
            Piva = Piva.Replace("'", "''")
            CF = CF.Replace("'", "''")
            Reg = Reg.Replace("'", "''")
            FILE = FILE.Replace("'", "''")
            NATT.Close()
        End If
        'Salvataggio dei dati dell'intestazione dell'ordinazione
        If conteggio = 1 Then
            Query = "UPDATE IntestazioneOrdinazione SET Nome='" & nome & "',Via='" & Via & "',N='" & N & "',CAP='" & CAP & "',Citta='" & Citta & "',Stato='" & Stato & "',Piva='" & Piva & "',CF='" & CF & "',Reg='" & Reg & "',Logo='" & FILE & "' WHERE Fattura=" & IDx & ""
            Intestazione = New Data.OleDb.OleDbCommand(Query, objConnection)
            DT = Intestazione.ExecuteScalar
        End If

        ' With no customer selected, the ID is 0, which leads to the else branch unless Fornitori
        ' has a row with ID 0. This reader stays open until near the end of the method.
        Query = "SELECT count(*) FROM Fornitori WHERE ID=" & If(ComboBox8.SelectedIndex = -1, 0, CLIENTE(ComboBox8.SelectedIndex)) & ""
        SicurezzaEse = New Data.OleDb.OleDbCommand(Query, objConnection)
        esato11 = SicurezzaEse.ExecuteReader()
        esato11.Read()
        ' The stored customer record is used only when exactly one row has that ID and CheckBox5
        ' is checked. Otherwise the values shown in the form are saved, after the warning below.
        If esato11.Item(0) = 1 And CheckBox5.Checked Then

            Query = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            cmd2 = New Data.OleDb.OleDbCommand(Query, objConnection)
            esato2 = cmd2.ExecuteReader()
            esato2.Read()

            ' Read by position, so the Fornitori column order matters. The indexes are not in
            ' sequence: for example, Citta comes from index 7 and Provincia from index 31.
            rag2 = esato2.Item(1).ToString
            cognome = esato2.Item(2).ToString
            nome = esato2.Item(3).ToString
            Via = esato2.Item(8).ToString
            N = esato2.Item(9).ToString
            CAP = esato2.Item(10).ToString
            Citta = esato2.Item(7).ToString
            Piva = esato2.Item(17).ToString
            CF = esato2.Item(4).ToString
            Provincia = esato2.Item(31).ToString
            Stato = esato2.Item(11).ToString

            rag2 = rag2.Replace("'", "''")
            cognome = cognome.Replace("'", "''")
            nome = nome.Replace("'", "''")
            Via = Via.Replace("'", "''")
            N = N.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            Citta = Citta.Replace("'", "''")
            Piva = Piva.Replace("'", "''")
            CF = CF.Replace("'", "''")
            Provincia = Provincia.Replace("'", "''")
            Stato = Stato.Replace("'", "''")
            esato2.Close()

            ' R when RadioButton1 is checked, otherwise CN. It is stored as the Intestazione of
            ' the customer copy.
            Tipologia = ""
            If RadioButton1.Checked = True Then
                Tipologia = "R"
            Else
                Tipologia = "CN"
            End If

            Query = "UPDATE ClienteOrdinazione SET RagSociale='" & rag2 & "',Cognome='" & cognome & "',Nome='" & nome & "',Via='" & Via & "',N='" & N & "',CAP='" & CAP & "',Città='" & Citta & "',Piva='" & Piva & "',CF='" & CF & "',Stato='" & Stato & "',Provincia='" & Provincia & "',Intestazione='" & Tipologia & "' WHERE Fattura=" & IDx
            cmdCliente = New Data.OleDb.OleDbCommand(Query, objConnection)
            DS = cmdCliente.ExecuteScalar
        Else
            MsgBox("L'Ordinazione sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            ' Doubles quotes in the controls' Text itself, so the same values can be read into the
            ' query. The block after the update turns each doubled quote back into one.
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
            rag2 = TextBox20.Text
            cognome = TextBox19.Text
            nome = TextBox21.Text
            Via = TextBox4.Text
            N = TextBox5.Text
            CAP = TextBox7.Text
            Citta = TextBox3.Text
            Piva = TextBox8.Text
            CF = TextBox9.Text
            Provincia = TextBox22.Text
            Stato = TextBox18.Text

            Tipologia2 = ""
            If RadioButton1.Checked = True Then
                Tipologia2 = "R"
            Else
                Tipologia2 = "CN"
            End If

            Query = "UPDATE ClienteOrdinazione SET RagSociale='" & rag2 & "',Cognome='" & cognome & "',Nome='" & nome & "',Via='" & Via & "',N='" & N & "',CAP='" & CAP & "',Città='" & Citta & "',Piva='" & Piva & "',CF='" & CF & "',Stato='" & Stato & "',Provincia='" & Provincia & "',Intestazione='" & Tipologia2 & "' WHERE Fattura=" & IDx
            cmdCliente2 = New Data.OleDb.OleDbCommand(Query, objConnection)
            DSE = cmdCliente2.ExecuteScalar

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

        ' Item rows are replaced, not merged. Every row for the order is deleted and each grid row
        ' is inserted again, so rows removed from the grid also disappear from the database.
        Query = "DELETE FROM ContenutoOrdinazione WHERE Fattura=" & IDx & ""
        cmdElimina = New Data.OleDb.OleDbCommand(Query, objConnection)
        DD = cmdElimina.ExecuteScalar

        'Proseguo facendo un ciclo per elencare tutta la merce inserita in griglia
        For c = 0 To DataGridView1.RowCount - 1
            'Eseguo la query per inserire la merce
            'I VARI CAMPI VENGONO PASSATI ALLE VARIABILI DORS:
            DORS = DataGridView1.Rows(c).Cells(3).Value
            ' Grid cells map to columns as follows: cell 3 to Descrizione, 0 to Un, 1 to Quantità,
            ' 4 to PrezzoUni, 7 to Sconto, 2 to CODICE and 9 to Prez3.
            QUI = DataGridView1.Rows(c).Cells(0).Value
            CODI = DataGridView1.Rows(c).Cells(1).Value
            QUE = DataGridView1.Rows(c).Cells(2).Value
            MCO = DataGridView1.Rows(c).Cells(4).Value
            CONT = DataGridView1.Rows(c).Cells(9).Value
            Pather = DataGridView1.Rows(c).Cells(6).Value
            INTE = DataGridView1.Rows(c).Cells(7).Value
            QU2 = DataGridView1.Rows(c).Cells(2).Value
            DORS = DORS.Replace("'", "''")
            ' The rate is stored as a fraction: a cell 6 value of 22 becomes 0.22. It goes into
            ' the SQL as text, formatted by the current culture.
            ord = DataGridView1.Rows(c).Cells(6).Value / 100
            QUI = QUI.Replace("'", "''")
            CODI = Replace(CODI, "'", "''")
            MCO = Replace(MCO, "'", "''")
            INTE = Replace(INTE, "'", "''")
            QU2 = Replace(QU2, "'", "''")
            CONT = Replace(CONT, "'", "''")
            ' IDMerce comes from the code in cell 2, and an unknown code stores 0. Caricata always
            ' starts at 0.
            Query = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3,IDMerce,Caricata) VALUES (" & IDx & ",'" & DORS & "','" & QUI & "','" & CODI & "','" & MCO & "','" & ord & "','" & INTE & "','" & QU2 & "','" & CONT & "'," & RicavaIDMerce(DataGridView1.Item(2, c).Value) & ",0)"
            cmdRiga = New Data.OleDb.OleDbCommand(Query, objConnection)
            dry = cmdRiga.ExecuteScalar
            ' Runs after the row is inserted, once per row, and only for a confirmed order.
            If CheckBox4.Checked = True Then
                'BLOCCO FUNZIONE PER LOCK MERCE
                controllaMerceOrdinata(IDx, c)
            End If
        Next
        ' CampoA3 holds the order ID as text, so the comparison quotes it. Each order keeps one
        ' row: it is updated if present and inserted otherwise.
        Query = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & IDx & "'"
        cmdCampo = New Data.OleDb.OleDbCommand(Query, objConnection)
        esato6 = cmdCampo.ExecuteReader()
        esato6.Read()
        Dim unononoh As Integer = esato6.Item(0)
        esato6.Close()
        If unononoh > 0 Then
            CODICE1 = TextBox23.Text
            CODICE1 = CODICE1.Replace("'", "''")
            Query = "UPDATE Table01 SET CampoA4='" & CODICE1 & "' WHERE CampoA3='" & IDx & "'"
            cmd6 = New Data.OleDb.OleDbCommand(Query, objConnection)
            ED = cmd6.ExecuteScalar
        Else
            PCh = TextBox23.Text
            PCh = PCh.ToString.Replace("'", "''")
            Query = "INSERT INTO Table01 (CampoA3,CampoA4) VALUES ('" & IDx & "','" & PCh & "')"
            pc6 = New Data.OleDb.OleDbCommand(Query, objConnection)
            cd = pc6.ExecuteScalar
        End If
        ' Reopens the connection if it was closed since the start, so the log insert has one.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Registro Log Operazione------
        compassoLog = Principale.TextBox6.Text
        compassoLog = compassoLog.Replace("'", "''")
        ' The time is built from Hour and Minute without padding, so 9:05 is written as 9:5. The
        ' user name comes from TextBox6 on the Principale form.
        Query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificata l''Ordinazione N°" & ComboBox7.Text.Replace("'", "''") & " del " & ComboBox1.Text.Replace("'", "''") & "','" & compassoLog & "');"
        LogOp = New Data.OleDb.OleDbCommand(Query, objConnection)
        dcb = LogOp.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' esato11 stays open until here and is closed after the connection.
        esato11.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Also reached after a normal run, where Err.Number is 0 and nothing happens.
GestioneErrore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            ' Each error adds one line to Error.log in the application folder, and AppendAllText
            ' creates the file if it is missing.
            Dim logFile As String = Application.StartupPath & "\Error.log"
            Dim logMsg As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" _
                & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute _
                & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(logFile, logMsg)
            Exit Sub
        End If

    End Sub

End Class
