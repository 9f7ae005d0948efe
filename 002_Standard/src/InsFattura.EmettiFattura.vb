' Saves a new invoice from this form into an OleDb database, and limits what can be typed into
' three amount boxes. emettifattura inserts the Fatture row, reads back its ID, and then uses that
' ID as the key for the header, VAT, customer, line-item, Table01, optional Table03 and log rows,
' in that order. All of these run one after another on the shared objConnection, with no
' transaction around them. Customer data comes from Anagrafica when exactly one row matches the
' chosen ID, and otherwise from the form's text boxes. Any runtime error jumps to L0, which closes
' the connection, reports and logs the error, and leaves the function returning False; rows
' inserted before the error stay in the database.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    Dim ARTIVA As Object

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below can attach to them. TextBox2 supplies
    ''' the invoice date, and TextBox15 to TextBox17 supply values bound into the Fatture insert.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns True only when every step reaches the end of the success path. On any error the
    ''' return value is never assigned, so it stays False.
    ''' </summary>
    Private Function emettifattura() As Boolean
        'LETTURA DATI
        On Error GoTo L0

        Dim QT, GIORNO, MESE, ANNO As Integer
        Dim PREZZO As Double
        Dim DES, NOME, COGNOME As String
        Dim Mycommand As OleDbCommand
        Dim Mycommand0 As OleDbCommand
        Dim Mycommand1 As OleDbCommand
        Dim Mycommand2 As OleDbCommand
        Dim Mycommand3 As OleDbCommand
        Dim Mycommand4 As OleDbCommand
        Dim Mycommand5 As OleDbCommand
        Dim Mycommand6 As OleDbCommand
        Dim MySQL As String
        Dim MyDate As Date


        Dim Mydatareader1 As OleDbDataReader
        Dim Mydatareader00 As OleDbDataReader
        Dim Mydatareader2 As OleDbDataAdapter
        Dim Mydatareader3 As OleDbDataAdapter
        Dim Mydatareader4 As OleDbDataAdapter
        Dim Mydatareader6 As OleDbDataAdapter
        Dim DELTA1, DELTA2 As Integer
        Dim Mydatareader0 As OleDbDataReader
        Dim NUMERO As Integer
        Dim SIMM As String
        Dim TOTALE As Integer
        Dim Versa As String
        Dim Fatt As String
        Dim Dest As String = ""
        Dim Anagrafica As OleDbDataReader
        Dim GoBack As Object
        Dim ID1 As Integer
        Dim Email As String
        Dim ST As Integer
        Dim SQLC As String
        Dim Mycommand7 As OleDbCommand
        Dim Mydatareader7 As OleDbDataReader
        Dim ESENTE, SPLITPAY, CSS As String
  
        Dim F2 As String
        Dim P2 As String
        Dim RAG As String
        Dim ADS3 As String
        Dim C2 As String
        Dim Co2 As String
        Dim ST2 As String
        Dim REA0, REA01, REA02 As String
        Dim QA, UniVend, Sco As String
       
        ESENTE = ""
        REA0 = ""
        REA01 = ""
        REA02 = ""
        Sco = ""
        UniVend = ""
        SPLITPAY = ""
        CSS = ""
        RAG = ""
        F2 = ""
        P2 = ""
        ST2 = ""
        Co2 = ""
        C2 = ""
        ADS3 = ""
        Email = ""
        Fatt = ""
        Versa = ""

        ' Opened once here and again after numerofattura, because that call may leave the
        ' connection closed before TextBox1 is read.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'Ricava Sequenza Aggiornata
        Call numerofattura()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Both assignments convert implicitly from text, so non-numeric text or an unparsable date
        ' raises an error and jumps to L0 before anything is inserted.
        NUMERO = TextBox1.Text
        MyDate = TextBox2.Text
        GIORNO = MyDate.Day
        MESE = MyDate.Month
        ANNO = MyDate.Year
        ST = 0
        'Se spese trasporto è a 1 scrive nell'database spese
        If CheckBox3.Checked = True Then
            ST = 1
        End If
        'Verifical se Non Soggetto
        Dim IPC As String
        IPC = "NO"
        If CheckBox4.Checked = True Then
            IPC = "SI"
        End If
        ' OleDb binds the ? markers by position, not by name. So NUMERO goes to Numero, ComboBox4
        ' to Pagamento, TextBox15 to ST, TextBox16 to SIN, TextBox17 to SIM, ComboBox6 to ARTIVA
        ' and ComboBox7 to Numerazione. The literal ST value (0 or 1) fills IPC, and the "SI"/"NO"
        ' text fills MarchioCE.
        MySQL = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (?," & GIORNO & "," & MESE & "," & ANNO & ",?,?,?,?,?,?," & ST & ",'" & IPC & "')"
        Mycommand = New OleDbCommand(MySQL, Me.objConnection)
        Mycommand.Parameters.AddWithValue("?", NUMERO)
        Mycommand.Parameters.AddWithValue("?", ComboBox4.Text)
        Mycommand.Parameters.AddWithValue("?", TextBox15.Text)
        Mycommand.Parameters.AddWithValue("?", TextBox16.Text)
        Mycommand.Parameters.AddWithValue("?", TextBox17.Text)
        Mycommand.Parameters.AddWithValue("?", ComboBox6.Text)
        Mycommand.Parameters.AddWithValue("?", ComboBox7.Text)
        Mydatareader2 = Mycommand.ExecuteScalar()

        'Leggo id Fattura per inserimento Corpo fattura
        MySQL = "SELECT ID FROM Fatture WHERE Numero=? AND Anno=" & ANNO & " AND Numerazione=?"
        Mycommand0 = New OleDbCommand(MySQL, Me.objConnection)
        Mycommand0.Parameters.AddWithValue("?", NUMERO)
        Mycommand0.Parameters.AddWithValue("?", ComboBox7.Text)
        Mydatareader0 = Mycommand0.ExecuteReader
        Mydatareader0.Read()

        ' From here on NUMERO holds the Fatture ID rather than the invoice number. Every later
        ' insert uses that ID as its foreign key.
        NUMERO = Mydatareader0(0)
        Mydatareader0.Close()

        ' Inserisco Dati Intestazione
        MySQL = "SELECT count(*) FROM DatiFatture"
        Mycommand5 = New OleDbCommand(MySQL, Me.objConnection)
        Mydatareader00 = Mycommand5.ExecuteReader
        Mydatareader00.Read()
        Dim Ia As Object
        Ia = Mydatareader00(0)
        Mydatareader00.Close()
        Dim SR, S1, S2, S3, S4, S5, S6, S7 As String
        SR = ""
        S1 = ""
        S2 = ""
        S3 = ""
        S4 = ""
        S5 = ""
        S6 = ""
        S7 = ""
        Dim CampoA1 As String
        CampoA1 = ""
        Dim CampoA2 As String
        CampoA2 = ""
        Dim CampoA3 As String
        CampoA3 = ""

        ' Company data is copied only when DatiFatture has exactly one row. With zero rows or with
        ' two or more, every header field stays empty and an empty IntestazioneFattura row is
        ' still inserted.
        If Ia = 1 Then

            MySQL = "SELECT * FROM DatiFatture"
            Mycommand7 = New OleDbCommand(MySQL, Me.objConnection)
            Mydatareader7 = Mycommand7.ExecuteReader
            Mydatareader7.Read()

            SR = Mydatareader7(1).ToString
            S1 = Mydatareader7(2).ToString
            S2 = Mydatareader7(3).ToString
            S3 = Mydatareader7(4).ToString
            S4 = Mydatareader7(5).ToString
            S5 = Mydatareader7(6).ToString
            S6 = Mydatareader7(7).ToString
            S7 = Mydatareader7(8).ToString
            CampoA1 = Mydatareader7(9).ToString
            CampoA2 = Mydatareader7(10).ToString

            ' Single quotes are doubled because these values are concatenated inside quoted SQL
            ' literals. For example, O'Neil becomes O''Neil.
            SR = SR.Replace("'", "''")
            S1 = S1.Replace("'", "''")
            S2 = S2.Replace("'", "''")
            S3 = S3.Replace("'", "''")
            S4 = S4.Replace("'", "''")
            S5 = S5.Replace("'", "''")
            S6 = S6.Replace("'", "''")
            S7 = S7.Replace("'", "''")
            CampoA1 = CampoA1.Replace("'", "''")
            CampoA2 = CampoA2.Replace("'", "''")
           
            REA01 = Mydatareader7(14).ToString
            REA02 = Mydatareader7(15).ToString
            REA0 = Mydatareader7(16).ToString
            Mydatareader7.Close()
        End If


        MySQL = "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo,REAUfficio,REANumero,REAStatoLiquidazione) VALUES (" & NUMERO & ",'" & SR & "','" & S1 & "','" & S2 & "','" & S3 & "','" & S4 & "','" & S5 & "','" & S6 & "','" & S7 & "','" & CampoA1 & "','" & CampoA2 & "','" & REA01 & "','" & REA02 & "','" & REA0 & "')"
        Mycommand1 = New OleDbCommand(MySQL, Me.objConnection)
        Mydatareader4 = Mycommand1.ExecuteScalar()

        'Inserisci Dati Imponibili IVA e Totale Iva
        MySQL = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & NUMERO & ",?,?,?,?)"
        Mycommand6 = New OleDbCommand(MySQL, Me.objConnection)
        Mycommand6.Parameters.AddWithValue("?", Double.Parse(Principale.IVA1.Text, System.Globalization.CultureInfo.InvariantCulture))
        Mycommand6.Parameters.AddWithValue("?", Double.Parse(Principale.IVA2.Text, System.Globalization.CultureInfo.InvariantCulture))
        Mycommand6.Parameters.AddWithValue("?", Double.Parse(Principale.IVA3.Text, System.Globalization.CultureInfo.InvariantCulture))
        Mycommand6.Parameters.AddWithValue("?", Double.Parse(Principale.IVA4.Text, System.Globalization.CultureInfo.InvariantCulture))
        Mydatareader6 = Mycommand6.ExecuteScalar()

        'Deve controllare se il Cliente esiste non è friend
        'oppure è un friend.

        Dim Mycommand2A As OleDbCommand
        Dim Mydatareader2A As OleDbDataReader
        Dim Mydatareader1A As OleDbDataReader
        Dim Mycommand1A As OleDbCommand

        Dim Price As String
        Dim ID As String

        ID = ""
        Price = ""
        ' The customer ID is taken from the CLIENTE array only when Immediata is 0 and an entry is
        ' selected in ComboBox1. In every other case the ID is 0.
        If Immediata = 0 And ComboBox1.SelectedIndex <> -1 Then
            ID = CLIENTE(ComboBox1.SelectedIndex)
        Else
            ID = 0
        End If

        'Creo la fattura e compilo i dati Cliente
        MySQL = "SELECT count(*) FROM Anagrafica WHERE ID=" & ID & ""
        Mycommand3 = New OleDbCommand(MySQL, Me.objConnection)
        Mydatareader1 = Mycommand3.ExecuteReader
        Mydatareader1.Read()

        ' Exactly one Anagrafica match selects the stored-customer path. Any other count,
        ' including zero, falls through to the path that copies the form's text boxes.
        If Mydatareader1(0) = 1 Then
            'Cliente Friend Compila Percorso Automatico
            MySQL = "SELECT * FROM Anagrafica WHERE ID=" & ID & ""
            Mycommand2 = New OleDbCommand(MySQL, Me.objConnection)
            Mydatareader1.Close()
            Mydatareader1 = Mycommand2.ExecuteReader
            Mydatareader1.Read()

            ' Anagrafica columns are read by position and written in this order to RagSociale,
            ' Cognome, Nome, Via, N, CAP, Città, Piva, CF, Stato and Provincia. The value held in
            ' Price is the one that fills Stato.
            P2 = Mydatareader1(1).ToString
            F2 = Mydatareader1(2).ToString
            SR = Mydatareader1(3).ToString
            S2 = Mydatareader1(8).ToString
            S3 = Mydatareader1(9).ToString
            S4 = Mydatareader1(10).ToString
            S5 = Mydatareader1(7).ToString
            C2 = Mydatareader1(17).ToString
            Co2 = Mydatareader1(4).ToString
            ADS3 = Mydatareader1(31).ToString
            Price = Mydatareader1(11).ToString
            SR = SR.Replace("'", "''")
            F2 = F2.Replace("'", "''")
            P2 = P2.Replace("'", "''")
            S2 = S2.Replace("'", "''")
            S3 = S3.Replace("'", "''")
            S4 = S4.Replace("'", "''")
            S5 = S5.Replace("'", "''")
            C2 = C2.Replace("'", "''")
            Co2 = Co2.Replace("'", "''")
            ADS3 = ADS3.Replace("'", "''")
            Price = Price.Replace("'", "''")
            Mydatareader1.Close()


            Dim RD As Object
            RD = ""
            ' RD becomes "R" when RadioButton1 is checked. Otherwise it becomes "CN", unless
            ' Immediata is 1 and TextBox20 is not empty, in which case "R" is kept. The manual
            ' path below does not include that Immediata override.
            If RadioButton1.Checked Then
                RD = "R"
            Else
                RD = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then
                    RD = "R"
                End If
            End If

            MySQL = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & NUMERO & ",'" & P2 & "','" & F2 & "','" & SR & "','" & S2 & "','" & S3 & "','" & S4 & "','" & S5 & "','" & C2 & "','" & Co2 & "','" & Price & "','" & ADS3 & "','" & RD & "')"
            Mycommand2A = New OleDbCommand(MySQL, Me.objConnection)
            Mydatareader2A = Mycommand2A.ExecuteScalar

        Else
            'Cliente Generico, se ID =0 Chiede  Dati PUò variare cliente 0 da quello che c'è sulla tabella  rispetto a questa maschera!!!!!


            If ID = 0 Then
                MsgBox("La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            End If
            ' The text boxes are escaped in place so the concatenated INSERT can read them
            ' directly. The escaping is undone right after the insert, so the user sees the
            ' original text again.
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
            Dim RD1 As Object
            RD1 = ""
            If RadioButton1.Checked Then
                RD1 = "R"
            Else
                RD1 = "CN"
            End If


            MySQL = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & NUMERO & ",'" & TextBox20.Text & "','" & TextBox19.Text & "','" & TextBox21.Text & "','" & TextBox4.Text & "','" & TextBox5.Text & "','" & TextBox7.Text & "','" & TextBox3.Text & "','" & TextBox8.Text & "','" & TextBox9.Text & "','" & TextBox18.Text & "','" & TextBox22.Text & "','" & RD1 & "')"

            Dim Mycommand3A As OleDbCommand
            Dim Mydatareader3A As OleDbDataAdapter
            Mycommand3A = New OleDbCommand(MySQL, Me.objConnection)
            Mydatareader3A = Mycommand3A.ExecuteScalar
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
        'inserisco il Corpo Fattura


        Dim I1, X As Integer
        Dim P3 As Double
        Dim D2, D3, UniVend1, D4, IVA, QT1, Q1, P1, D1 As String
        Dim Mycommand3C, Mycommand3D As OleDbCommand

        Dim Mycommand3F As OleDbCommand
        Dim Mydatareader3C, Mydatareader3D, Mydatareader3F As OleDbDataAdapter

        ' Each grid row becomes one ContenutoFattura row. Cells 3, 0, 1 and 4 go to Descrizione,
        ' Un, Quantità and PrezzoUni, and cells 7, 2 and 9 go to Sconto, CODICE and Prez3.
        ' AliquotaIVA is filled by the literal P3.
        For X = 0 To DataGridView1.RowCount - 1
            D2 = DataGridView1.Rows(X).Cells(3).Value
            D3 = DataGridView1.Rows(X).Cells(0).Value
            QT1 = DataGridView1.Rows(X).Cells(1).Value
            UniVend1 = DataGridView1.Rows(X).Cells(2).Value
            Q1 = DataGridView1.Rows(X).Cells(4).Value
            P1 = DataGridView1.Rows(X).Cells(9).Value
            D1 = DataGridView1.Rows(X).Cells(6).Value
            IVA = DataGridView1.Rows(X).Cells(7).Value

            ' Cell 6 is divided by 100 and embedded as quoted text. For example, 22 becomes 0.22,
            ' which the current culture may format as "0,22". A non-numeric cell raises an error
            ' that goes to L0, after earlier rows have already been inserted.
            P3 = DataGridView1.Rows(X).Cells(6).Value / 100
            MySQL = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & NUMERO & ",?,?,?,?,'" & P3 & "',?,?,?)"
            Mycommand3C = New OleDbCommand(MySQL, Me.objConnection)
            ' If() replaces Nothing cells with an empty string, so a blank cell is still bound as
            ' a value rather than as a null reference.
            Mycommand3C.Parameters.AddWithValue("?", If(D2, ""))
            Mycommand3C.Parameters.AddWithValue("?", If(D3, ""))
            Mycommand3C.Parameters.AddWithValue("?", If(QT1, ""))
            Mycommand3C.Parameters.AddWithValue("?", If(Q1, ""))
            Mycommand3C.Parameters.AddWithValue("?", If(IVA, ""))
            Mycommand3C.Parameters.AddWithValue("?", If(UniVend1, ""))
            Mycommand3C.Parameters.AddWithValue("?", If(P1, ""))
            Mydatareader3C = Mycommand3C.ExecuteScalar
        Next

        'Ricavo Numero Documento Nuovi Dati da Inserire nella Tabella Storico
        I1 = NUMERO

        QA = TextBox23.Text


        QA = QA.ToString().Replace("'", "''")


        'L'inserimento qui serve ad aggiornare lo storico se poi annullo la stampa
        MySQL = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('" & I1 & "','" & QA & "')"
        Mycommand4 = New OleDbCommand(MySQL, Me.objConnection)
        Mydatareader3 = Mycommand4.ExecuteScalar

      
        'Inserisce riga Relativa alla FIRMA
        If ComboBox6.Visible = True Then
            Dim Sig, F1 As String
            Dim Mycommand2F, Mycommand2G As OleDbCommand
            Dim Mydatareader2F, Mydatareader2G As OleDbDataAdapter
            Dim Mydatareader2H As OleDbDataReader
            Dim Mycommand2H As OleDbCommand
            Dim Myreader2H As OleDbDataReader
            Sig = ""
            F1 = ""
            Sig = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            ' Typographic apostrophes are also turned into doubled straight quotes before the text
            ' goes into SQL. The restore on the next line after F1 is copied turns only the
            ' doubled straight quotes back into single ones, so a typographic apostrophe comes
            ' back as a straight quote.
            TextBox13.Text = TextBox13.Text.Replace("’", "''")
            F1 = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")
            MySQL = "INSERT INTO Table03 (Codice,CampoA1,Note1) VALUES ('" & I1.ToString & "','" & Sig & "','" & F1 & "')"
            Mycommand2G = New OleDbCommand(MySQL, Me.objConnection)
            Mydatareader2G = Mycommand2G.ExecuteScalar
            'INDICARE COGNOME E NOME DI COLUI CHE FIRMA LA FATTURA


            MySQL = "SELECT ID FROM Table03 WHERE Codice='" & I1 & "'"
            Mycommand2H = New OleDbCommand(MySQL, Me.objConnection)
            Myreader2H = Mycommand2H.ExecuteReader
            Myreader2H.Read()
            Dim Ricerca As Object
            Ricerca = Myreader2H(0)
            Myreader2H.Close()

            MySQL = "UPDATE Fatture SET ARTIVA='" & Ricerca.ToString & "' WHERE ID=" & I1 & ""
            Mycommand2F = New OleDbCommand(MySQL, Me.objConnection)
            Mydatareader2F = Mycommand2F.ExecuteScalar

        End If


        'Inserisci Dati nel log
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim UT As String
        UT = Principale.TextBox6.Text
        ' The time is built from the hour and minute without zero padding. For example, 9:05 is
        ' stored as "9:5".
        MySQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Mycommand1 = New OleDbCommand(MySQL, Me.objConnection)
        Mycommand1.Parameters.AddWithValue("?", "Emessa la Fattura N°" & TextBox1.Text & " del " & TextBox2.Text)
        Mycommand1.Parameters.AddWithValue("?", UT)
        Mydatareader4 = Mycommand1.ExecuteScalar


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Mydatareader1.Close()


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Immediata is reset so that the next invoice starts on the normal customer path. Setting
        ' the result to True here, just before L0, marks success.
        Immediata = 0
        emettifattura = True

L0:
        ' A successful run also falls into L0, but there Err.Number is 0, so nothing is reported.
        ' On error, each failure is appended as one line to Error.log in the application's startup
        ' folder.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(path, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Function

    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        ' Accepts only digits, backspace (ASCII 8) and comma (ASCII 44). Every other key is
        ' swallowed by setting Handled, so a dot cannot be typed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True ' Ignora l'immissione di caratteri non numerici
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick

        ' Clears the "0,00" default on click, so typing replaces it instead of being added to it.
        ' Any other content is left untouched.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If

    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, _
         ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True ' Ignora l'immissione di caratteri non numerici
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick

        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If

    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, _
         ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True ' Ignora l'immissione di caratteri non numerici
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick

        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Runs once the form is visible. It calls controlloDS first, then checks CheckBox4 when
    ''' Principale reports "SI", which makes the invoice store IPC as "SI". Button11 is disabled
    ''' when the demo flag is "1", and RiempiTipoDiSpesa is called last.
    ''' </summary>
    Private Sub InsFattura_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()
        If Principale.TextBoxMarchioCE.Text = "SI" Then
            CheckBox4.Checked = True
        End If
        If Principale.TextBoxDEMO.Text = "1" Then
            Button11.Enabled = False
        Else
            Button11.Enabled = True
        End If
        RiempiTipoDiSpesa()
    End Sub
End Class
