' Saves an edited delivery note and drives the year, month and number pickers used to choose one.
' The pickers work as a cascade. Choosing a year in ComboBox1 fills ComboBox9 with that year's
' months through riempimesi. Choosing a month fills ComboBox7 with note numbers through
' riempinumeri, and choosing a number loads the note through caricadatifattura. emettifattura then
' writes the header, issuer, customer and line rows for the note found by ComboBox7 and ComboBox1,
' and logs the change in Operazioni. All database methods share the form's objConnection and
' report failures with a message box and a line appended to Error.log.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day written to the Giorno column when the note is saved. As a form field it keeps its value
    ''' between calls and starts at 0.
    ''' </summary>
    Dim GIORNO As Integer

    ''' <summary>
    ''' Month picker. riempimesi fills it with the distinct months of the chosen year, and its text
    ''' becomes Mese in the DDT update, so it must hold a number when emettifattura runs.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' TextBox15 to TextBox17 feed the ST, SIN and SIM columns as quoted text. Their KeyPress
    ''' handlers limit typing to digits, comma and backspace.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Writes the form back in a fixed order: look up the note ID, update the DDT header, copy the
    ''' issuer row into IntestazioneDDT, copy the customer into ClienteDDT, then replace the line
    ''' rows. Only the delete and inserts of line rows share a transaction, so a failure there rolls
    ''' back the lines while the earlier header, issuer and customer updates stay written.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo errore

        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand

        ' Opened without checking its state, so the connection must be closed on entry. An already
        ' open connection raises an error that jumps to errore.
        objConnection.Open()
        objCommand.Connection = objConnection

        Dim objcommand1, objcommand2, objcommand3, objcommand4, objcommand5, objcommand6 As OleDbCommand
        Dim objdataadapter1, objdataadapter2, objdataadapter3, objdataadapter4, objdataadapter5 As OleDbDataAdapter
        Dim myreader1, myreader2 As OleDbDataReader
        Dim ID As Integer
        Dim trans As OleDbTransaction = Nothing


        Dim GIORNOA, ANNOA, MESEA As Integer

        Dim REGIMEB, PIVAB, CFB, STATOB, NOMEB, VIAB, NB, CITTAB, CAPB, LOGOB, Provincia As String

        Dim Acconto, Sconto, QTA, DESCRIZIONE As String
        Dim IVAA, UNITA, PREZZOUNI As String
        Dim IVA As Double

        Dim OGGI As Date = Date.Now
        GIORNOA = OGGI.Date.Day
        MESEA = OGGI.Date.Month
        ANNOA = OGGI.Date.Year

        ' Numero and Anno go into the query as numeric text from ComboBox7 and ComboBox1. Read is
        ' not checked, so when no note matches, reading column 0 raises an error and errore runs
        ' before anything is written.
        Dim stringasql As String = "SELECT ID FROM DDT WHERE Numero=" & ComboBox7.Text & " AND Anno=" & ComboBox1.Text & ""

        objcommand1 = New OleDbCommand(stringasql, objConnection)
        myreader1 = objcommand1.ExecuteReader
        myreader1.Read()
        ID = myreader1(0)
        myreader1.Close()

        ' Quotes are doubled only for the SQL literal and undone right after the update, so the
        ' box shows the original text again. For example, d'acconto becomes d''acconto inside the
        ' statement.
        ComboBox4.Text = ComboBox4.Text.Replace("'", "''")

        ' Mese comes from ComboBox9 and Giorno from the GIORNO field, not from today's date.
        stringasql = "UPDATE DDT SET Numero=" & ComboBox7.Text & ",Giorno=" & GIORNO & ",Mese=" & ComboBox9.Text & ",Anno=" & ComboBox1.Text & ",Pagamento='" & ComboBox4.Text & "',ST='" & TextBox15.Text & "',SIN='" & TextBox16.Text & "',SIM='" & TextBox17.Text & "' WHERE ID=" & ID & ""

        objCommand = New OleDbCommand(stringasql, objConnection)
        objdataadapter1 = objCommand.ExecuteScalar()


        ComboBox4.Text = ComboBox4.Text.Replace("''", "'")

        ' Only the first DatiDDT row is read. Its columns 1 to 10 are taken by position and
        ' overwrite this note's IntestazioneDDT row, so the issuer data stored with the note
        ' follows the current issuer settings each time it is saved.
        stringasql = "SELECT * FROM DatiDDT"

        objcommand2 = New OleDbCommand(stringasql, objConnection)
        myreader2 = objcommand2.ExecuteReader
        myreader2.Read()

        NOMEB = myreader2(1).ToString
        VIAB = myreader2(2).ToString
        NB = myreader2(3).ToString
        CAPB = myreader2(4).ToString
        CITTAB = myreader2(5).ToString
        STATOB = myreader2(6).ToString
        PIVAB = myreader2(7).ToString
        CFB = myreader2(8).ToString
        REGIMEB = myreader2(9).ToString
        LOGOB = myreader2(10).ToString


        ' These copies are not shown on the form, so the doubled quotes never need restoring.
        NOMEB = NOMEB.Replace("'", "''")
        VIAB = VIAB.Replace("'", "''")
        NB = NB.Replace("'", "''")
        CAPB = CAPB.Replace("'", "''")
        CITTAB = CITTAB.Replace("'", "''")
        STATOB = STATOB.Replace("'", "''")
        PIVAB = PIVAB.Replace("'", "''")
        CFB = CFB.Replace("'", "''")
        REGIMEB = REGIMEB.Replace("'", "''")
        LOGOB = LOGOB.Replace("'", "''")


        myreader2.Close()

        stringasql = "UPDATE IntestazioneDDT SET Nome='" & NOMEB & "',Via='" & VIAB & "',N='" & NB & "',CAP='" & CAPB & "',Citta='" & CITTAB & "',Stato='" & STATOB & "',Piva='" & PIVAB & "',CF='" & CFB & "',Reg='" & REGIMEB & "',Logo='" & LOGOB & "' WHERE Fattura=" & ID & ""

        objcommand3 = New OleDbCommand(stringasql, objConnection)
        objdataadapter2 = objcommand3.ExecuteScalar()

        ' Only a count of exactly one takes the copy branch. Zero or duplicate matches fall to the
        ' Else branch, which uses the form's own fields.
        stringasql = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objcommand2 = New OleDbCommand(stringasql, objConnection)
        myreader1 = objcommand2.ExecuteReader
        myreader1.Read()
        If myreader1(0) = 1 Then
            stringasql = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            objcommand1 = New OleDbCommand(stringasql, objConnection)
            myreader2 = objcommand1.ExecuteReader
            myreader2.Read()
            ' Column positions differ from DatiDDT: the values for PIVAB and CFB are columns 6 and
            ' 7 here, STATOB is 11 and Provincia is 31.
            NOMEB = myreader2(1).ToString
            VIAB = myreader2(2).ToString
            NB = myreader2(3).ToString
            CAPB = myreader2(4).ToString
            CITTAB = myreader2(5).ToString
            PIVAB = myreader2(6).ToString
            CFB = myreader2(7).ToString
            Provincia = myreader2(31).ToString
            STATOB = myreader2(11).ToString

            NOMEB = NOMEB.Replace("'", "''")
            VIAB = VIAB.Replace("'", "''")
            NB = NB.Replace("'", "''")
            CAPB = CAPB.Replace("'", "''")
            CITTAB = CITTAB.Replace("'", "''")
            PIVAB = PIVAB.Replace("'", "''")
            CFB = CFB.Replace("'", "''")
            Provincia = Provincia.Replace("'", "''")
            STATOB = STATOB.Replace("'", "''")
            myreader2.Close()

            ' RadioButton1 picks the heading type stored with the customer: R when checked, CN
            ' otherwise.
            Dim Intestazione As Object = ""
            If RadioButton1.Checked = True Then
                Intestazione = "R"
            Else
                Intestazione = "CN"
            End If

            stringasql = "UPDATE ClienteDDT SET Nome='" & NOMEB & "',Via='" & VIAB & "',N='" & NB & "',CAP='" & CAPB & "',Città='" & CITTAB & "',Piva='" & PIVAB & "',CF='" & CFB & "',Stato='" & STATOB & "',Prov='" & Provincia & "',Intestazione='" & Intestazione & "'  WHERE Fattura=" & ID & ""

            objcommand4 = New OleDbCommand(stringasql, objConnection)
            objdataadapter3 = objcommand4.ExecuteScalar()

        Else
            ' The customer boxes are quote-doubled in place so the UPDATE can use them. They are
            ' restored right after the statement string is built, before it runs, so the form
            ' shows the original text even if the update fails. For example, L'Aquila becomes
            ' L''Aquila only in the statement.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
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

            Dim Intestazione As Object = ""
            If RadioButton1.Checked = True Then
                Intestazione = "R"
            Else
                Intestazione = "CN"
            End If

            stringasql = "UPDATE ClienteDDT SET Nome='" & ComboBox1.Text & "',Via='" & TextBox8.Text & "',N='" & TextBox3.Text & "',CAP='" & TextBox4.Text & "',Città='" & TextBox5.Text & "',Piva='" & TextBox7.Text & "',CF='" & TextBox9.Text & "',Stato='" & TextBox18.Text & "',Prov='" & TextBox22.Text & "',Intestazione='" & Intestazione & "' WHERE Fattura=" & ID & ""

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

            objcommand4 = New OleDbCommand(stringasql, objConnection)
            objdataadapter3 = objcommand4.ExecuteScalar()
        End If


        ' The old lines are deleted and every grid row is reinserted inside one transaction. A
        ' failure in any insert therefore rolls back the delete too, and the note keeps its
        ' previous lines.
        stringasql = "DELETE FROM ContenutoDDT WHERE Fattura=" & ID & ""

        trans = objConnection.BeginTransaction()
        objcommand5 = New OleDbCommand(stringasql, objConnection, trans)
        objdataadapter4 = objcommand5.ExecuteScalar()

        ' Cells are read by fixed position and converted to String on assignment. Any conversion
        ' or statement failure jumps to errore, which rolls the transaction back.
        For x = 0 To (DataGridView1.RowCount - 1)
            UNITA = DataGridView1.Rows(x).Cells(3).Value
            IVAA = DataGridView1.Rows(x).Cells(0).Value
            PREZZOUNI = DataGridView1.Rows(x).Cells(1).Value
            QTA = DataGridView1.Rows(x).Cells(2).Value
            DESCRIZIONE = DataGridView1.Rows(x).Cells(4).Value
            Acconto = DataGridView1.Rows(x).Cells(6).Value
            Sconto = DataGridView1.Rows(x).Cells(7).Value

            UNITA = UNITA.Replace("'", "''")

            ' The rate comes from cell 6 as exact text: 4 gives 0.04, 10 gives 0.1 and 20 gives
            ' 0.2. Esente or any other text, such as 22 or 4,0, leaves 0.
            IVA = 0
            If Acconto = "4" Then
                IVA = 0.04
            End If
            If Acconto = "10" Then
                IVA = 0.1
            End If
            If Acconto = "20" Then
                IVA = 0.2
            End If
            If Acconto = "Esente" Then
                IVA = 0
            End If

            IVAA = IVAA.Replace("'", "''")
            DESCRIZIONE = Replace(DESCRIZIONE, "'", "''")
            Sconto = Replace(Sconto, "'", "''")

            ' Each value lands in the column at the same position in the list, so the order of the
            ' two lists decides what is stored where. IVA is turned to text with the current
            ' culture, so 0.1 appears as 0,1 under an Italian setting.
            stringasql = "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & ID & ",'" & UNITA & "','" & IVAA & "','" & PREZZOUNI & "','" & DESCRIZIONE & "','" & IVA & "','" & Sconto & "')"

            objcommand6 = New OleDbCommand(stringasql, objConnection, trans)
            objdataadapter5 = objcommand6.ExecuteScalar()
        Next
        trans.Commit()

        ' The connection is still open here. This check reopens it only if something closed it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim UTENTE As String = Principale.TextBox6.Text
        UTENTE = UTENTE.Replace("'", "''")

        ' Hour and minute are joined without padding, so 9:05 is logged as 9:5. The date literal
        ' is Now.Date turned to text in the current culture.
        stringasql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text & "','" & UTENTE & "');"
        Dim objcommand8 As OleDbCommand
        Dim objdataadapter7 As OleDbDataAdapter
        objcommand8 = New OleDbCommand(stringasql, objConnection)
        objdataadapter7 = objcommand8.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Closes the count reader from the Fornitori check, which stayed open until here.
        myreader1.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Reached both after success and on error. Err.Number is 0 on the success path, so the cleanup and
' logging run only after a failure.
errore:
        If Err.Number <> 0 Then
            ' Rollback runs only for a pending transaction. Before BeginTransaction trans is
            ' Nothing, and after Commit its Connection is Nothing.
            If trans IsNot Nothing AndAlso trans.Connection IsNot Nothing Then trans.Rollback()
            If myreader1 IsNot Nothing AndAlso Not myreader1.IsClosed Then myreader1.Close()
            If myreader2 IsNot Nothing AndAlso Not myreader2.IsClosed Then myreader2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        Else

        End If

    End Sub

    ''' <summary>
    ''' Lets through digits, backspace (code 8) and comma (code 44), the decimal separator of the
    ''' 0,00 default. Every other typed key is swallowed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the 0,00 placeholder on click so typing starts from empty. Any other text is left
    ''' alone.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub

    ''' <summary>
    ''' Same filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub

    ''' <summary>
    ''' Same filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub

    ''' <summary>
    ''' Choosing a year rebuilds the month list and resets the number picker. Setting ComboBox7.Text
    ''' to empty fires its TextChanged handler when it held text, and that handler calls
    ''' caricadatifattura with no number selected.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If

    End Sub
    ''' <summary>
    ''' Counts first, then reads exactly that many rows, so the count and list queries must use the
    ''' same filter. With no months the picker shows Nessun DDT and is disabled.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errore

        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        objCommand.Connection = objConnection

        Dim stringasql As String
        Dim objcommand1, objcommand2 As OleDbCommand
        Dim myreader As OleDbDataReader
        Dim NumeroMesi As Integer

        ' ComboBox1.Text goes into the query as a number, so it must hold a year, not the
        ' Selezionare placeholder. The year handler checks this before calling.
        stringasql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=" & ComboBox1.Text & ")"

        objcommand1 = New OleDbCommand(stringasql, objConnection)
        myreader = objcommand1.ExecuteReader
        myreader.Read()
        NumeroMesi = myreader(0)
        myreader.Close()

        ComboBox9.Items.Clear()

        If NumeroMesi <> 0 Then
            stringasql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=" & ComboBox1.Text & ")"

            objcommand2 = New OleDbCommand(stringasql, objConnection)
            Dim myreader1 As OleDbDataReader = objcommand2.ExecuteReader
            For i = 0 To (NumeroMesi - 1) Step 1
                myreader1.Read()
                ComboBox9.Items.Add(myreader1(0))
            Next i
            myreader1.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessun DDT"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


