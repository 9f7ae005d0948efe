' Saves the edits made on this form back to an existing order in the database, using one shared
' OleDb connection. emettifattura first finds the order's ID from its number and year, then uses
' that ID to update the order header, the issuer heading, the recipient block, the line items and
' a side table, and finally writes a log row. Every later statement needs that ID, so the first
' lookup must succeed before anything is written. Any runtime error jumps to one handler that
' closes the connection, shows a message and appends a line to Error.log.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form


#Region " Codice generato da Progettazione Windows Form "

#End Region

    ''' <summary>
    ''' Requires ComboBox7 and ComboBox1 to hold the number and year of a stored order. If no row
    ''' matches, rec.Read returns False and reading rec(0) raises, so control goes to the handler
    ''' before any update runs.
    ''' </summary>
    Private Sub emettifattura()
        ' On success, execution falls through into the GestioneErrore label. Err.Number is then 0,
        ' so the handler block is skipped.
        On Error GoTo GestioneErrore
        Dim SGA As Double
        Dim CSIMP As String
        Dim CSGA As String
        Dim PREZ3 As String
        Dim NUmero As String
        Dim ANNO As String
        Dim PERIODO As String
        Dim PERS, PERSON, CELL As String

        Dim myDataAdapter As OleDbDataAdapter
        Dim myDataAdapterA As OleDbDataAdapter
        Dim nomesoc As String = ""
        Dim cogn As String = ""
        Dim nome As String = ""
        Dim indirizzo As String = ""
        Dim n As String = ""
        Dim cap2 As String = ""
        Dim città2 As String = ""
        Dim stato2 As String = ""
        Dim piva22 As String = ""
        Dim prov As String = ""
        Dim reg As String = ""
        Dim logo As String = ""
        Dim rif As String = ""
        Dim MyCmD8 As New OleDbCommand
        ' The connection is shared, so it is opened only if closed. It is closed again before the
        ' method returns.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        MyCmD8.Connection = objConnection
        Dim myDataAdapter1, myDataAdapter2 As OleDbDataAdapter
        Dim cmdText4, cmdText5 As String
        Dim myDataAdapterx As OleDbDataAdapter
        Dim Filtro3 As String
        Dim OGGI As Date = DateTime.Now.Date
        Dim CN As Integer = OGGI.Day
        Dim AN As Integer = OGGI.Month
        Dim J As Integer = OGGI.Year
        ' ETP and CON fill the Confermato and Consegnata columns. ETP is SI or NO from CheckBox4,
        ' and CON is 1 or 0 from CheckBox6. CheckBox4 also decides whether each line item is
        ' checked in the loop below.
        Dim ETP As String = "NO"
        If CheckBox4.Checked = True Then ETP = "SI"
        Dim CON As Integer = "0"
        If CheckBox6.Checked = True Then CON = "1"

        Dim q As OleDbCommand
        Dim rec As OleDbDataReader
        Dim ID As Integer
        ' Only the first matching row is read. If two orders share a number and year, the ID is
        ' whichever row the provider returns first.
        Dim SQLx As String = "SELECT ID FROM Ordinazioni WHERE Numero=? AND Anno=?"
        Dim myCmdx As New OleDbCommand(SQLx, objConnection)
        myCmdx.Parameters.AddWithValue("?", ComboBox7.Text)
        myCmdx.Parameters.AddWithValue("?", ComboBox1.Text)
        rec = myCmdx.ExecuteReader()
        rec.Read()
        ID = rec(0)
        rec.Close()

        ' GIORNO keeps its previous value when TextBox1 is empty. A non-numeric entry makes CInt
        ' raise, and the save is abandoned.
        If TextBox1.Text <> "" Then GIORNO = CInt(TextBox1.Text)

        ' OleDb binds ? placeholders by position, so the AddWithValue calls below must follow the
        ' column order written here, with ID last for the WHERE clause. Numero and Anno are
        ' rewritten with the same values used to find the row.
        Dim cmdText As String = "UPDATE Ordinazioni SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=?,Validita=?,Confermato=?,Consegnata=?,Giorniconsegna=? WHERE ID=?"
        q = New OleDbCommand(cmdText, objConnection)
        q.Parameters.AddWithValue("?", ComboBox7.Text)
        q.Parameters.AddWithValue("?", GIORNO)
        q.Parameters.AddWithValue("?", ComboBox9.Text)
        q.Parameters.AddWithValue("?", ComboBox1.Text)
        q.Parameters.AddWithValue("?", ComboBox4.Text)
        q.Parameters.AddWithValue("?", TextBox15.Text)
        q.Parameters.AddWithValue("?", TextBox16.Text)
        q.Parameters.AddWithValue("?", TextBox17.Text)
        q.Parameters.AddWithValue("?", TextBox23.Text)
        q.Parameters.AddWithValue("?", ETP)
        q.Parameters.AddWithValue("?", CON)
        q.Parameters.AddWithValue("?", NumericUpDown1.Value)
        q.Parameters.AddWithValue("?", ID)
        myDataAdapter = q.ExecuteScalar()

        ' DatiOrdinazione is read only when it holds exactly one row. With zero or several rows
        ' the heading fields stay empty and the heading update below is not executed.
        cmdText5 = "SELECT count(*) FROM DatiOrdinazione"
        Dim MyCmDy5 As New OleDbCommand(cmdText5, objConnection)
        Dim MyrDy5 As OleDbDataReader
        MyrDy5 = MyCmDy5.ExecuteReader()
        MyrDy5.Read()
        Dim rowsy5 As Object = MyrDy5(0)
        MyrDy5.Close()
        If rowsy5 = 1 Then
            Dim Sqlqy5 As String = "SELECT * FROM DatiOrdinazione"
            Dim MyCmdy As New OleDbCommand(Sqlqy5, objConnection)
            Dim MyrDy As OleDbDataReader
            MyrDy = MyCmdy.ExecuteReader()
            MyrDy.Read()
            ' Columns are taken by position from 1 to 10, and position 0 is not read. The table's
            ' column order must therefore match these indices.
            nome = MyrDy(1).ToString
            indirizzo = MyrDy(2).ToString
            n = MyrDy(3).ToString
            cap2 = MyrDy(4).ToString
            città2 = MyrDy(5).ToString
            stato2 = MyrDy(6).ToString
            piva22 = MyrDy(7).ToString
            prov = MyrDy(8).ToString
            reg = MyrDy(9).ToString
            logo = MyrDy(10).ToString
            ' Single quotes are doubled so the values can sit inside the literal SQL below. For
            ' example, Via dell'Orto becomes Via dell''Orto.
            nome = nome.Replace("'", "''")

            indirizzo = indirizzo.Replace("'", "''")
            n = n.Replace("'", "''")
            cap2 = cap2.Replace("'", "''")
            città2 = città2.Replace("'", "''")
            stato2 = stato2.Replace("'", "''")
            piva22 = piva22.Replace("'", "''")
            prov = prov.Replace("'", "''")
            reg = reg.Replace("'", "''")

            logo = logo.Replace("'", "''")

            MyrDy.Close()
        End If

        ' The statement is built in every case but runs only when DatiOrdinazione had one row. The
        ' row is matched on Fattura equal to the order ID.
        Dim cmdText2 As String = "UPDATE IntestazioneOrdinazione SET Nome='" & nome & "',Via='" & indirizzo & "',N='" & n & "',CAP='" & cap2 & "',Citta='" & città2 & "',Stato='" & stato2 & "',Piva='" & piva22 & "',CF='" & prov & "',Reg='" & reg & "',Logo='" & logo & "' WHERE Fattura=" & ID & ""
        Dim MyCmD13 As New OleDbCommand(cmdText2, objConnection)
        If rowsy5 = 1 Then myDataAdapterA = MyCmD13.ExecuteScalar()

        ' The Fornitori ID is the value CLIENTE gives for the position selected in ComboBox8.
        Dim SqlE1 As String = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim myCmdD1 As New OleDbCommand(SqlE1, objConnection)
        Dim myDrD1 As OleDbDataReader = myCmdD1.ExecuteReader()
        myDrD1.Read()
        ' Recipient data comes from the Fornitori record only when exactly one row matches and
        ' CheckBox5 is ticked. Otherwise the user is warned and the Else branch takes the data
        ' from the form's text boxes.
        If myDrD1(0) = 1 And CheckBox5.Checked = True Then
            Filtro3 = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            Dim myCmdt3 As New OleDbCommand(Filtro3, objConnection)
            Dim MyDrTT3 As OleDbDataReader = myCmdt3.ExecuteReader()
            MyDrTT3.Read()
            ' Fornitori fields are read by fixed position. Position 31 ends up in Provincia and
            ' position 4 in CF through rif and prov.
            nomesoc = MyDrTT3(1).ToString
            cogn = MyDrTT3(3).ToString
            nome = MyDrTT3(2).ToString
            indirizzo = MyDrTT3(8).ToString
            n = MyDrTT3(9).ToString
            cap2 = MyDrTT3(10).ToString
            città2 = MyDrTT3(7).ToString
            piva22 = MyDrTT3(17).ToString
            prov = MyDrTT3(4).ToString
            rif = MyDrTT3(31).ToString
            stato2 = MyDrTT3(11).ToString
            nomesoc = nomesoc.Replace("'", "''")
            cogn = cogn.Replace("'", "''")
            nome = nome.Replace("'", "''")
            indirizzo = indirizzo.Replace("'", "''")
            n = n.Replace("'", "''")
            cap2 = cap2.Replace("'", "''")
            città2 = città2.Replace("'", "''")
            piva22 = piva22.Replace("'", "''")
            prov = prov.Replace("'", "''")
            rif = rif.Replace("'", "''")
            stato2 = stato2.Replace("'", "''")
            MyDrTT3.Close()

            Dim voce As Object = ""
            ' Intestazione stores the RadioButton1 choice: R when it is checked, CN otherwise.
            If RadioButton1.Checked = True Then voce = "R" Else voce = "CN"

            Dim cmdText3 As String = "UPDATE ClienteOrdinazione SET RagSociale='" & nomesoc & "',Cognome='" & cogn & "',Nome='" & nome & "',Via='" & indirizzo & "',N='" & n & "',CAP='" & cap2 & "',Città='" & città2 & "',Piva='" & piva22 & "',CF='" & prov & "',Stato='" & stato2 & "',Provincia='" & rif & "',Intestazione='" & voce & "' WHERE Fattura=" & ID
            Dim MyCmD12 As New OleDbCommand(cmdText3, objConnection)
            myDataAdapter1 = MyCmD12.ExecuteScalar()
        Else
            MsgBox("L'Ordinazione sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            ' The boxes are quote-escaped in place so their text can go into the literal SQL. They
            ' are restored after the update, so the same list of boxes must appear in both places.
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
            nomesoc = TextBox20.Text
            cogn = TextBox19.Text
            nome = TextBox21.Text
            indirizzo = TextBox4.Text
            n = TextBox5.Text
            cap2 = TextBox7.Text
            città2 = TextBox3.Text
            piva22 = TextBox8.Text
            prov = TextBox9.Text
            rif = TextBox22.Text
            stato2 = TextBox18.Text
            Dim voce As Object = ""
            If RadioButton1.Checked = True Then voce = "R" Else voce = "CN"

            Dim cmdText3 As String = "UPDATE ClienteOrdinazione SET RagSociale='" & nomesoc & "',Cognome='" & cogn & "',Nome='" & nome & "',Via='" & indirizzo & "',N='" & n & "',CAP='" & cap2 & "',Città='" & città2 & "',Piva='" & piva22 & "',CF='" & prov & "',Stato='" & stato2 & "',Provincia='" & rif & "',Intestazione='" & voce & "' WHERE Fattura=" & ID
            Dim MyCmD12 As New OleDbCommand(cmdText3, objConnection)
            myDataAdapter1 = MyCmD12.ExecuteScalar()

            ' This undoes the escaping: each doubled quote becomes single again, so the user sees
            ' the text as typed.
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

        ' Line items are replaced wholesale. All stored rows for this order are deleted and every
        ' grid row is inserted again, so rows removed in the grid also disappear from the table.
        Dim Sql8 As String = "DELETE FROM ContenutoOrdinazione WHERE Fattura=" & ID & ""
        Dim MyCm8 As OleDbCommand = New OleDbCommand(Sql8, objConnection)
        Dim myDA8 As OleDbDataAdapter = MyCm8.ExecuteScalar
        Dim Q3 As Integer
        For Q3 = 0 To Me.DataGridView1.RowCount - 1
            ' Grid columns map by index: 3 to Descrizione, 0 to Un, 1 to Quantità, 4 to PrezzoUni,
            ' 7 to Sconto, 2 to CODICE and 9 to Prez3.
            CELL = DataGridView1.Rows(Q3).Cells(3).Value
            NUmero = DataGridView1.Rows(Q3).Cells(0).Value
            PERSON = DataGridView1.Rows(Q3).Cells(1).Value
            ANNO = DataGridView1.Rows(Q3).Cells(2).Value
            PERIODO = DataGridView1.Rows(Q3).Cells(4).Value
            PERS = DataGridView1.Rows(Q3).Cells(9).Value
            CSIMP = DataGridView1.Rows(Q3).Cells(6).Value
            PREZ3 = DataGridView1.Rows(Q3).Cells(7).Value
            CSGA = DataGridView1.Rows(Q3).Cells(2).Value

            ' AliquotaIVA is stored as a fraction: a value of 22 in column 6 becomes 0.22. CStr
            ' then writes it with the current culture's decimal separator.
            SGA = DataGridView1.Rows(Q3).Cells(6).Value / 100
            ' IDMerce is concatenated from RicavaIDMerce applied to the code in grid column 2, and
            ' Caricata starts at 0. The nine placeholders are bound in the order of the column
            ' list.
            Dim cmdtxt9 As String = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3,IDMerce,Caricata) VALUES (?,?,?,?,?,?,?,?,?," & RicavaIDMerce(DataGridView1.Item(2, Q3).Value) & ",0)"
            Dim MyCmD9x As New OleDbCommand(cmdtxt9, objConnection)
            MyCmD9x.Parameters.AddWithValue("?", ID)
            MyCmD9x.Parameters.AddWithValue("?", CELL)
            MyCmD9x.Parameters.AddWithValue("?", NUmero)
            MyCmD9x.Parameters.AddWithValue("?", PERSON)
            MyCmD9x.Parameters.AddWithValue("?", PERIODO)
            MyCmD9x.Parameters.AddWithValue("?", CStr(SGA))
            MyCmD9x.Parameters.AddWithValue("?", PREZ3)
            MyCmD9x.Parameters.AddWithValue("?", CSGA)
            MyCmD9x.Parameters.AddWithValue("?", PERS)
            myDataAdapterx = MyCmD9x.ExecuteScalar
            ' When CheckBox4 is ticked, controllaMerceOrdinata runs after each insert, receiving
            ' the order ID and the grid row index.
            If CheckBox4.Checked = True Then controllaMerceOrdinata(ID, Q3)
        Next
        ' Table01 keeps one CampoA4 value per order, keyed by the ID as text in CampoA3. The count
        ' decides between updating an existing row and inserting a new one; both write the text of
        ' TextBox23, which also went into Validita above.
        Dim SQLop2 As String = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & ID & "'"
        Dim myCmd16 As New OleDbCommand(SQLop2, objConnection)
        Dim myDr16 As OleDbDataReader = myCmd16.ExecuteReader()
        myDr16.Read()
        Dim rowsx16 As Integer = myDr16(0)
        myDr16.Close()
        If rowsx16 > 0 Then
            Dim CN7 As String = TextBox23.Text
            CN7 = CN7.Replace("'", "''")
            cmdText4 = "UPDATE Table01 SET CampoA4='" & CN7 & "' WHERE CampoA3='" & ID & "'"
            Dim MyCmD14 As New OleDbCommand(cmdText4, objConnection)
            myDataAdapter2 = MyCmD14.ExecuteScalar()
        Else
            Dim CN7 As String = TextBox23.Text
            CN7 = CN7.ToString.Replace("'", "''")
            Dim Cmd2 As String = "INSERT INTO Table01 (CampoA3,CampoA4) VALUES ('" & ID & "','" & CN7 & "')"
            Dim MyCmD17 As New OleDbCommand(Cmd2, objConnection)
            myDataAdapterx = MyCmD17.ExecuteScalar()
        End If
        'Gestione LOG
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The user name is read from TextBox6 on Principale. Date and hour:minute are written as
        ' literals, so minutes are not zero-padded: 9:05 is stored as 9:5. The message text and
        ' the user are bound as parameters.
        Dim utente As String = Principale.TextBox6.Text
        Dim cazz As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Dim cmdd As New OleDbCommand(cazz, objConnection)
        cmdd.Parameters.AddWithValue("?", "Modificata l'Ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cmdd.Parameters.AddWithValue("?", utente)
        Dim myDataAdapter9 As OleDbDataAdapter = cmdd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' myDrD1 stays open through both recipient branches and is closed only here.
        myDrD1.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


GestioneErrore:
        If Err.Number <> Nothing Then
            ' The reader is closed only if it was created and is still open, because the error may
            ' happen before or after it is opened.
            If myDrD1 IsNot Nothing AndAlso Not myDrD1.IsClosed Then myDrD1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            ' Error.log sits in the application's startup folder. AppendAllText creates it if it
            ' is missing and adds one day/month/year and time-stamped line per error.
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(FILE_NAME, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub

End Class
