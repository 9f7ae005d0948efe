' Saves edits to an existing order and fills the month picker used to choose orders. emettifattura
' finds the order's ID from the chosen number and year, rewrites its header row, copies the
' DatiOrdinazione data and the customer data into per-order tables, replaces its content rows with
' the grid rows, and logs the change in Operazioni. Both database methods use the form's shared
' objConnection and close it when they finish. Picking a year fills the month list through
' riempimesi, while the TextBox15–17 handlers limit typing to digits, backspace and comma and
' clear the 0,00 placeholder on click. Errors in either database method are shown to the user and
' appended to Error.log in the application folder.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Written as the order's Giorno column on update instead of today's day; an Integer field that
    ''' is never assigned holds 0.
    ''' </summary>
    Dim GIORNO As Integer

    ''' <summary>
    ''' Holds the order's month: riempimesi fills it with the distinct months of the chosen year,
    ''' and its text is saved as Mese.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' TextBox15, 16 and 17 supply the ST, SIN and SIM columns of the order; the handlers below
    ''' filter and reset all three the same way.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Writes the form's current state back to the order selected by ComboBox7 (number) and
    ''' ComboBox1 (year). Each statement runs on objConnection in sequence. Any failure jumps to
    ''' errorHandler, and the statements that already ran stay applied.
    ''' </summary>
    Private Sub emettifattura()

        On Error GoTo errorHandler

        Dim intest As String
        Dim indirizzo As String
        Dim n As String
        Dim CAP As String
        Dim citta As String
        Dim stato As String

        Dim cod1 As MySqlDataAdapter
        Dim cod2 As MySqlDataAdapter

        Dim Piva As String
        Dim CF As String
        Dim REG As String
        Dim LOGO As String
        Dim Prov As Object


        Dim i As Integer
        Dim SCONTO, Stampa As String

        Dim Command As New MySqlCommand

        ' Open is called without checking the state first, so the connection must be closed on
        ' entry or this line raises and goes straight to errorHandler.
        objConnection.Open()

        Command.Connection = objConnection


        Dim giornoOggi As Integer
        Dim mese As Integer
        Dim anno As Integer

        Dim COMMANDO As MySqlCommand
        Dim reader As MySqlDataAdapter

        Dim scommand As MySqlCommand
        Dim sdr As MySqlDataReader
        Dim scommand1 As MySqlCommand
        Dim sdr2 As MySqlDataReader
        Dim scommand3 As MySqlCommand
        Dim scommand7 As MySqlCommand
        Dim cod4 As MySqlDataAdapter

        Dim DescrizioneArticolo As String
        Dim UnitaMisuraArticolo As String
        Dim PrezzoUnitario As String
        Dim Ivasql As String
        Dim SCONTOsql As String
        Dim scommandB As MySqlCommand

        Dim AliqIVA As Double  '0,2, 0,1 oppure 0,04

        '**************************************************************************
        '*****************  Modifica    Update   Ordinazione   Selzionata   *******
        '**************************************************************************


        'se alcuni dati sono stati cambiati, aggiorno il DataBase

        '*****************Update

        Dim Query04 As String

        Dim scommand8 As MySqlCommand
        Dim sdr8 As MySqlDataReader

        '****************************************************************

        '*******Valuto la data attuale******
        Dim DATAO As Date = Now
        giornoOggi = DATAO.Day
        mese = DATAO.Month
        anno = DATAO.Year


        Dim commandoUPDATE As MySqlCommand
        Dim dataupdate As MySqlDataAdapter

        '*******Ottengo il valore della fattura selzionata*******
        Dim ID As Integer

        'ottengo il valore
        Query04 = "SELECT ID FROM Ordinazioni WHERE Numero=@numero AND Anno=@anno"

        Dim COMMANDOF As MySqlCommand
        ' The number and year pair identifies the order. If no row matches, Read returns False,
        ' reading sdr2(0) raises, and nothing is written.
        COMMANDOF = New MySqlCommand(Query04, objConnection)
        COMMANDOF.Parameters.AddWithValue("@numero", ComboBox7.Text)
        COMMANDOF.Parameters.AddWithValue("@anno", ComboBox1.Text)
        sdr2 = COMMANDOF.ExecuteReader()
        sdr2.Read()

        ID = sdr2(0)

        ' The reader must be closed before the next command runs, because a MySqlConnection allows
        ' only one open reader at a time.
        sdr2.Close()

        '********************************************************************************************************************************

        Query04 = "UPDATE Ordinazioni SET Numero=@numero,Giorno=@giorno,Mese=@mese,Anno=@anno,Pagamento=@pagamento,ST=@st,SIN=@sin,SIM=@sim WHERE ID=" & ID & ""

        ' ID is a whole number from the database and is concatenated into the SQL text; every
        ' value taken from the form goes in as a parameter.
        commandoUPDATE = New MySqlCommand(Query04, objConnection)
        commandoUPDATE.Parameters.AddWithValue("@numero", ComboBox7.Text)
        commandoUPDATE.Parameters.AddWithValue("@giorno", Me.GIORNO)
        commandoUPDATE.Parameters.AddWithValue("@mese", ComboBox9.Text)
        commandoUPDATE.Parameters.AddWithValue("@anno", ComboBox1.Text)
        commandoUPDATE.Parameters.AddWithValue("@pagamento", ComboBox4.Text)
        commandoUPDATE.Parameters.AddWithValue("@st", TextBox15.Text)
        commandoUPDATE.Parameters.AddWithValue("@sin", TextBox16.Text)
        commandoUPDATE.Parameters.AddWithValue("@sim", TextBox17.Text)
        ' ExecuteScalar still runs the UPDATE; it returns no row, so the value assigned is
        ' Nothing.
        dataupdate = commandoUPDATE.ExecuteScalar()

        '*********************Verifica Cliente *******************

        Query04 = "SELECT * FROM DatiOrdinazione"
        scommand = New MySqlCommand(Query04, objConnection)
        sdr = scommand.ExecuteReader()
        sdr.Read()

        ' Only the first row of DatiOrdinazione is read, by column position from 1 to 10 with
        ' column 0 skipped. Reordering that table's columns would shift every value read here.
        intest = sdr(1).ToString()
        indirizzo = sdr(2).ToString()
        n = sdr(3).ToString()
        CAP = sdr(4).ToString()
        citta = sdr(5).ToString()
        stato = sdr(6).ToString()

        Piva = sdr(7).ToString()
        CF = sdr(8).ToString()
        REG = sdr(9).ToString()
        LOGO = sdr(10).ToString()

        sdr.Close()

        ' Copies those values onto this order's IntestazioneOrdinazione row, so the stored order
        ' keeps the data as it was at save time. If no row has Fattura = ID, the UPDATE changes
        ' nothing and inserts nothing.
        Query04 = "UPDATE IntestazioneOrdinazione SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Citta=@citta,Stato=@stato,Piva=@piva,CF=@cf,Reg=@reg,Logo=@logo WHERE Fattura=" & ID & ""
        scommand1 = New MySqlCommand(Query04, objConnection)
        scommand1.Parameters.AddWithValue("@nome", intest)
        scommand1.Parameters.AddWithValue("@via", indirizzo)
        scommand1.Parameters.AddWithValue("@n", n)
        scommand1.Parameters.AddWithValue("@cap", CAP)
        scommand1.Parameters.AddWithValue("@citta", citta)
        scommand1.Parameters.AddWithValue("@stato", stato)
        scommand1.Parameters.AddWithValue("@piva", Piva)
        scommand1.Parameters.AddWithValue("@cf", CF)
        scommand1.Parameters.AddWithValue("@reg", REG)
        scommand1.Parameters.AddWithValue("@logo", LOGO)
        cod1 = scommand1.ExecuteScalar()



        '*********Aggiorno le info del cliene selezionato*******

        '1- Verifico che i dati del cliente esistano ancora o siano stati eliminati
        'dal DataBase.
        'Prendo l'ID del cliente della fattura

        '2- Se esiste, aggiorno

        Query04 = "SELECT count(*) FROM Fornitori WHERE ID=" & Me.CLIENTE(ComboBox11.SelectedIndex) & ""

        ' The count chooses the source of the customer data: the Fornitori record, or the fields
        ' shown on the form.
        scommand8 = New MySqlCommand(Query04, objConnection)
        sdr8 = scommand8.ExecuteReader()
        sdr8.Read()
        Dim contaFornitori As Integer = sdr8(0)
        sdr8.Close()

        ' Only an exact count of 1 uses the database record; 0 and any count above 1 both take the
        ' Else branch.
        If contaFornitori = 1 Then

            Query04 = "SELECT * FROM Fornitori WHERE ID=" & Me.CLIENTE(ComboBox11.SelectedIndex) & ""

            scommand = New MySqlCommand(Query04, objConnection)
            sdr = scommand.ExecuteReader()
            sdr.Read()

            ' Fornitori is read by column position. Prov comes from column 31 and stato from
            ' column 11, out of sequence with the other columns, so these indexes must follow the
            ' table layout.
            intest = sdr(1).ToString()
            indirizzo = sdr(2).ToString()
            n = sdr(3).ToString()
            CAP = sdr(4).ToString()
            citta = sdr(5).ToString()

            Piva = sdr(6).ToString()
            CF = sdr(7).ToString()

            Prov = sdr(31).ToString()
            stato = sdr(11).ToString()

            sdr.Close()

            Dim Intest1 As Object = ""

            ' The Intestazione code is "R" when RadioButton1 is checked and "CN" otherwise. The
            ' Else branch applies the same rule.
            If RadioButton1.Checked = True Then
                Intest1 = "R"
            Else
                Intest1 = "CN"
            End If


            Query04 = "UPDATE ClienteOrdinazione SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intestazione  WHERE Fattura=" & ID & ""
            scommand3 = New MySqlCommand(Query04, objConnection)
            scommand3.Parameters.AddWithValue("@nome", intest)
            scommand3.Parameters.AddWithValue("@via", indirizzo)
            scommand3.Parameters.AddWithValue("@n", n)
            scommand3.Parameters.AddWithValue("@cap", CAP)
            scommand3.Parameters.AddWithValue("@citta", citta)
            scommand3.Parameters.AddWithValue("@piva", Piva)
            scommand3.Parameters.AddWithValue("@cf", CF)
            scommand3.Parameters.AddWithValue("@stato", stato)
            scommand3.Parameters.AddWithValue("@prov", Prov)
            scommand3.Parameters.AddWithValue("@intestazione", Intest1)
            cod2 = scommand3.ExecuteScalar()


        Else


            'Aggiorno i dati inseriti manualmente

            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "L'ordinazione sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)


            ' In this branch every customer value comes from the form controls instead of the
            ' database.
            Dim Intest1 As Object = ""

            If RadioButton1.Checked = True Then
                Intest1 = "R"
            Else
                Intest1 = "CN"
            End If

            Query04 = "UPDATE ClienteOrdinazione SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intestazione WHERE Fattura=" & ID & ""
            scommand3 = New MySqlCommand(Query04, objConnection)
            scommand3.Parameters.AddWithValue("@nome", ComboBox1.Text)
            scommand3.Parameters.AddWithValue("@via", TextBox8.Text)
            scommand3.Parameters.AddWithValue("@n", TextBox3.Text)
            scommand3.Parameters.AddWithValue("@cap", TextBox4.Text)
            scommand3.Parameters.AddWithValue("@citta", TextBox5.Text)
            scommand3.Parameters.AddWithValue("@piva", TextBox7.Text)
            scommand3.Parameters.AddWithValue("@cf", TextBox9.Text)
            scommand3.Parameters.AddWithValue("@stato", TextBox18.Text)
            scommand3.Parameters.AddWithValue("@prov", TextBox22.Text)
            scommand3.Parameters.AddWithValue("@intestazione", Intest1)
            cod2 = scommand3.ExecuteScalar()


        End If




        '**************According data grid*******************


        '*****  ELIMINO CONTENUTO per inserirlo successivamente update  ********

        'elimino contenuto fattura
        ' *********************Delete************************

        Query04 = "DELETE FROM ContenutoOrdinazione WHERE Fattura=" & ID & ""

        ' All existing content rows are deleted and then re-inserted from the grid, so the grid
        ' becomes the order's complete content. A row removed from the grid is gone after saving.
        scommandB = New MySqlCommand(Query04, objConnection)

        Dim cod3 As MySqlDataAdapter

        cod3 = scommandB.ExecuteScalar()


        '********************Inserisco i dati contenuti nella fattura

        For i = 0 To (DataGridView1.RowCount - 1)

            ' Cells are read by position and bound in this mapping: cell 3 to Descrizione, 0 to
            ' Un, 1 to Quantità, 4 to PrezzoUni, 7 to Sconto. Cell 2 is read but not stored.
            Stampa = DataGridView1.Rows(i).Cells(3).Value

            DescrizioneArticolo = DataGridView1.Rows(i).Cells(0).Value
            UnitaMisuraArticolo = DataGridView1.Rows(i).Cells(1).Value
            PrezzoUnitario = DataGridView1.Rows(i).Cells(2).Value
            Ivasql = DataGridView1.Rows(i).Cells(4).Value
            SCONTOsql = DataGridView1.Rows(i).Cells(6).Value
            SCONTO = DataGridView1.Rows(i).Cells(7).Value

            ' The rate comes from the text in cell 6: "4" gives 0.04, "10" gives 0.1, "20" gives
            ' 0.2 and "Esente" gives 0. Any other text keeps the previous row's rate. For the
            ' first row that is 0, because a Double starts at 0. For example, a row "10" followed
            ' by a blank row saves 0.1 twice.
            If SCONTOsql = "4" Then
                AliqIVA = 0.04
            End If


            If SCONTOsql = "10" Then
                AliqIVA = 0.1
            End If

            If SCONTOsql = "20" Then
                AliqIVA = 0.2
            End If

            If SCONTOsql = "Esente" Then
                AliqIVA = 0
            End If


            ' One INSERT runs per grid row, tied to the order through the concatenated ID.
            Query04 = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & ID & ",@descrizione,@un,@quantita,@prezzouni,@aliquotaiva,@sconto)"

            scommand7 = New MySqlCommand(Query04, objConnection)
            scommand7.Parameters.AddWithValue("@descrizione", Stampa)
            scommand7.Parameters.AddWithValue("@un", DescrizioneArticolo)
            scommand7.Parameters.AddWithValue("@quantita", UnitaMisuraArticolo)
            scommand7.Parameters.AddWithValue("@prezzouni", Ivasql)
            ' CStr formats with the current culture, so under a comma-decimal culture 0.04 is
            ' stored as "0,04".
            scommand7.Parameters.AddWithValue("@aliquotaiva", CStr(AliqIVA))
            scommand7.Parameters.AddWithValue("@sconto", SCONTO)

            cod4 = scommand7.ExecuteScalar()

        Next

        '*****************************************************************
        '*******Inserimento Operazione svolta sul Database dall'utente*****
        '*****************************************************************

        If objConnection.State = ConnectionState.Closed Then
            ' The connection opened at the top is still open here, so this guard only matters if
            ' something closed it in between.
            objConnection.Open()
        End If

        Dim Utente12 As String
        Utente12 = Principale.TextBox6.Text

        ' Hour, minute and second are concatenated without padding, so 9:05:03 is stored as
        ' "9:5:3" after the date text.
        Query04 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@testo,@utente);"
        COMMANDO = New MySqlCommand(Query04, objConnection)
        ' The log text carries the order number and year from the two combos, for example
        ' "Modificata l'ordinazione N°12 del " followed by the year text.
        COMMANDO.Parameters.AddWithValue("@testo", "Modificata l'ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        COMMANDO.Parameters.AddWithValue("@utente", Utente12)
        reader = COMMANDO.ExecuteScalar()

        '****************************************************************
        '****************************************************************

        If objConnection.State = ConnectionState.Open Then
            ' Closing the connection also releases any reader still bound to it.
            objConnection.Close()
        End If

        sdr8.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' Reached from any failing statement in the method. The handler closes the connection, and with it
' any open reader. Erl reports 0 unless statements carry line numbers.
errorHandler:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Err.Number is non-zero whenever control arrives here, so the user always sees the error
        ' number and the form name.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorMessagePath As String = Application.StartupPath + "\Error.log"
            ' AppendAllText creates Error.log if it does not exist. Each error adds one line:
            ' day/month/year, "Ora:" with unpadded hour:minute, then the number, Erl, form name
            ' and description.
            File.AppendAllText(errorMessagePath, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + DateTime.Now.Hour.ToString + ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If
    End Sub


    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (8) and comma (44) reach the box. The check looks at one key at a
        ' time, so a second comma is still accepted.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' A click clears the "0,00" placeholder so the user can type a fresh value. Any other text
        ' is left as it is.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub


    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same key filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Same placeholder reset as TextBox15.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same key filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same placeholder reset as TextBox15.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Changing the year resets everything chosen below it: months are reloaded for that year, and
    ''' the order number is cleared and disabled until it is picked again.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' "Selezionare" is the placeholder text; it triggers no reload.
        If ComboBox1.Text <> "Selezionare" Then

            ComboBox9.Enabled = True
            ' The months are loaded first, then ComboBox7 is emptied, so a number from the
            ' previous year cannot stay paired with the new year.
            Call riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            Call cancellafattura()

        End If

    End Sub

    ''' <summary>
    ''' Loads the distinct months that have orders in the year shown in ComboBox1 into ComboBox9. It
    ''' opens the connection only if it is closed and closes it when done.
    ''' </summary>
    Private Sub riempimesi()

        On Error GoTo errorHandler

        Dim Command As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Command.Connection = objConnection


        Dim i As Integer

        Dim counter As MySqlCommand
        Dim CASH As Integer
        Dim guidasdr As MySqlDataReader

        Dim sql As String


        '************Verifico che ci siano fatture da selezionare**************

        sql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=@anno) AS T"
        ' The count comes first. It decides which branch runs and sets how many rows the loop
        ' below reads.
        counter = New MySqlCommand(sql, objConnection)
        counter.Parameters.AddWithValue("@anno", ComboBox1.Text)
        guidasdr = counter.ExecuteReader()
        guidasdr.Read()

        ' CASH is the number of distinct months in that year; 0 means the year has no orders.
        CASH = guidasdr(0)

        guidasdr.Close()

        ' The list is emptied before either branch, so months from a previously chosen year never
        ' remain.
        ComboBox9.Items.Clear()

        If CASH <> 0 Then

            '****************************************************************************

            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=@anno) AS T"
            Dim Dati33 As MySqlCommand
            Dati33 = New MySqlCommand(sql, objConnection)
            Dati33.Parameters.AddWithValue("@anno", ComboBox1.Text)
            Dim Data45 As MySqlDataReader
            Data45 = Dati33.ExecuteReader()

            ' The loop calls Read exactly CASH times, the count from the first query over the same
            ' distinct-month set.
            For i = 0 To (CASH - 1)
                Data45.Read()
                ComboBox9.Items.Add(Data45(0))
            Next

            Data45.Close()

            '*****************************************************************

            ComboBox9.Text = "Selezionare"
            ' Text is set to the placeholder and the box stays enabled, so the user must pick a
            ' month.
            ComboBox9.Enabled = True

        Else
            ComboBox9.Text = "Nessuna ordinazione"
            ' With no orders in the year, the box shows "Nessuna ordinazione" and is disabled.
            ComboBox9.Enabled = False
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errorHandler:
        ' The error is shown and logged in the same format as in emettifattura.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorMessagePath As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(errorMessagePath, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + DateTime.Now.Hour.ToString + ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If
    End Sub

End Class
