' Saves changes to an existing invoice stored in FattureR and drives the cascade of combo boxes
' used to pick it. Choosing a year in ComboBox1 fills ComboBox9 with months through riempimesi.
' Choosing a month fills ComboBox7 with invoice numbers through riempinumeri, and choosing a
' number loads the invoice through caricadatifattura. emettifattura then finds the invoice ID from
' number and year and rewrites its header, issuer, counterpart and line rows, then logs the change
' in Operazioni. The database methods share objConnection, opening it on entry and closing it
' before they return.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rewrites the selected invoice in place rather than inserting a new one. Every table is keyed
    ''' by the ID found from ComboBox7 (number) and ComboBox1 (year), and the line items are deleted
    ''' and then reinserted. Any runtime error jumps to errore, so the steps after the failing one
    ''' are skipped and the updates already executed stay written.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo errore
        ' sconto holds the rate chosen from grid column 6 and is declared outside the loop. A row
        ' whose value matches none of the four cases therefore reuses the previous row's rate, or
        ' 0 for the first row.
        Dim sconto As Double
#Region "variabili"
        Dim FatturaAT As Integer
        Dim Nome, Via, N, CAP, Citta, Piva, Cf, Stato, Reg, logo As String
        Dim Prov
        Dim num, Nome1, quant, prezzo, Sconto1, listino, iva, des, tot As String
        Dim sq As String
        Dim myCMD As New OleDbCommand
        Dim myCMD1 As OleDbCommand
        Dim myCMD2 As OleDbCommand
        Dim myCMD3 As OleDbCommand
        Dim myCMD4 As OleDbCommand
        Dim myCMD5 As OleDbCommand
        Dim myCMD6 As OleDbCommand
        Dim myCMD7 As OleDbCommand
        Dim myCMD8 As OleDbCommand
        Dim myData1 As OleDbDataReader
        Dim myData2 As OleDbDataReader
        Dim myData3 As OleDbDataReader
        Dim myAdapter As OleDbDataAdapter
        Dim GiornoOggi As Integer
        Dim Mese As String
        Dim Mesen As Integer
        Dim Anno As Integer
        Dim Intestaz As String
        Dim myCMD10 As OleDbCommand
        Dim myData4 As OleDbDataReader

#End Region

#Region "variabili Esportazione"


        Dim StrProva As String
        Dim strRiga As String
        Dim quantit As String
        Dim sconto2 As String
        Dim totale1 As String
        Dim Riga As Integer
        Dim p As String
        Dim Descrizione As String
#End Region
        ' Open is called without a state check, so the connection must be closed on entry. If it
        ' is already open, Open raises and control goes to errore before anything is written.
        objConnection.Open()
        myCMD.Connection = objConnection

        Dim dataprova = DateTime.Now.Date
        GiornoOggi = dataprova.Day
        Mesen = dataprova.Month
        Anno = dataprova.Year

        ' The number and year pair must match a FattureR row. If none matches, Read returns False,
        ' Item(0) raises and the method ends in errore. With several matches only the first row's
        ' ID is used.
        sq = "SELECT ID FROM FattureR WHERE Numero=? AND Anno=?"
        myCMD10 = New OleDbCommand(sq, objConnection)
        myCMD10.Parameters.AddWithValue("?", ComboBox7.Text)
        myCMD10.Parameters.AddWithValue("?", ComboBox1.Text)
        myData4 = myCMD10.ExecuteReader
        myData4.Read()
        FatturaAT = myData4.Item(0)
        myData4.Close()

        'INSERISCO VALORI IN TABELLA FattureR

        sq = "UPDATE FattureR SET (Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=?) WHERE ID=" & FatturaAT & ""
        ' OleDb binds '?' placeholders by position, not by name, so these AddWithValue calls must
        ' follow the SET order: Numero, Giorno, Mese, Anno, Pagamento, ST, SIN, SIM. The ID is
        ' concatenated into the SQL text as an integer.
        myCMD8 = New OleDbCommand(sq, objConnection)
        myCMD8.Parameters.AddWithValue("?", ComboBox7.Text)
        myCMD8.Parameters.AddWithValue("?", GIORNO)
        myCMD8.Parameters.AddWithValue("?", ComboBox9.Text)
        myCMD8.Parameters.AddWithValue("?", ComboBox1.Text)
        myCMD8.Parameters.AddWithValue("?", ComboBox4.Text)
        myCMD8.Parameters.AddWithValue("?", TextBox15.Text)
        myCMD8.Parameters.AddWithValue("?", TextBox16.Text)
        myCMD8.Parameters.AddWithValue("?", TextBox17.Text)
        myAdapter = myCMD8.ExecuteScalar

        ' Only the first DatiFatture row is read. Its columns are taken by position from 1 to 10,
        ' so the column order of that table decides which value lands in which header field.
        sq = "SELECT * FROM DatiFatture"
        myCMD = New OleDbCommand(sq, objConnection)
        myData1 = myCMD.ExecuteReader()
        myData1.Read()
        Nome = myData1.Item(1).ToString
        Via = myData1.Item(2).ToString
        N = myData1.Item(3).ToString
        CAP = myData1.Item(4).ToString
        Citta = myData1.Item(5).ToString
        Stato = myData1.Item(6).ToString
        Piva = myData1.Item(7).ToString
        Cf = myData1.Item(8).ToString
        Reg = myData1.Item(9).ToString
        logo = myData1.Item(10).ToString

        myData1.Close()

        'INSERISCO LE INTESTAZIONI DEL DOCUMENTO

        sq = "UPDATE IntestazioneFatturaR SET (Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=?) WHERE Fattura=" & FatturaAT & ""
        ' Same positional binding: the ten values follow the SET order, and the row updated is the
        ' one whose Fattura equals the invoice ID.
        myCMD2 = New OleDbCommand(sq, objConnection)
        myCMD2.Parameters.AddWithValue("?", Nome)
        myCMD2.Parameters.AddWithValue("?", Via)
        myCMD2.Parameters.AddWithValue("?", N)
        myCMD2.Parameters.AddWithValue("?", CAP)
        myCMD2.Parameters.AddWithValue("?", Citta)
        myCMD2.Parameters.AddWithValue("?", Stato)
        myCMD2.Parameters.AddWithValue("?", Piva)
        myCMD2.Parameters.AddWithValue("?", Cf)
        myCMD2.Parameters.AddWithValue("?", Reg)
        myCMD2.Parameters.AddWithValue("?", logo)
        myAdapter = myCMD2.ExecuteScalar

        ' Counts the Fornitori rows whose ID is the CLIENTE entry at ComboBox8's selected index.
        ' The count decides whether the counterpart data comes from the database or from the form.
        sq = "SELECT count(*) FROM Fornitori WHERE ID=?"
        myCMD6 = New OleDbCommand(sq, objConnection)
        myCMD6.Parameters.AddWithValue("?", CLIENTE(ComboBox8.SelectedIndex))
        myData2 = myCMD6.ExecuteReader
        myData2.Read()

        ' Only a count of exactly 1 takes the database branch. Zero, or more than one, falls to
        ' the Else branch, which shows a warning and saves the values shown on the form.
        If myData2.Item(0) = 1 Then
            'SALVO DATI CLIENTI
            sq = "SELECT * FROM Fornitori WHERE ID=?"
            myCMD7 = New OleDbCommand(sq, objConnection)
            myCMD7.Parameters.AddWithValue("?", CLIENTE(ComboBox8.SelectedIndex))
            myData3 = myCMD7.ExecuteReader
            myData3.Read()

            ' Fornitori columns are read by position. Piva and Cf are at 6 and 7 here but at 7 and
            ' 8 in DatiFatture, Stato is at 11 and Prov at 31, so any change to the table layout
            ' shifts these values.
            Nome = myData3.Item(1).ToString
            Via = myData3.Item(2).ToString
            N = myData3.Item(3).ToString
            CAP = myData3.Item(4).ToString
            Citta = myData3.Item(5).ToString
            Piva = myData3.Item(6).ToString
            Cf = myData3.Item(7).ToString
            Prov = myData3.Item(31).ToString
            Stato = myData3.Item(11).ToString

            myData3.Close()

            'INSERISCO IL CLIENTE

            Dim Inte
            Inte = ""

            ' Intestazione is 'R' when RadioButton1 is checked and 'CN' otherwise; the Else branch
            ' makes the same choice.
            If RadioButton1.Checked Then
                Inte = "R"
            Else
                Inte = "CN"
            End If

            sq = "UPDATE ClienteFatturaR SET (Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=?)  WHERE Fattura=" & FatturaAT & ""
            myCMD1 = New OleDbCommand(sq, objConnection)
            myCMD1.Parameters.AddWithValue("?", Nome)
            myCMD1.Parameters.AddWithValue("?", Via)
            myCMD1.Parameters.AddWithValue("?", N)
            myCMD1.Parameters.AddWithValue("?", CAP)
            myCMD1.Parameters.AddWithValue("?", Citta)
            myCMD1.Parameters.AddWithValue("?", Piva)
            myCMD1.Parameters.AddWithValue("?", Cf)
            myCMD1.Parameters.AddWithValue("?", Stato)
            myCMD1.Parameters.AddWithValue("?", Prov)
            myCMD1.Parameters.AddWithValue("?", Inte)
            myAdapter = myCMD1.ExecuteScalar

        Else
            ' In this branch the counterpart fields come straight from the form controls, bound in
            ' SET order, with Nome taken from ComboBox1.Text.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & _
                   "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            'INSERISCO IL CLIENTE

            Dim Inte2
            Inte2 = ""
            If RadioButton1.Checked Then
                Inte2 = "R"
            Else
                Inte2 = "CN"
            End If
            sq = "UPDATE ClienteFatturaR SET (Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=?) WHERE Fattura=" & FatturaAT & ""
            myCMD1 = New OleDbCommand(sq, objConnection)
            myCMD1.Parameters.AddWithValue("?", ComboBox1.Text)
            myCMD1.Parameters.AddWithValue("?", TextBox8.Text)
            myCMD1.Parameters.AddWithValue("?", TextBox3.Text)
            myCMD1.Parameters.AddWithValue("?", TextBox4.Text)
            myCMD1.Parameters.AddWithValue("?", TextBox5.Text)
            myCMD1.Parameters.AddWithValue("?", TextBox7.Text)
            myCMD1.Parameters.AddWithValue("?", TextBox9.Text)
            myCMD1.Parameters.AddWithValue("?", TextBox18.Text)
            myCMD1.Parameters.AddWithValue("?", TextBox22.Text)
            myCMD1.Parameters.AddWithValue("?", Inte2)
            myAdapter = myCMD1.ExecuteScalar

        End If

        'CANCELLAZIONE PRIMA DI ALTRE VOCI CORRISPONDENTI ALLO STESSO ID FATTURA SULLA TABELLA ContenutoFatturaR

        sq = "DELETE FROM ContenutoFatturaR WHERE Fattura=" & FatturaAT & ""
        ' Deleting every existing line for this invoice before reinserting keeps the stored lines
        ' identical to the grid. Without it, each save would add a second copy of every row.
        myCMD5 = New OleDbCommand(sq, objConnection)
        myAdapter = myCMD5.ExecuteScalar

        'INSERISCO I DATI COMPLETI

        Dim y As Integer
        ' Each grid row becomes one ContenutoFatturaR row. Cells 3, 0, 1, 4 and 7 go to
        ' Descrizione, Un, Quantità, PrezzoUni and Sconto, and the computed rate goes to
        ' AliquotaIVA, so reordering the grid columns changes what is stored.
        For y = 0 To DataGridView1.RowCount - 1
            num = DataGridView1.Rows(y).Cells(3).Value  'descrizione
            quant = DataGridView1.Rows(y).Cells(0).Value  'u.m.
            prezzo = DataGridView1.Rows(y).Cells(1).Value  'qta
            Nome1 = DataGridView1.Rows(y).Cells(2).Value
            Sconto1 = DataGridView1.Rows(y).Cells(4).Value
            listino = DataGridView1.Rows(y).Cells(6).Value   'Aliquota
            des = DataGridView1.Rows(y).Cells(7).Value       'sconto

            ' The column 6 text selects the rate: '4' gives 0.04, '10' gives 0.1, '20' gives 0.2
            ' and 'Esente' gives 0. For example, a row showing '10' stores CStr(0.1), which is
            ' formatted with the current culture's decimal separator.
            If listino = "4" Then
                sconto = 0.04
            End If

            If listino = "10" Then
                sconto = 0.1
            End If

            If listino = "20" Then
                sconto = 0.2
            End If

            If listino = "Esente" Then
                sconto = 0.0
            End If

            sq = "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & FatturaAT & ",?,?,?,?,?,?)"
            myCMD10 = New OleDbCommand(sq, objConnection)
            ' If(x, String.Empty) turns a cell value of Nothing into an empty string, so blank
            ' cells are saved as empty text.
            myCMD10.Parameters.AddWithValue("?", If(num, String.Empty))
            myCMD10.Parameters.AddWithValue("?", If(quant, String.Empty))
            myCMD10.Parameters.AddWithValue("?", If(prezzo, String.Empty))
            myCMD10.Parameters.AddWithValue("?", If(Sconto1, String.Empty))
            myCMD10.Parameters.AddWithValue("?", CStr(sconto))
            myCMD10.Parameters.AddWithValue("?", If(des, String.Empty))
            myAdapter = myCMD10.ExecuteScalar
        Next

        ' Reopens the connection only if it is closed at this point, so the log insert below
        ' always runs on an open connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Mese1 As String
        ' The user recorded in the log row is read from TextBox6 on the Principale form.
        Mese1 = Principale.TextBox6.Text

        ' Data and Ora are concatenated into the SQL as text, and minutes are not padded, so hour
        ' 9 and minute 5 are stored as '9:5'. The message and the user are bound positionally.
        sq = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        myCMD = New OleDbCommand(sq, objConnection)
        myCMD.Parameters.AddWithValue("?", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        myCMD.Parameters.AddWithValue("?", If(Mese1, String.Empty))
        myAdapter = myCMD.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        myData2.Close()


        'CHIUDE LA CONNESSIONI
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''''''''''''GESTIONE DEGLI ERRORI''''''''''''''''''''''''''''''

errore:
        ' The label is reached on both paths. Normal execution falls through it with Err.Number 0,
        ' and nothing happens. After an error it closes the connection, shows the error number and
        ' form name, and appends one line to Error.log beside the executable with day/month/year,
        ' hour:minute, the number, Err.Erl, the form name and the description.
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoErr As String
            percorsoErr = Application.StartupPath + "\Error.log"
            File.AppendAllText(percorsoErr, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub

    'VALIDAZIONE CELLE

    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Rejects any key that is not a digit, backspace (code 8) or comma (code 44), so only
        ' digits and the comma decimal separator can be typed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox15.MouseClick
        ' Clears the '0,00' placeholder when clicked so the user can type over it; any other value
        ' is kept.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox15; the TextBox17 handlers below repeat the
    ''' same pair.
    ''' </summary>
    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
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
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Picking a year other than the 'Selezionare' prompt reloads the months, empties and disables
    ''' the number list, and calls cancellafattura. If setting ComboBox7.Text to empty raises that
    ''' combo's SelectedIndexChanged, its handler returns at once on empty text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If

    End Sub

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months of the ComboBox1 year whose invoices have an empty
    ''' Numerazione. It counts first and then reads exactly that many rows; both queries use the
    ''' same filter, so the count matches the rows returned.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errore

        Dim myCMD As New OleDbCommand
        Dim myCMD1 As OleDbCommand
        Dim countNF As Integer
        Dim myData As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCMD.Connection = objConnection

        Dim sq As String
        sq = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=? AND Numerazione ='')"
        myCMD1 = New OleDbCommand(sq, objConnection)
        myCMD1.Parameters.AddWithValue("?", ComboBox1.Text)
        myData = myCMD1.ExecuteReader
        myData.Read()
        countNF = myData.Item(0)
        myData.Close()

        ' Cleared before reloading so months from the previously selected year do not remain in
        ' the list.
        ComboBox9.Items.Clear()

        ' When no month matches, the combo shows 'Nessuna fattura' and is disabled, so the user
        ' cannot pick a month.
        If Not countNF = 0 Then
            Dim myCMD2 As OleDbCommand
            Dim myData1 As OleDbDataReader
            sq = "SELECT Mese FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=? AND Numerazione ='')"
            myCMD2 = New OleDbCommand(sq, objConnection)
            myCMD2.Parameters.AddWithValue("?", ComboBox1.Text)
            myData1 = myCMD2.ExecuteReader
            For i As Integer = 0 To countNF - 1
                myData1.Read()
                ComboBox9.Items.Add(myData1.Item(0))

            Next

            myData1.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True

        Else
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If
        'CHIUDE LA CONNESSIONE
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''''''''''''GESTIONE DEGLI ERRORI''''''''''''''''''''''''''''''

errore:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoErr As String
            percorsoErr = Application.StartupPath + "\Error.log"
            File.AppendAllText(percorsoErr, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Uses the same count-then-read pattern as riempimesi to fill ComboBox7 with the numbers of
    ''' invoices in the selected year and month that have an empty Numerazione.
    ''' </summary>
    Private Sub riempinumeri()
        'SUBROUTINE CHE CARICA AUTOMATICAMENTE NumeroFattura
        On Error GoTo errore

        Dim myCMD As New OleDbCommand
        Dim myCMD1 As OleDbCommand
        Dim countNF As Integer
        Dim myData As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCMD.Connection = objConnection

        Dim sq As String
        sq = "SELECT count(*) FROM FattureR WHERE Anno=? AND Mese=? AND Numerazione =''"
        myCMD1 = New OleDbCommand(sq, objConnection)
        myCMD1.Parameters.AddWithValue("?", ComboBox1.Text)
        myCMD1.Parameters.AddWithValue("?", ComboBox9.Text)
        myData = myCMD1.ExecuteReader
        myData.Read()
        countNF = myData.Item(0)
        myData.Close()

        ComboBox7.Items.Clear()

        If Not countNF = 0 Then
            Dim myCMD2 As OleDbCommand
            Dim myData1 As OleDbDataReader
            sq = "SELECT Numero FROM FattureR WHERE Anno=? AND Mese=? AND Numerazione =''"
            myCMD2 = New OleDbCommand(sq, objConnection)
            myCMD2.Parameters.AddWithValue("?", ComboBox1.Text)
            myCMD2.Parameters.AddWithValue("?", ComboBox9.Text)
            myData1 = myCMD2.ExecuteReader
            For i As Integer = 0 To countNF - 1
                myData1.Read()
                ComboBox7.Items.Add(myData1.Item(0))

            Next

            myData1.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True

        Else
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If
        'CHIUDE LA CONNESSIONE
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''''''''''''GESTIONE DEGLI ERRORI''''''''''''''''''''''''''''''

errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoErr As String
            percorsoErr = Application.StartupPath + "\Error.log"
            File.AppendAllText(percorsoErr, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' When a month other than the prompt is chosen, cancellafattura runs first, then riempinumeri
    ''' reloads the numbers for that month.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If

    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Empty text, as set by the year handler, loads nothing.
        If ComboBox7.Text = "" Then
            Exit Sub
        End If

        caricadatifattura()

    End Sub

    ''' <summary>
    ''' Loads the chosen invoice through riempifattura, then records the grid's row count in
    ''' NumeroRighe and a page count in NumPagine, and enables Button6.
    ''' </summary>
    Private Sub caricadatifattura()

        riempifattura()

        NumeroRighe = DataGridView1.RowCount
        ' Counts pages of 20 rows: 20 rows gives Int(1 + 0.99) = 1, 21 rows gives Int(2.04) = 2,
        ' and 0 rows gives Int(0.99) = 0. The -0.01 stops an exact multiple of 20 from adding an
        ' extra page.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True

    End Sub

End Class