errore:
        If Err.Number <> 0 Then
            If myreader IsNot Nothing AndAlso Not myreader.IsClosed Then myreader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        Else
        End If


    End Sub
    ''' <summary>
    ''' Uses the same count-then-read pattern as riempimesi to list every note Numero for the chosen
    ''' year and month in ComboBox7. The list follows whatever order the database returns, because
    ''' the query has no ORDER BY.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errore

        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        objCommand.Connection = objConnection

        Dim stringasql As String
        Dim objcommand1, objcommand2 As OleDbCommand
        Dim myreader As OleDbDataReader
        Dim NumeroSettimane As Integer

        ' Both ComboBox1 and ComboBox9 must hold numbers. ComboBox9_SelectedIndexChanged calls
        ' this only when the month text is not Selezionare.
        stringasql = "SELECT count(*) FROM DDT WHERE Anno=" & ComboBox1.Text & " AND Mese=" & ComboBox9.Text & ""

        objcommand1 = New OleDbCommand(stringasql, objConnection)
        myreader = objcommand1.ExecuteReader
        myreader.Read()
        NumeroSettimane = myreader(0)
        myreader.Close()

        ComboBox7.Items.Clear()

        If NumeroSettimane <> 0 Then
            stringasql = "SELECT Numero FROM DDT WHERE Anno=" & ComboBox1.Text & " AND Mese=" & ComboBox9.Text & ""

            objcommand2 = New OleDbCommand(stringasql, objConnection)
            Dim myreader3 As OleDbDataReader = objcommand2.ExecuteReader
            For i = 0 To (NumeroSettimane - 1) Step 1
                myreader3.Read()
                ComboBox7.Items.Add(myreader3(0))
            Next i
            myreader3.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun DDT"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        Else

        End If

    End Sub
    ''' <summary>
    ''' Choosing a month fills the number list, then clears the loaded note.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If

    End Sub

    ''' <summary>
    ''' A selection also raises ComboBox7_TextChanged when the text changes, and both handlers call
    ''' caricadatifattura.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
    End Sub
    ''' <summary>
    ''' Refreshes paging after riempifattura has run. NumeroRighe takes the grid's row count, and
    ''' NumPagine counts pages of 20 rows. The 0.01 keeps an exact multiple from adding a page: 20
    ''' rows give Int(1 + 1 - 0.01) = 1, 21 rows give Int(2.04) = 2, 40 give 2, and 0 rows give
    ''' Int(0.99) = 0. Button6 is enabled after every load, even for an empty grid.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub
End Class
