' Saves the edits made on this form back to an existing transport document (DDT) in MySQL, and
' keeps some of the form's input boxes to valid characters. emettifattura finds the DDT row by
' number and year. It then rewrites the header fields, the heading copied from DatiDDT, and the
' customer block, taken either from Fornitori or from the form's text boxes. Next it rebuilds the
' line items from DataGridView1, inserts or updates the Table02 record, and appends an entry to
' Operazioni. Every step uses objConnection and the one DDT ID found at the start. Any runtime
' error jumps to a single handler that closes the connection, shows a message and writes to a log
' file.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day value written to DDT.Giorno; it is only reassigned when TextBox1 is non-empty, so an
    ''' empty box reuses the day from an earlier call, or 0 on the first call.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses further down bind the KeyPress, MouseClick and
    ''' SelectedIndexChanged handlers to these controls.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    Private Sub emettifattura()
        Dim IVA As Double, Trasportatore, Cliente, Piva, cf, Via, Num, Provincia, Stato, operazione, operazione1, operazione2, Nome, Cognome As String
        Trasportatore = "" : operazione1 = "" : operazione2 = "" : Via = "" : Num = "" : Piva = "" : cf = "" : Provincia = ""
        Cliente = "" : Cognome = "" : Nome = "" : Stato = "" : operazione = ""

        Dim cmd, cmd55, cmd88, cmd99, cmd222, cmd111, cmd666, cmd333 As MySqlCommand
        Dim dr, dr2, dr3 As MySqlDataReader
        Dim adapter As MySqlDataAdapter
        Dim giorno1, mese, anno1 As Integer
        Dim sSqlr As String
        Dim ID_DUP As Integer
        ' Any runtime error from here on jumps to GestioneErrore. The remaining statements are
        ' skipped, but steps already executed stay written to the database.
        On Error GoTo GestioneErrore
        cmd = New MySqlCommand

        ' Opened once here and shared by every command below; the handler at the end closes it
        ' again.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd.Connection = objConnection

        Dim ComboData As String
        Dim datas As Date
        datas = Date.Now()
        ' The current date parts computed here are not read later in this method.
        Dim data1 As Date = datas.Date
        giorno1 = data1.Day
        mese = data1.Month
        anno1 = data1.Year

        Dim sqldoppio As String
        'Aggiornamento dei dati della fattura 

        sqldoppio = "SELECT ID FROM DDT WHERE Numero=@Numero AND Anno=@Anno"
        ' Number and year together identify the DDT. If no row matches, dr.Read returns False,
        ' reading Item(0) raises an error, and control goes to the handler before any update runs.
        cmd88 = New MySqlCommand(sqldoppio, objConnection)
        cmd88.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd88.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        dr = cmd88.ExecuteReader
        dr.Read()
        ' This ID keys every later statement: DDT.ID, IntestazioneDDT, ClienteDDT and ContenutoDDT
        ' through Fattura, and Table02 through CampoA1.
        ID_DUP = dr.Item(0)
        dr.Close()

        If (TextBox1.Text <> "") Then
            ' Implicit conversion from text; a non-numeric entry such as "3a" raises an error and
            ' goes to the handler.
            GIORNO = TextBox1.Text
        End If

        ' GIORNO and ID_DUP are concatenated into the SQL text as integers, while the form values
        ' go in as parameters.
        sSqlr = "UPDATE DDT SET Numero=@Numero,Giorno=" & GIORNO & ",Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=" & ID_DUP & ""
        cmd = New MySqlCommand(sSqlr, objConnection)
        cmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        cmd.Parameters.AddWithValue("@ST", TextBox15.Text)
        cmd.Parameters.AddWithValue("@SIN", TextBox16.Text)
        cmd.Parameters.AddWithValue("@SIM", TextBox17.Text)
        adapter = cmd.ExecuteScalar

        ' AGGIORNAMENTO INTESTAZIONE

        sqldoppio = "SELECT count(*) FROM DatiDDT"
        cmd111 = New MySqlCommand(sqldoppio, objConnection)
        dr = cmd111.ExecuteReader
        dr.Read()
        Dim numDati As Object = dr.Item(0)
        dr.Close()
        ' The heading is only read when DatiDDT holds exactly one row. With zero or several rows
        ' these variables keep their empty initial values, so the update below writes empty
        ' strings.
        If (numDati = 1) Then
            sqldoppio = "SELECT * FROM DatiDDT"
            cmd666 = New MySqlCommand(sqldoppio, objConnection)
            dr = cmd666.ExecuteReader
            dr.Read()
            Nome = dr.Item(1).ToString
            Num = dr.Item(2).ToString
            Provincia = dr.Item(3).ToString
            Via = dr.Item(4).ToString
            Stato = dr.Item(5).ToString
            operazione = dr.Item(6).ToString
            Piva = dr.Item(7).ToString
            cf = dr.Item(8).ToString
            operazione1 = dr.Item(9).ToString
            operazione2 = dr.Item(10).ToString
            dr.Close()
        End If

        ' Parameters are bound by name, so the value given to each @ name below is what lands in
        ' the column with that name.
        sSqlr = "UPDATE IntestazioneDDT SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & ID_DUP & ""
        cmd222 = New MySqlCommand(sSqlr, objConnection)
        cmd222.Parameters.AddWithValue("@Nome", Nome)
        cmd222.Parameters.AddWithValue("@Via", Num)
        cmd222.Parameters.AddWithValue("@N", Provincia)
        cmd222.Parameters.AddWithValue("@CAP", Via)
        cmd222.Parameters.AddWithValue("@Citta", Stato)
        cmd222.Parameters.AddWithValue("@Stato", operazione)
        cmd222.Parameters.AddWithValue("@Piva", Piva)
        cmd222.Parameters.AddWithValue("@CF", cf)
        cmd222.Parameters.AddWithValue("@Reg", operazione1)
        cmd222.Parameters.AddWithValue("@Logo", operazione2)
        adapter = cmd222.ExecuteScalar

        'AGGIORNAMENTO CLIENTE
        sqldoppio = "SELECT count(*) FROM Fornitori WHERE ID=" & Me.CLIENTE(ComboBox8.SelectedIndex) & ""
        cmd333 = New MySqlCommand(sqldoppio, objConnection)
        dr3 = cmd333.ExecuteReader
        dr3.Read()
        Dim num2 As Integer = dr3.Item(0)
        dr3.Close()
        ' Both conditions are evaluated because And does not short-circuit. Data is copied from
        ' Fornitori only when the record exists and CheckBox2 is ticked; otherwise the form's text
        ' boxes are used.
        If (num2 = 1 And CheckBox2.Checked = True) Then
            sqldoppio = "SELECT * FROM Fornitori WHERE ID=" & Me.CLIENTE(ComboBox8.SelectedIndex) & ""
            cmd55 = New MySqlCommand(sqldoppio, objConnection)
            dr2 = cmd55.ExecuteReader
            dr2.Read()
            Cliente = dr2.Item(1).ToString
            Cognome = dr2.Item(2).ToString
            Nome = dr2.Item(3).ToString
            Num = dr2.Item(8).ToString
            Provincia = dr2.Item(9).ToString
            Via = dr2.Item(10).ToString
            Stato = dr2.Item(7).ToString
            Piva = dr2.Item(17).ToString
            cf = dr2.Item(4).ToString
            Trasportatore = dr2.Item(31).ToString
            operazione = dr2.Item(11).ToString
            dr2.Close()


            Dim operazione44 As Object = ""
            ' The Intestazione column receives "R" when RadioButton1 is checked and "CN" in every
            ' other case.
            If (RadioButton1.Checked = True) Then
                operazione44 = "R"
            Else
                operazione44 = "CN"
            End If
            sqldoppio = "UPDATE ClienteDDT SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & ID_DUP
            cmd99 = New MySqlCommand(sqldoppio, objConnection)
            cmd99.Parameters.AddWithValue("@RagSociale", Cliente)
            cmd99.Parameters.AddWithValue("@Cognome", Cognome)
            cmd99.Parameters.AddWithValue("@Nome", Nome)
            cmd99.Parameters.AddWithValue("@Via", Num)
            cmd99.Parameters.AddWithValue("@N", Provincia)
            cmd99.Parameters.AddWithValue("@CAP", Via)
            cmd99.Parameters.AddWithValue("@Citta", Stato)
            cmd99.Parameters.AddWithValue("@Piva", Piva)
            cmd99.Parameters.AddWithValue("@CF", cf)
            cmd99.Parameters.AddWithValue("@Stato", operazione)
            cmd99.Parameters.AddWithValue("@Provincia", Trasportatore)
            cmd99.Parameters.AddWithValue("@Intestazione", operazione44)
            adapter = cmd99.ExecuteScalar
        Else
            ' The user is warned first, and then the values typed in the text boxes replace the
            ' stored customer data.
            MsgBox("IL DDT sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            Cliente = TextBox20.Text
            Cognome = TextBox19.Text
            Nome = TextBox21.Text
            Num = TextBox4.Text
            Provincia = TextBox5.Text
            Via = TextBox7.Text
            Stato = TextBox3.Text
            Piva = TextBox8.Text
            cf = TextBox9.Text
            Trasportatore = TextBox22.Text
            operazione = TextBox18.Text
            Dim operazione44 As Object = ""
            If (RadioButton1.Checked = True) Then
                operazione44 = "R"
            Else
                operazione44 = "CN"
            End If

            sqldoppio = "UPDATE ClienteDDT SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & ID_DUP
            cmd99 = New MySqlCommand(sqldoppio, objConnection)
            cmd99.Parameters.AddWithValue("@RagSociale", Cliente)
            cmd99.Parameters.AddWithValue("@Cognome", Cognome)
            cmd99.Parameters.AddWithValue("@Nome", Nome)
            cmd99.Parameters.AddWithValue("@Via", Num)
            cmd99.Parameters.AddWithValue("@N", Provincia)
            cmd99.Parameters.AddWithValue("@CAP", Via)
            cmd99.Parameters.AddWithValue("@Citta", Stato)
            cmd99.Parameters.AddWithValue("@Piva", Piva)
            cmd99.Parameters.AddWithValue("@CF", cf)
            cmd99.Parameters.AddWithValue("@Stato", operazione)
            cmd99.Parameters.AddWithValue("@Provincia", Trasportatore)
            cmd99.Parameters.AddWithValue("@Intestazione", operazione44)
            adapter = cmd99.ExecuteScalar
        End If

        Dim dup As Integer
        ' Existing lines are deleted and then reinserted from the grid, so rows removed from the
        ' grid disappear from ContenutoDDT too.
        sSqlr = "DELETE FROM ContenutoDDT WHERE Fattura=" & ID_DUP & ""
        cmd = New MySqlCommand(sSqlr, objConnection)
        adapter = cmd.ExecuteScalar


        ' One INSERT runs per grid row, from index 0 to RowCount - 1.
        For dup = 0 To DataGridView1.RowCount - 1 Step 1

            Dim Descrizione, Un, Quantita, PrezzoUni, PrezzoTot, AlIVA, Sconto, ritorno As String
            ritorno = DataGridView1.Rows(dup).Cells(3).Value
            Quantita = DataGridView1.Rows(dup).Cells(0).Value
            ' Decimal commas become dots before the value is sent, so "12,50" is sent as "12.50".
            PrezzoUni = DataGridView1.Rows(dup).Cells(1).Value.ToString.Replace(",", ".")
            Descrizione = DataGridView1.Rows(dup).Cells(2).Value
            PrezzoTot = DataGridView1.Rows(dup).Cells(4).Value.ToString.Replace(",", ".")
            AlIVA = DataGridView1.Rows(dup).Cells(6).Value
            Sconto = DataGridView1.Rows(dup).Cells(7).Value.ToString.Replace(",", ".")
            Un = DataGridView1.Rows(dup).Cells(2).Value
            ' Only "4", "10", "20" and "Esente" set IVA. Any other value leaves IVA as it was
            ' after the previous row, or 0 for the first row.
            If (AlIVA = "4") Then
                IVA = 0.04
            End If
            If (AlIVA = "10") Then
                IVA = 0.1
            End If
            If (AlIVA = "20") Then
                IVA = 0.2
            End If
            If (AlIVA = "Esente") Then
                IVA = 0
            End If

            Dim iva2 As String = ""
            ' CStr follows the current culture, so 0.1 can come out as "0,1"; the Replace turns it
            ' into "0.1".
            iva2 = CStr(IVA)
            iva2 = iva2.Replace(",", ".")

            sSqlr = "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (" & ID_DUP & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE)"

            cmd55 = New MySqlCommand(sSqlr, objConnection)
            ' Bindings by column: cell 3 goes to Descrizione, cell 0 to Un, cell 1 to Quantità,
            ' cell 4 to PrezzoUni, cell 7 to Sconto, and cell 2 to CODICE.
            cmd55.Parameters.AddWithValue("@Descrizione", ritorno)
            cmd55.Parameters.AddWithValue("@Un", Quantita)
            cmd55.Parameters.AddWithValue("@Quantita", PrezzoUni)
            cmd55.Parameters.AddWithValue("@PrezzoUni", PrezzoTot)
            cmd55.Parameters.AddWithValue("@AliquotaIVA", iva2)
            cmd55.Parameters.AddWithValue("@Sconto", Sconto)
            cmd55.Parameters.AddWithValue("@CODICE", Un)
            adapter = cmd55.ExecuteScalar

        Next

        ' Counting rows for this ID decides between the UPDATE and the INSERT below, so Table02
        ' holds one record per DDT ID.
        sqldoppio = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID_DUP & "'"
        cmd222 = New MySqlCommand(sqldoppio, objConnection)
        dr = cmd222.ExecuteReader
        dr.Read()
        Dim adapter2 As Integer = dr.Item(0)
        dr.Close()

        If (adapter2 > 0) Then
            Dim Fatt2, Fatt3, cavoC, Contatti As String
            Fatt2 = TextBox23.Text
            Contatti = TextBox24.Text
            cavoC = TextBox25.Text
            Fatt3 = TextBox26.Text

            ' .Date drops the time part before the value is passed to Principale.DataMySql.
            Dim dataScelta As Date = DateTimePicker1.Value
            Dim InfoData As Date = dataScelta.Date
            ComboData = InfoData.Month & "/" & InfoData.Day & "/" & InfoData.Year
            ' Cliente is reused here to hold the string returned by Principale.DataMySql, which is
            ' then stored in Data01.
            Cliente = Principale.DataMySql(InfoData, "D")

            sSqlr = "UPDATE Table02 SET CampoA2=@CampoA2, CampoA3=@CampoA3, CampoA4=@CampoA4, CampoA5=@CampoA5, Data01=@Data01 WHERE CampoA1='" & ID_DUP & "'"
            cmd222 = New MySqlCommand(sSqlr, objConnection)
            cmd222.Parameters.AddWithValue("@CampoA2", Fatt2)
            cmd222.Parameters.AddWithValue("@CampoA3", Fatt3)
            cmd222.Parameters.AddWithValue("@CampoA4", cavoC)
            cmd222.Parameters.AddWithValue("@CampoA5", Contatti)
            cmd222.Parameters.AddWithValue("@Data01", Cliente)
            adapter = cmd222.ExecuteScalar

        Else
            Dim Fatt2, Fatt3, cavoC, Contatti As String

            Fatt2 = TextBox23.Text
            Contatti = TextBox24.Text
            cavoC = TextBox25.Text
            Fatt3 = TextBox26.Text

            Dim dataScelta As Date = DateTimePicker1.Value
            Dim InfoData As Date = dataScelta.Date
            ComboData = InfoData.Month & "/" & InfoData.Day & "/" & InfoData.Year
            Cliente = Principale.DataMySql(InfoData, "D")

            sSqlr = "INSERT INTO Table02 (CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,Data01) VALUES ('" & ID_DUP & "',@CampoA2,@CampoA3,@CampoA4,@CampoA5,@Data01)"
            cmd222 = New MySqlCommand(sSqlr, objConnection)
            cmd222.Parameters.AddWithValue("@CampoA2", Fatt2)
            cmd222.Parameters.AddWithValue("@CampoA3", Fatt3)
            cmd222.Parameters.AddWithValue("@CampoA4", cavoC)
            cmd222.Parameters.AddWithValue("@CampoA5", Contatti)
            cmd222.Parameters.AddWithValue("@Data01", Cliente)
            adapter = cmd222.ExecuteScalar
        End If

        ' Reopens the shared connection if it has been closed since the start.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim descrizione4 As String
        ' The text of Principale.TextBox6 is stored in the Utente column of the log row.
        descrizione4 = Principale.TextBox6.Text()

        ' Data and Ora are both built from the current date through DataMySql; Ora also gets the
        ' current hour, minute and second, without zero padding.
        sSqlr = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"

        cmd333 = New MySqlCommand(sSqlr, objConnection)
        ' The log text records the DDT number and year taken from ComboBox7 and ComboBox1.
        cmd333.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cmd333.Parameters.AddWithValue("@Utente", descrizione4)
        adapter = cmd333.ExecuteScalar


        'Aggiornamento registro operazioni

