' Saves the order being edited on the form into the MySQL database as a set of related rows, all
' keyed by the ID the database gives the new Ordinazioni row. emettifattura reads that ID back by
' number and year right after the header insert. It then writes the letterhead, VAT rates,
' supplier block, one row per grid line, the note and a log entry, using the shared objConnection
' and a transaction begun on it. Form controls, the Principale form and the Immediata field supply
' the inputs, and CLIENTE maps the combo selection to a supplier ID. A runtime error jumps to
' ErrorHandler, while a successful run resets Immediata to 0.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the order header, letterhead, VAT rates, supplier, lines, note and operation log
    ''' one command at a time on the shared connection, in one transaction committed after the
    ''' last one: an error part-way closes the connection, which rolls back the rows already
    ''' inserted. True once all is saved; False after an error, which has been shown and logged.
    ''' </summary>
    Private Function emettifattura() As Boolean
        ' With On Error GoTo, any failing step below, such as a missing row or a bad conversion,
        ' skips the remaining writes and lands at ErrorHandler, so the function keeps its default
        ' result of False.
        On Error GoTo ErrorHandler
        Dim Qta As String
        Dim Articolo As String
        Dim Prezzo As String
        Dim Aliquota As String
        Dim sAL As Double
        Dim Sconto As String
        Dim Un As String
        Dim codice As String
        Dim objCommand As MySqlCommand 'Indica al Database di effettuare un comando 
        Dim objCommand0 As MySqlCommand
        Dim objCommand1 As MySqlCommand
        Dim objCommand2 As MySqlCommand
        Dim objCommand3 As MySqlCommand
        Dim objCommand6 As MySqlCommand
        Dim sSQL0, sSQL As String 'Stringa Sql che ospiterà l'istruzione vera e propria
        Dim myDate As Date
        Dim giorno As Integer
        Dim mese As Integer
        Dim anno As Integer
        Dim objReader As MySqlDataReader
        Dim objReader1 As MySqlDataReader
        Dim ObjAdapter1 As MySqlDataAdapter 'Creazione Oggetto di tipo DataAdapeter che ospiterà l'esito della query
        Dim ID_Fatture As Integer
        Dim MaxId_Ordinazione As Integer
        Dim ObjReader2 As MySqlDataReader
        Dim Note As String
        Dim Intestazione
        Dim objReader3 As MySqlDataReader
        Dim RecordCount As Integer
        Dim RecordCountDati
        Dim objCommand5 As MySqlCommand
        Dim CodiceFornitore As String
        Dim ObjAdapter0 As MySqlDataAdapter
        Dim ObjAdapter3, ObjAdapter5 As MySqlDataAdapter
        Dim RagSociale, Cognome, Nome, Via, N, CAP, Citta, Piva, CF, Stato, Reg, Logo, Note2 As String
        Dim Provincia, TipoDocumento
        Dim objReader4 As MySqlDataReader
        Dim objCommand7, objCommand9 As MySqlCommand
        Dim objReader5 As MySqlDataReader
        Dim ArrayCliente(), Pag, Pagamento, CONSEGNATA
        Dim Confermato As String
        Dim ObjAdapter6 As MySqlDataAdapter
        Dim objCommand8 As MySqlCommand
        Dim ObjAdapter8 As MySqlDataAdapter
        Dim PagamentoBanca, Istituto As String
        Dim IBAN, IBAN2
        Dim ObjAdapter4 As MySqlDataAdapter
        Dim IstitutoBancario, objReader6
        Dim objReader7 As MySqlDataReader
        Dim IdContenuto As Integer
        Dim objCommand10 As MySqlCommand
        Dim ObjAdapter9 As MySqlDataAdapter
        Dim arrayIstituto() As String
        Dim arrayIBAN() As String
        Dim CodiceServizio As String
        Dim CodiceIva As String
        Dim dd1, dd2, dd3, dd4 As Date
        Dim aa As Integer
        ' The letterhead fields start empty so that IntestazioneOrdinazione still gets a row, with
        ' blank fields, when DatiOrdinazione doesn't hold exactly one row.
        Nome = ""
        Via = ""
        N = ""
        CAP = ""
        Citta = ""
        Stato = ""
        Piva = ""
        CF = ""
        Reg = ""
        Logo = ""
        objCommand = New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        ' numerofattura runs before the transaction starts; the state is tested again afterwards
        ' so BeginTransaction gets an open connection whatever state numerofattura leaves it in.
        numerofattura()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim trans As MySqlTransaction = objConnection.BeginTransaction()
        ID_Fatture = TextBox1.Text
        ' The text is converted to a Date by the current culture, and text that can't be converted
        ' ends in ErrorHandler; day, month and year are stored as three separate numbers, and the
        ' year also keys the ID lookup below.
        myDate = TextBox2.Text
        giorno = myDate.Day
        mese = myDate.Month
        anno = myDate.Year
        ' Confermato is stored as the text SI or NO; CheckBox4 also decides, in the line loop,
        ' whether controllaMerceOrdinata runs.
        Confermato = "NO"
        If CheckBox4.Checked = True Then
            Confermato = "SI"
        End If
        ' Numero, payment and the ST, SIN, SIM, ARTIVA and Validita values go in as parameters,
        ' while the date parts, Confermato and GiorniConsegna are spliced into the text;
        ' Consegnata always starts at 0.
        sSQL = "INSERT INTO Ordinazioni (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna) VALUES (@Numero," & giorno & "," & mese & "," & anno & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Validita,'" & Confermato & "',0," & NumericUpDown1.Value & ")"
        objCommand6 = New MySqlCommand(sSQL, objConnection)
        objCommand6.Parameters.AddWithValue("@Numero", TextBox1.Text)
        objCommand6.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        objCommand6.Parameters.AddWithValue("@ST", TextBox15.Text)
        objCommand6.Parameters.AddWithValue("@SIN", TextBox16.Text)
        objCommand6.Parameters.AddWithValue("@SIM", TextBox17.Text)
        objCommand6.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        objCommand6.Parameters.AddWithValue("@Validita", TextBox23.Text)
        ObjAdapter6 = objCommand6.ExecuteScalar
        ' The new row's ID is found again by number and year; with no match Read returns False and
        ' reading column 0 raises an error, ending in ErrorHandler. Every later insert uses this
        ' ID as its order key.
        sSQL = "SELECT ID FROM Ordinazioni WHERE Numero=@Numero AND Anno=" & anno & ""
        objCommand0 = New MySqlCommand(sSQL, objConnection)
        objCommand0.Parameters.AddWithValue("@Numero", TextBox1.Text)
        objReader = objCommand0.ExecuteReader
        objReader.Read()
        ID_Fatture = objReader(0)
        objReader.Close()
        sSQL = "SELECT count(*) FROM DatiOrdinazione"
        objCommand1 = New MySqlCommand(sSQL, objConnection)
        objReader1 = objCommand1.ExecuteReader
        objReader1.Read()
        RecordCountDati = objReader1(0)
        objReader1.Close()
        ' Letterhead data is copied only when DatiOrdinazione has exactly one row; with zero or
        ' several rows the fields stay empty.
        If RecordCountDati = 1 Then
            sSQL = "SELECT * FROM DatiOrdinazione"
            objCommand10 = New MySqlCommand(sSQL, objConnection)
            objReader7 = objCommand10.ExecuteReader
            objReader7.Read()
            Nome = objReader7(1).ToString
            Via = objReader7(2).ToString
            N = objReader7(3).ToString
            CAP = objReader7(4).ToString
            Citta = objReader7(5).ToString
            Stato = objReader7(6).ToString
            Piva = objReader7(7).ToString
            CF = objReader7(8).ToString
            Reg = objReader7(9).ToString
            Logo = objReader7(10).ToString
            objReader7.Close()
        End If
        ' This insert must come before the supplier lookup, because Nome, Via, N, CAP, Citta,
        ' Stato, Piva and CF are reused there for the supplier's own values.
        sSQL = "INSERT INTO IntestazioneOrdinazione (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & ID_Fatture & ",@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
        objCommand2 = New MySqlCommand(sSQL, objConnection)
        objCommand2.Parameters.AddWithValue("@Nome", Nome)
        objCommand2.Parameters.AddWithValue("@Via", Via)
        objCommand2.Parameters.AddWithValue("@N", N)
        objCommand2.Parameters.AddWithValue("@CAP", CAP)
        objCommand2.Parameters.AddWithValue("@Citta", Citta)
        objCommand2.Parameters.AddWithValue("@Stato", Stato)
        objCommand2.Parameters.AddWithValue("@Piva", Piva)
        objCommand2.Parameters.AddWithValue("@CF", CF)
        objCommand2.Parameters.AddWithValue("@Reg", Reg)
        objCommand2.Parameters.AddWithValue("@Logo", Logo)
        ObjAdapter3 = objCommand2.ExecuteScalar
        ' The four VAT rates are taken from the Principale form as displayed at save time, so the
        ' order stores a snapshot of those rates.
        sSQL = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & ID_Fatture & ",@IVA1,@IVA2,@IVA3,@IVA4)"
        objCommand7 = New MySqlCommand(sSQL, objConnection)
        objCommand7.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
        objCommand7.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
        objCommand7.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
        objCommand7.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
        ObjAdapter8 = objCommand7.ExecuteScalar
        Dim id_cliente As String
        id_cliente = ""
        ' In normal mode the supplier ID is CLIENTE at the combo's selected index; with Immediata
        ' at 1 it is 0, so the lookup below searches for ID 0.
        If Immediata = 0 Then
            id_cliente = CLIENTE(ComboBox1.SelectedIndex)
        Else
            id_cliente = 0
        End If

        ' The count picks the source of the supplier block: exactly 1 copies the Fornitori row,
        ' any other count falls back to the typed-in fields.
        sSQL = "SELECT count(*) FROM Fornitori WHERE ID=" & id_cliente & ""
        objCommand5 = New MySqlCommand(sSQL, objConnection)
        objReader3 = objCommand5.ExecuteReader
        objReader3.Read()
        RecordCount = objReader3(0)
        objReader3.Close()

        If RecordCount = 1 Then
            sSQL = "SELECT * FROM Fornitori WHERE ID=" & id_cliente & ""
            objCommand3 = New MySqlCommand(sSQL, objConnection)
            objReader4 = objCommand3.ExecuteReader
            objReader4.Read()
            ' Columns are read by position, so the Fornitori column order decides these fields;
            ' Provincia comes from column 31 and Piva from column 17.
            RagSociale = objReader4(1).ToString
            Cognome = objReader4(2).ToString
            Nome = objReader4(3).ToString
            Via = objReader4(8).ToString
            N = objReader4(9).ToString
            CAP = objReader4(10).ToString
            Citta = objReader4(7).ToString
            Piva = objReader4(17).ToString
            CF = objReader4(4).ToString
            Provincia = objReader4(31).ToString
            Stato = objReader4(11).ToString
            objReader4.Close()
            ' The header is "R" when RadioButton1 is checked, else "CN". For a quick order
            ' with TextBox20 filled in, "R" is always used. The fallback branch below applies
            ' the same override.
            TipoDocumento = ""
            If RadioButton1.Checked = True Then
                TipoDocumento = "R"
            Else
                TipoDocumento = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then
                    TipoDocumento = "R"
                End If
            End If
            sSQL = "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & ID_Fatture & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,'" & TipoDocumento & "')"
            objCommand9 = New MySqlCommand(sSQL, objConnection)
            objCommand9.Parameters.AddWithValue("@RagSociale", RagSociale)
            objCommand9.Parameters.AddWithValue("@Cognome", Cognome)
            objCommand9.Parameters.AddWithValue("@Nome", Nome)
            objCommand9.Parameters.AddWithValue("@Via", Via)
            objCommand9.Parameters.AddWithValue("@N", N)
            objCommand9.Parameters.AddWithValue("@CAP", CAP)
            objCommand9.Parameters.AddWithValue("@Citta", Citta)
            objCommand9.Parameters.AddWithValue("@Piva", Piva)
            objCommand9.Parameters.AddWithValue("@CF", CF)
            objCommand9.Parameters.AddWithValue("@Stato", Stato)
            objCommand9.Parameters.AddWithValue("@Provincia", Provincia)
            ObjAdapter9 = objCommand9.ExecuteScalar
        Else
            ' The warning shows only for a nonzero supplier ID that no longer matches exactly one
            ' row; with ID 0, as in quick mode, the typed fields are used without a message.
            If id_cliente <> 0 Then MsgBox("I Dati del Fornitore sono stati rimossi dal DataBase!" & vbCr & "L'Ordinazione sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            Intestazione = ""
            If RadioButton1.Checked = True Then
                Intestazione = "R"
            Else
                Intestazione = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then
                    Intestazione = "R"
                End If
            End If
            sSQL = "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & ID_Fatture & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,'" & Intestazione & "')"
            objCommand9 = New MySqlCommand(sSQL, objConnection)
            objCommand9.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
            objCommand9.Parameters.AddWithValue("@Cognome", TextBox19.Text)
            objCommand9.Parameters.AddWithValue("@Nome", TextBox21.Text)
            objCommand9.Parameters.AddWithValue("@Via", TextBox4.Text)
            objCommand9.Parameters.AddWithValue("@N", TextBox5.Text)
            objCommand9.Parameters.AddWithValue("@CAP", TextBox7.Text)
            objCommand9.Parameters.AddWithValue("@Citta", TextBox3.Text)
            objCommand9.Parameters.AddWithValue("@Piva", TextBox8.Text)
            objCommand9.Parameters.AddWithValue("@CF", TextBox9.Text)
            objCommand9.Parameters.AddWithValue("@Stato", TextBox18.Text)
            objCommand9.Parameters.AddWithValue("@Provincia", TextBox22.Text)
            ObjAdapter9 = objCommand9.ExecuteScalar
        End If

        ' Each grid row becomes one ContenutoOrdinazione row; a cell in column 1, 4, 7 or 9
        ' holding Nothing makes ToString fail, which ends in ErrorHandler.
        For i = 0 To DataGridView1.RowCount - 1 Step +1
            Un = DataGridView1.Rows(i).Cells(3).Value
            codice = DataGridView1.Rows(i).Cells(0).Value
            ' Commas become dots so values shown with a comma decimal separator reach the database
            ' as dot-decimal text.
            Articolo = DataGridView1.Rows(i).Cells(1).Value.ToString.Replace(",", ".")
            Qta = DataGridView1.Rows(i).Cells(2).Value
            Aliquota = DataGridView1.Rows(i).Cells(4).Value.ToString.Replace(",", ".")
            CodiceServizio = DataGridView1.Rows(i).Cells(9).Value.ToString.Replace(",", ".")
            CodiceIva = DataGridView1.Rows(i).Cells(6).Value
            Prezzo = DataGridView1.Rows(i).Cells(7).Value.ToString.Replace(",", ".")
            ' Column 6 is divided by 100 and the Double is turned back into text: a cell of 22
            ' gives 0.22, written as 0,22 in a comma-decimal culture and rewritten to 0.22 by the
            ' Replace below.
            sAL = DataGridView1.Rows(i).Cells(6).Value / 100
            Sconto = sAL
            Sconto = Sconto.Replace(",", ".")
            ' Parameters are matched to columns by their position in VALUES, not by their names,
            ' so the order of the @ names there decides which value lands in each column.
            sSQL = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & ID_Fatture & ",@Un,@codice,@Articolo,@Aliquota,@Sconto,@Prezzo,@Qta,@CodiceServizio)"

            objCommand = New MySqlCommand(sSQL, objConnection)
            objCommand.Parameters.AddWithValue("@Un", Un)
            objCommand.Parameters.AddWithValue("@codice", codice)
            objCommand.Parameters.AddWithValue("@Articolo", Articolo)
            objCommand.Parameters.AddWithValue("@Aliquota", Aliquota)
            objCommand.Parameters.AddWithValue("@Sconto", Sconto)
            objCommand.Parameters.AddWithValue("@Prezzo", Prezzo)
            objCommand.Parameters.AddWithValue("@Qta", Qta)
            objCommand.Parameters.AddWithValue("@CodiceServizio", CodiceServizio)
            ObjAdapter1 = objCommand.ExecuteScalar
            ' With the order confirmed, controllaMerceOrdinata runs right after each line is
            ' written, given the order ID and the grid row index.
            If CheckBox4.Checked = True Then
                controllaMerceOrdinata(ID_Fatture, i)
            End If
        Next i

        ' The note row is tied to this order's ID and written as quoted text.
        ' TextBox23 is stored both here and as Validita.
        sSQL = "SELECT max(ID) FROM Ordinazioni"
        objCommand8 = New MySqlCommand(sSQL, objConnection)
        ObjReader2 = objCommand8.ExecuteReader
        ObjReader2.Read()
        MaxId_Ordinazione = ID_Fatture
        ObjReader2.Close()
        Note = TextBox23.Text
        sSQL = "INSERT INTO Table01 (CampoA3,CampoA4) VALUES ('" & MaxId_Ordinazione & "',@Note)"
        objCommand2 = New MySqlCommand(sSQL, objConnection)
        objCommand2.Parameters.AddWithValue("@Note", Note)
        ObjAdapter0 = objCommand2.ExecuteScalar
        ' Straight and typographic apostrophes are doubled to build Istituto, then TextBox13 is
        ' restored by turning doubled quotes back into one: l’ente gives Istituto l''ente and
        ' leaves the box showing l'ente.
        If ComboBox6.Visible = True Then
            PagamentoBanca = ""
            Istituto = ""
            PagamentoBanca = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("’", "''")
            Istituto = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")
        End If
        ' Reopened if something has closed it, so the log insert has a connection to run on.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Utente As String
        Utente = Principale.TextBox6.Text
        ' The date part comes from Principale.DataMySql; the time is built without zero padding,
        ' so 9 hours, 5 minutes and 3 seconds gives 9:5:3.
        sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        objCommand3 = New MySqlCommand(sSQL, objConnection)
        objCommand3.Parameters.AddWithValue("@Testo", "Emessa Ordinazione N°" & TextBox1.Text & " del " & TextBox2.Text)
        objCommand3.Parameters.AddWithValue("@Utente", Utente)
        ObjAdapter5 = objCommand3.ExecuteScalar
        ' Commit comes after the log row, so the order and its log entry are committed together;
        ' the connection is then closed.
        trans.Commit()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Immediata goes back to 0 only on this path. When the error handler runs it stays as
        ' it was.
        Immediata = 0
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Function
        End If
        ' Only this path sets the result to True; every exit through ErrorHandler leaves the
        ' default False.
        emettifattura = True
        Exit Function
ErrorHandler:

        ' The handler shows the error number and form name, appends a timestamped line with
        ' number, Erl and description to Error.log in the application folder, and closes the
        ' connection if it is still open.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            Exit Function
        End If
    End Function

End Class
