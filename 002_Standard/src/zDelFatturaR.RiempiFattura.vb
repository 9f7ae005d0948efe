' Loads an existing invoice from FattureR (rows with empty Numerazione) into this form. Changing
' the month refills the invoice-number combo, and choosing a number fills the header fields, the
' rates in DataGridView2, the customer fields and the article lines. A placeholder customer row is
' inserted when the invoice has none. Each line adds its amounts to its DataGridView2 row and to
' the totals in DataGridView3. Each loader opens objConnection only if closed, and the only
' MySqlDataReader kept open is the one being read, which the connection requires before it runs
' another command.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set from the Giorno column of the loaded invoice in riempifattura.
    ''' </summary>
    Private GIORNO As Integer
    ''' <summary>
    ''' Fallback rates shown when IvaFattureR has no usable row; riempirighefattura also matches
    ''' each line's column 6 against them to choose a DataGridView2 row.
    ''' </summary>
    Private FIVA1, FIVA2, FIVA3, FIVA4 As Integer

    ''' <summary>
    ''' Receive NumeroRBis, ST, SIN and SIM of the loaded invoice.
    ''' </summary>
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    Private Sub riempinumeri()
        ' Any runtime error jumps to ERR1; the normal path also falls through to ERR1, where
        ' Err.Number is 0 and nothing is reported.
        On Error GoTo ERR1
        'Riempe il combo con i numeri fattura dato Mese e Anno
        '<---------RIEMPO I NUMERI DELLE FATTURE PRECEDENTI
        Dim objCommand As MySqlCommand = New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Assegno la connessione
        objCommand.Connection = objConnection

        Dim objReader As MySqlDataReader
        ' Counts first so the following loop reads exactly that many rows.
        Dim mysql As String = "SELECT count(*) FROM FattureR WHERE Anno=@anno AND Mese=@mese AND Numerazione=''"
        Dim cmd1 As New MySql.Data.MySqlClient.MySqlCommand(mysql, objConnection)
        cmd1.Parameters.AddWithValue("@anno", ComboBox1.Text)
        cmd1.Parameters.AddWithValue("@mese", ComboBox9.Text)
        objReader = cmd1.ExecuteReader()
        objReader.Read()
        Dim elementi As Integer = objReader(0)
        objReader.Close()
        ComboBox7.Items.Clear()
        If elementi <> 0 Then
            mysql = "SELECT Numero FROM FattureR WHERE Anno=@anno AND Mese=@mese AND Numerazione=''"
            Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(mysql, objConnection)
            cmd2.Parameters.AddWithValue("@anno", ComboBox1.Text)
            cmd2.Parameters.AddWithValue("@mese", ComboBox9.Text)
            Dim objReader2 As MySqlDataReader = cmd2.ExecuteReader()
            ' Reads elementi rows, relying on the second query returning as many rows as the count
            ' did.
            For i As Integer = 0 To elementi - 1
                objReader2.Read()
                ComboBox7.Items.Add(objReader2(0))
            Next
            objReader2.Close()
            ' Setting SelectedIndex raises ComboBox7_SelectedIndexChanged, which loads the first
            ' invoice at once; otherwise only the prompt text is shown.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ' With no invoices for that year and month, the combo is disabled so no load can be
            ' triggered.
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If
        '_________________________________________________________________________
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ERR1:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The user sees only the error number; details go to the log.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Registro le info in un file di log
            Dim sFileName As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the startup folder, with day/month/year
            ' and hour:minute unpadded, plus the Err number and description.
            File.AppendAllText(sFileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No error
        End If
    End Sub

    ''' <summary>
    ''' Swallows every key so the month can only be chosen from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' Clears the loaded invoice whenever one may be on screen, before the month is re-read.
        If ComboBox7.Enabled Then cancellafattura()
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            ' Cleared first: riempinumeri may select index 0 and load that invoice.
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    ''' <summary>
    ''' Swallows every key so the number can only be chosen from the list.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs both on user selection and when riempinumeri sets index 0.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages of 20 rows: 20 rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2, and 0 rows
        ' give Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub


    ''' <summary>
    ''' The connection is opened if needed but left open here; riempifattura keeps using it
    ''' afterwards.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objReader As MySqlDataReader = Nothing
        Try
            Dim objCommand As MySqlCommand
            Dim mysql = "SELECT iva1,iva2,iva3,iva4 FROM IvaFattureR WHERE IDfattura=@idf"
            objCommand = New MySqlCommand(mysql, objConnection)
            objCommand.Parameters.AddWithValue("@idf", IDF)
            objReader = objCommand.ExecuteReader
            ' If no row exists, reading the fields throws and the Catch fallback applies.
            objReader.Read()
            ' Each rate is shown with a "%" suffix in column 1 of rows 0 to 3.
            DataGridView2.Rows(0).Cells(1).Value = objReader(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objReader(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objReader(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objReader(3) & "%"
            riempiiva(objReader(0), objReader(1), objReader(2), objReader(3))
            objReader.Close()
        Catch ex As Exception
            ' Closes the reader so later commands on the same connection can run after the
            ' fallback.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            ' Any exception in the lookup falls back to the form's FIVA values for both the grid
            ' and riempiiva.
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub

    Private Sub riempifattura()
        On Error GoTo ERR1
        'Riempo i dati della fattura dato il numero e l'anno
        '<---------RIEMPO I DATI FATTURA<----------RIEMPO I DATI FATTURA

        'Dati fattura
        cancellafattura()
        ' The header lookup selects by Numero and Anno only, so the month combo only narrows the
        ' list.
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Assegno la connessione
        objCommand.Connection = objConnection
        ComboBox1.Enabled = True

        Dim objCommand2, objCommand2a, objCommand2b, objCommand3 As String
        Dim ARTIVA As Object
        'prendo i dati della fattura
        objCommand3 = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,NumeroRBis FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
        Dim objCommandT As New MySqlCommand(objCommand3, objConnection)
        objCommandT.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objCommandT.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim objReaderT As MySqlDataReader = objCommandT.ExecuteReader()
        ' When no row matches, reading its fields raises an error and control goes to ERR1.
        objReaderT.Read()
        ' Fields 0 to 3 are assigned without ToString, so a DBNull in any of them raises an error
        ' handled at ERR1; NumeroRBis and ARTIVA use ToString.
        ComboBox4.Text = objReaderT(0)
        TextBox15.Text = objReaderT(1)
        TextBox16.Text = objReaderT(2)
        TextBox17.Text = objReaderT(3)
        TextBox24.Text = objReaderT(5).ToString
        ARTIVA = objReaderT(4).ToString
        objReaderT.Close()
        'prendo l'ID della fattura
        objCommand3 = "SELECT ID FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
        Dim objCommand3b As New MySqlCommand(objCommand3, objConnection)
        objCommand3b.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objCommand3b.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim objReaderT4 As MySqlDataReader = objCommand3b.ExecuteReader()
        objReaderT4.Read()
        ' The invoice ID keys the rate, customer and line tables used below.
        Dim numeroidfattura As Integer = objReaderT4(0)
        objReaderT4.Close()
        ' Runs before riempirighefattura, which adds line amounts into the same DataGridView2
        ' rows.
        RiempicomboIVA(numeroidfattura)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '_________________________________________________________________________
        objCommand3 = "SELECT Giorno FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
        Dim objCommandX As New MySqlCommand(objCommand3, objConnection)
        objCommandX.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objCommandX.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim objReaderX As MySqlDataReader = objCommandX.ExecuteReader()
        objReaderX.Read()
        ' Stored in the form field for use outside this method.
        GIORNO = objReaderX(0)
        objReaderX.Close()
        '___________________________________________________________________________

        '_________________________________________________________________________
        'Dati cliente
        Dim ritorno As Integer = 0
        objCommand2 = "SELECT count(*) FROM ClienteFatturaR WHERE Fattura = @fattura"
        Dim mysqlCommand3 As New MySqlCommand(objCommand2, objConnection)
        mysqlCommand3.Parameters.AddWithValue("@fattura", numeroidfattura)
        Dim mysqlReader3 As MySqlDataReader = mysqlCommand3.ExecuteReader()
        mysqlReader3.Read()
        Dim mysqlInt3 As Integer = mysqlReader3(0)
        mysqlReader3.Close()
        ' The count decides between selecting the existing customer and inserting a placeholder.
        If mysqlInt3 > 0 Then
            objCommand2a = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=@fattura"
            Dim mysqlCommand1 As New MySqlCommand(objCommand2a, objConnection)
            mysqlCommand1.Parameters.AddWithValue("@fattura", numeroidfattura)
            Dim mysqlReader1 As MySqlDataReader = mysqlCommand1.ExecuteReader()
            mysqlReader1.Read()
            ' Builds the ComboBox8 item text: with RagSociale empty, Cognome "A" and Nome "B" give
            ' "A B"; with RagSociale "C" they give "C (A B)". The selection takes effect only if
            ' the combo holds an equal item.
            If mysqlReader1(0).ToString = "" Then
                ComboBox8.SelectedItem = mysqlReader1(1).ToString & " " & mysqlReader1(2).ToString
            Else
                ComboBox8.SelectedItem = mysqlReader1(0).ToString & " (" & mysqlReader1(1).ToString & " " & mysqlReader1(2).ToString & ")"
            End If
            mysqlReader1.Close()
        Else
            ' Inserts a placeholder customer ('Nessun Dato', Intestazione 'R') so the read below
            ' always finds a row.
            objCommand2b = "INSERT INTO ClienteFatturaR (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@fattura,'Nessun Dato','','','','','','','','','','','R')"
            Dim mysqlCommand2 As New MySqlCommand(objCommand2b, objConnection)
            mysqlCommand2.Parameters.AddWithValue("@fattura", numeroidfattura)
            Dim mysqlReader2 As MySqlDataAdapter = mysqlCommand2.ExecuteScalar()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Re-reads the customer after either branch, so the text boxes show the existing or the
        ' new placeholder row.
        Dim objCommand2r As String = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=@fattura"
        Dim objCommandr1 As New MySqlCommand(objCommand2r, objConnection)
        objCommandr1.Parameters.AddWithValue("@fattura", numeroidfattura)
        Dim objReaderr1 As MySqlDataReader = objCommandr1.ExecuteReader
        objReaderr1.Read()
        ' Column order differs from the text boxes: index 6 (Città) goes to TextBox3 and index 9
        ' (Stato) to TextBox18.
        TextBox20.Text = objReaderr1(0).ToString
        TextBox19.Text = objReaderr1(1).ToString
        TextBox21.Text = objReaderr1(2).ToString
        TextBox3.Text = objReaderr1(6).ToString
        TextBox4.Text = objReaderr1(3).ToString
        TextBox5.Text = objReaderr1(4).ToString
        TextBox7.Text = objReaderr1(5).ToString
        TextBox18.Text = objReaderr1(9).ToString
        TextBox8.Text = objReaderr1(7).ToString
        TextBox9.Text = objReaderr1(8).ToString
        TextBox22.Text = objReaderr1(10).ToString
        objReaderr1.Close()
        ' ritorno is always 1 here, so riempicampicliente always runs on the success path.
        ritorno = 1

        '_________________________________________________________________________
        If ritorno = 1 Then riempicampicliente()
        ' riempirighefattura closes the connection itself; the steps below reopen it if closed and
        ' then close it, so the method always ends with it closed.
        riempirighefattura()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ERR1:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Registro le info in un file di log
            Dim sFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(sFileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No error
        End If

    End Sub

    ''' <summary>
    ''' Repeats the ID lookup from the same combos, so ComboBox7 and ComboBox1 must still hold the
    ''' invoice loaded by riempifattura.
    ''' </summary>
    Private Sub riempirighefattura()

        'Riempo le linee di DaGridView1 la tabella con gli articoli
        '<----------RIEMPO LE LINEE FATTURA<----------RIEMPO LE LINEE FATTURA
        'Dati contenuto
        Dim Sconto As Double = 0
        On Error GoTo ERR1
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Assegno la connessione
        objCommand.Connection = objConnection
        Dim mysql, objCommand4 As String
        Dim objCommand6b As MySqlCommand
        Dim objReader6b As MySqlDataReader
        Dim numeroidfattura As Integer
        Dim ARTIVA As Integer
        'prendo i dati della fattura
        mysql = "SELECT ID FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
        objCommand6b = New MySqlCommand(mysql, objConnection)
        objCommand6b.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objCommand6b.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objReader6b = objCommand6b.ExecuteReader()
        objReader6b.Read()
        numeroidfattura = objReader6b(0)
        objReader6b.Close()

        objCommand4 = "SELECT count(*) FROM ContenutoFatturaR WHERE Fattura=@fattura"
        Dim cmd2 As New MySqlCommand(objCommand4, objConnection)
        cmd2.Parameters.AddWithValue("@fattura", numeroidfattura)
        Dim objReader2 As MySqlDataReader = cmd2.ExecuteReader()
        objReader2.Read()
        Dim righe As Integer = objReader2(0)
        ' Adds all rows at once and then writes rows 0 to righe-1, so the grid must start with no
        ' data rows; an invoice with no lines makes Rows.Add(0) throw and go to ERR1.
        DataGridView1.Rows.Add(righe)
        objReader2.Close()

        objCommand4 = "SELECT * FROM ContenutoFatturaR WHERE Fattura=@fattura"
        Dim cmd4 As New MySqlCommand(objCommand4, objConnection)
        cmd4.Parameters.AddWithValue("@fattura", numeroidfattura)
        Dim objReader4 As MySqlDataReader = cmd4.ExecuteReader()
        For i As Integer = 0 To righe - 1
            objReader4.Read()
            ' Cells 0 to 3 take fields 3, 4, 8 and 2; field 4 is the quantity and field 9 the unit
            ' price used below.
            DataGridView1.Rows(i).Cells(0).Value = objReader4(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = objReader4(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = objReader4(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = objReader4(2).ToString
            Dim totaleriga As Double = objReader4(9).ToString
            Dim prezzo As Double = objReader4(9).ToString
            DataGridView1.Rows(i).Cells(4).Value = Math.Round(totaleriga, 2, MidpointRounding.AwayFromZero)
            totaleriga = objReader4(4) * objReader4(9)
            ' Cell 5 is quantity times unit price, rounded half away from zero; for example 3 ×
            ' 10.005 = 30.015 gives 30.02.
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(totaleriga, 2, MidpointRounding.AwayFromZero)
            ' Cell 6 holds field 6 times 100, or "0"; Sconto keeps the raw field for the
            ' Variazione calculation.
            If objReader4(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                Sconto = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = objReader4(6) * 100
                Sconto = objReader4(6)
            End If
            DataGridView1.Rows(i).Cells(7).Value = objReader4(7)
            totaleriga = (objReader4(4) * objReader4(5) - objReader4(7)) + ((objReader4(4) * objReader4(5) - objReader4(7)) * objReader4(6))
            ' Only a line with no discount takes the Else branch.
            If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                'Ricavo il prezzo unitario scontato senza iva
                Dim prezzo_staccato As Double = prezzo
                ' Cell 7 (field 7) is subtracted from the line amount in both branches.
                Dim Imposta As Double = DataGridView1.Rows(i).Cells(7).Value
                Dim quantita As Double = DataGridView1.Rows(i).Cells(1).Value
                ' Converting to Integer rounds: a Sconto of 0.125 gives 12.5, which rounds to
                ' even, 12.
                Dim Variazione As Integer = Sconto * 100
                Dim TOT_SCONTATO As Double = Math.Round(prezzo_staccato * quantita - Imposta, 2, MidpointRounding.AwayFromZero)
                Dim sconto_effettivo_euro As Double = Math.Round(TOT_SCONTATO * Variazione / 100, 2, MidpointRounding.AwayFromZero)
                ' Example: price 10, Imposta 2, quantity 3 and Variazione 10 give (10 + (10 − 2/3)
                ' × 0.1) × 3 − 2 = 10.9333 × 3 − 2 = 30.8.
                Dim prezzo_pieno As Object = Math.Round((prezzo_staccato + (prezzo_staccato - Imposta / quantita) * Variazione / 100) * quantita - Imposta, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(i).Cells(8).Value = prezzo_pieno
            Else
                Dim Variazione As Integer = Sconto * 100
                ' With cell 7 at 0 the unit price is raised by Variazione percent, rounded and
                ' then multiplied by quantity: price 10, Variazione 10 and quantity 3 give 11 × 3
                ' = 33.
                DataGridView1.Rows(i).Cells(8).Value = (Math.Round((prezzo + prezzo * (Variazione / 100)) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)) * DataGridView1.Rows(i).Cells(1).Value
            End If

            Dim NumeroIVA As Integer = 0
            ' Compares cell 6 with each FIVA value in turn; if none matches, NumeroIVA stays 0 and
            ' the line is added to the first DataGridView2 row.
            Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                Case FIVA1
                    NumeroIVA = 0
                    ARTIVA = FIVA1
                Case FIVA2
                    NumeroIVA = 1
                    ARTIVA = FIVA2
                Case FIVA3
                    NumeroIVA = 2
                    ARTIVA = FIVA3
                Case FIVA4
                    NumeroIVA = 3
                    ARTIVA = FIVA4
            End Select
            '<-----Fine scelta ARTIVA
            '_________________________________________'<----- DataGridViera iva
            DataGridView2.Rows(NumeroIVA).Cells(0).Value = (DataGridView2.Rows(NumeroIVA).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            ' The multiplication by 1 makes the operand numeric, so + adds the cell values instead
            ' of joining them as strings.
            DataGridView2.Rows(NumeroIVA).Cells(2).Value = DataGridView2.Rows(NumeroIVA).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value * 1
            DataGridView2.Rows(NumeroIVA).Cells(3).Value = (DataGridView2.Rows(NumeroIVA).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
            '<----Fine riempimento datagridview iva1 2 3 4 

            '<---Inizio riempimento datagridview3 totali
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1
            '<----Fine riempimento DataGridView3
            '___________________________________________'<----- totale

            'Sistemo visualizzazione decimali 
            sistemadecimaliLOAD(i)
        Next
        ' Closing the reader before the connection lets the next load reuse the connection.
        objReader4.Close()

        ' Reached only when no error occurred. The error path closes the connection below.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Same error report as the other loaders; the error path also closes the connection before
' reporting.
ERR1:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Registro le info in un file di log
            Dim sFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(sFileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No error
        End If
    End Sub

End Class