GestioneErrore:
        ' This label is reached both after a normal run and after an error, so the connection is
        ' closed on either path.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        Else
        End If


        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        Else
        End If


        ' A non-zero Err.Number means a jump came from an error. A message is shown and a line
        ' with the date, error number and description is appended to Error.log in the startup
        ' folder.
        If (Err.Number) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFileName As String = System.Windows.Forms.Application.StartupPath + "\Error.log"
            File.AppendAllText(logFileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Key 8 is Backspace and 44 is the comma. Digits also pass; any other key, such as ".", is
        ' discarded.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears the "0,00" placeholder so the user can type without deleting it first;
        ' any other text is kept.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox15: digits, Backspace and the comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click, as TextBox15 does.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Same filter as TextBox15: digits, Backspace and the comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click, as TextBox15 does.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub
    ' Funzione per fare in modo che non vengano modificati gli elementi delle tendine
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' ComboBox1 supplies the year, so typed text must not replace a list item.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Choosing a real year enables the month list, refills it through riempimesi, and empties and
    ''' locks ComboBox7 before cancellafattura runs. The "Selezionare" prompt entry does nothing.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' Siccome la prima riga delle combobox è un invito a scegliere il Cliente su di esso clicccato non bisogna compiere nessuna ricerca
        If (ComboBox1.Text <> "Selezionare") Then

            ComboBox9.Enabled = True

            ' Selezione mese attuale automatica
            riempimesi()

            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If

    End Sub
End Class
