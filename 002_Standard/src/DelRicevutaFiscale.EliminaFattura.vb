' Lets the user pick a stored receipt by year and month, view its lines and totals, remove single
' lines from the grid, and delete the whole stored receipt from an OleDb database. DataGridView1
' holds the lines, DataGridView2 keeps four per-rate total rows and DataGridView3 one row of grand
' totals, and line removal keeps these in step. Choosing a year in ComboBox1 fills the month list
' through riempimesi and clears the shown document, and Button6 then deletes the receipt
' identified by the number in ComboBox7 and the year in ComboBox1. Every method that queries opens
' the shared objConnection if it is closed and closes it before leaving. Most methods send
' failures to one handler pattern that shows a message and appends a line to Error.log in the
' startup folder.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    'connessione

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These controls are declared WithEvents so Handles clauses can bind to them, and most of
    ''' these text boxes are blanked by cancelladaticliente.
    ''' </summary>
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    '***************GRIGLIA****************************
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        'evento che gestisce il fatto del click destro per eliminare una riga nella griglia
        On Error GoTo errore
        ' Only a right click on a grid that has rows starts the removal, and any other click still
        ' reaches controlloartiva below.
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            Dim Y As MsgBoxResult
            Y = MsgBox("Eliminare la riga selezionata? " & Chr(13) & Chr(10) & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo)
            'CHIEDE CONFERMA,VERIFICA E STABILISCE SE ELIMINARE O MENO LA RIGA
            If Y = vbYes Then
                Dim aliquotaeliminazione As Integer
                Dim riga As Integer
                riga = 0
                Dim SEMPRE As String
                ' Column 6 holds the rate as text and picks which of the four DataGridView2 rows
                ' gets reduced; text other than the four listed leaves riga at 0, so the amounts
                ' come off the first row.
                SEMPRE = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                If SEMPRE = "Esente" Then
                    riga = 0
                    aliquotaeliminazione = 0
                ElseIf SEMPRE = "4" Then
                    riga = 1
                    aliquotaeliminazione = 4
                ElseIf SEMPRE = "10" Then
                    riga = 2
                    aliquotaeliminazione = 10
                ElseIf SEMPRE = "20" Then
                    riga = 3
                    aliquotaeliminazione = 20
                End If
                'DECORE SE LA RIGA DA ELIMINARE HA ALIQUOTA 0 1 2 OPPURE 3
                DataGridView2.Rows(riga).Cells(0).Value = DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(riga).Cells(3).Value = DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value
                'SOTTRAE I NUOVI TOTALI, DOPO LA CANCELLAZIONE, NELLA RIGA CORRISPONDENTE ALL' ALIQUOTA ALLA QUALE APPARTIENE LA RIGA TOLTA
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value
                'TOGLIE IL VALORE DELLA RIGA ELIMINATA PER OTTNERE DAIT AGGIORNATI
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' ELIMINA LA RIGA
                If DataGridView1.Rows.Count = 0 Then
                    ' Removing the last line resets every total to the "0,00" text instead of
                    ' trusting the running subtractions to land on exactly zero.
                    Dim contatore As Integer
                    For contatore = 0 To 3
                        DataGridView2.Rows(contatore).Cells(0).Value = "0,00"
                        DataGridView2.Rows(contatore).Cells(2).Value = "0,00"
                        DataGridView2.Rows(contatore).Cells(3).Value = "0,00"
                    Next
                    'RIPULISCE TUTTA LA GRIGLIA
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    'AZZERA LA GRIGLIA TOTALI
                    Button6.Enabled = False
                    ' IMPEDISCE IL SALVATAGGIO DI UNA FATTURA SENZA ALCUNA RIGA
                End If
            End If
            '**********UTILIZZATO PER SAPERE QUALE LINEA SARA MODIFICATA NELLA GRIGLIA TOTALI**************
        Else
        End If
        ' This runs after every mouse-down, whether or not a line was removed, so the controls
        ' tied to column 6 reflect the grid as it now stands.
        controlloartiva()
errore:
        ' On success execution falls through into this label with Err.Number 0 and just leaves; on
        ' error it shows the number and appends day/month/year, hour:minute without zero padding
        ' (09:05 becomes 9:5) and the description to Error.log.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The first line whose column 6 is "0" sets ARTIVA to 1, shows ComboBox6 locked together with
    ''' TextBox13 and both labels, and exits at once, while each other line sets the hidden state.
    ''' As a result, any "0" line wins; with no such line the hidden state stays; with an empty grid
    ''' nothing is changed.
    ''' </summary>
    Private Sub controlloartiva()
        Dim g As Integer
        For g = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(g).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Asks first, so one click cannot wipe the lines by accident.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        'cancella tutta la fattura, cioe tutte le righe
        Dim a = MsgBox("Cancellare tutte le righe della ricevuta fiscale?", vbYesNo)
        If a = vbYes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' This clears only the form, not the database: it empties the line grid, zeroes the four rate
    ''' rows and the grand totals, and blanks TextBox23 and the client fields. It needs
    ''' DataGridView2 to have at least four rows, otherwise the error goes to the handler.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo errore
        DataGridView1.Rows.Clear()
        Dim contatore As Integer
        For contatore = 0 To 3
            DataGridView2.Rows(contatore).Cells(0).Value = "0,00"
            DataGridView2.Rows(contatore).Cells(2).Value = "0,00"
            DataGridView2.Rows(contatore).Cells(3).Value = "0,00"
            'cancella la griglia con tutti i dati inseriti,sia la costruzione del documento che il calcolo dei list
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Blanks ComboBox8 and eleven text boxes; TextBox23 is blanked by cancellafattura itself.
    ''' </summary>
    Private Sub cancelladaticliente()
        'cancella tutti i dati del cliente, acquisiti dall'intestazione fattura
        ComboBox8.Text = ""
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
    End Sub
    ''' <summary>
    ''' Swallowing every key means ComboBox4 can change only by picking from its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled, otherwise it is
        ' disabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
            'attiva il pulsante di salvataggio
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        'finestra di stampa
        PrintDialog1 = New PrintDialog
        ' A new dialog is created on each click and shown modally.
        PrintDialog1.ShowDialog()
        'apre la piccola form di dialogo per la stampante
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Fills TextBox11 and TextBox12 with columns 1 and 5 of the Materiale row whose CodInterno
        ' matches the selected text, using a parameter instead of pasting the text into the SQL.
        On Error GoTo errore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '*************INSERIMENTO RIGA NEL DATAGRID DI DETTAGLIO DOCUMENTO************************************
        Dim STRINGA As String
        STRINGA = (ComboBox5.Text)
        'seleziona nella combobo5 il cod
        Dim Ricerca5Code As String
        Ricerca5Code = "SELECT * FROM Materiale WHERE CodInterno=?"
        'cerca il codice selezionato nella tabella Materiale e lo porta all interno di tutte le textbox che li identificano
        Dim objCmdSelect5code As New OleDbCommand(Ricerca5Code, objConnection)
        objCmdSelect5code.Parameters.AddWithValue("@CodInterno", STRINGA)
        Dim objDR5MYCODE As OleDbDataReader
        objDR5MYCODE = objCmdSelect5code.ExecuteReader
        ' Only the first matching row is read; if none matches, reading column 1 raises an error
        ' that goes to the handler.
        objDR5MYCODE.Read()
        TextBox11.Text = objDR5MYCODE(1).ToString
        TextBox12.Text = objDR5MYCODE(5).ToString
        objDR5MYCODE.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        ' The reader and connection are closed here on both paths, since an error can jump past
        ' the closes above.
        If Not objDR5MYCODE Is Nothing Then objDR5MYCODE.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The answer only decides whether the deletion runs; either way ComboBox7, ComboBox9 and
    ''' Button6 are disabled afterwards, so a new selection is needed before another delete.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        'elimina TUTTA LA RICEVUTA FISCALE selezionata, cioe quella che si sta visualizzando  
        Dim a = MsgBox("Eliminare la Ricevuta Fiscale N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", vbYesNo)
        If a = vbYes Then
            eliminafattura()
            riempicombofatture()
            'richiama la sub per il ricricamento delle combobox
        End If
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        'bloccala select delle combo
        Button6.Enabled = False
        'bloc pulsante
    End Sub
    ''' <summary>
    ''' Deletes one stored receipt and everything tied to its ID, then writes an entry to
    ''' Operazioni. The statements run one by one with no transaction, so an error part way stops
    ''' the sequence and leaves the earlier deletions done.
    ''' </summary>
    Private Sub eliminafattura()
        'sub che elimina la fattura selezionata
        Dim comandoqry As New OleDbCommand
        On Error GoTo errore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comandoqry.Connection = objConnection
        'attraverso la connessione si collega all'access
        Dim Query2, Query3, Query4 As OleDb.OleDbCommand
        Dim RisultatoScalare1, RisultatoScalare2 As OleDbDataAdapter
        Dim STRINGA1 As String
        Dim ddata As DateTime = DateTime.Now.Date()
        ' ddata=data di oggi date() reperisce solo la data, time() reperisce solo l' ora
        Dim dgiorno As Integer = ddata.Day ' dgiorno = giorno di oggi
        Dim dmese As Integer = ddata.Month ' dmese =mese di oggi
        Dim danno As Integer = ddata.Year ' danno= anno di oggi
        Dim RICERCABLOCCA, RECFATTURA As String
        ' CInt on the combo texts raises an error for non-numeric text, which goes to the handler
        ' before anything is deleted.
        RICERCABLOCCA = "SELECT count(*) FROM RicevuteFiscali WHERE Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ""
        Dim OBJblocca As New OleDbCommand(RICERCABLOCCA, objConnection)
        Dim objDR5blocca As OleDbDataReader
        objDR5blocca = OBJblocca.ExecuteReader
        objDR5blocca.Read()
        Dim bloccacod As Object
        bloccacod = objDR5blocca(0)
        objDR5blocca.Close()
        If bloccacod > 0 Then
            '***********PER PRENDERE L ID DELLA RICEVUTA FISCALE************
            RECFATTURA = "SELECT ID FROM RicevuteFiscali WHERE Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ""
            Dim ricefattura As New OleDbCommand(RECFATTURA, objConnection)
            Dim bbloccacod As OleDbDataReader
            bbloccacod = ricefattura.ExecuteReader
            bbloccacod.Read()
            Dim rservizio As Integer
            rservizio = bbloccacod(0)
            bbloccacod.Close()
            '*** elimina corpo fattura
            STRINGA1 = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & rservizio & ""
            Query3 = New OleDb.OleDbCommand(STRINGA1, objConnection)
            RisultatoScalare1 = Query3.ExecuteScalar
            '*** elimina testata fattura
            STRINGA1 = "DELETE FROM RicevuteFiscali WHERE ID=" & rservizio & ""
            Dim Query7 As New OleDb.OleDbCommand(STRINGA1, objConnection)
            Dim RisultatoScalare7 As OleDbDataAdapter
            RisultatoScalare7 = Query7.ExecuteScalar
            ' The document's client, header and VAT rates go with it.
            For Each tabella As String In {"ClienteRicevutaFiscale WHERE Fattura", "IntestazioneRicevutaFiscale WHERE Fattura", "IvaRicFisc WHERE IDFattura", "Table03RF WHERE Codice"}
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", rservizio)
            Next
            '*****cervca e cancella eventuali dati in cashflow**************************************************
            Dim RICERCACASHFLOW As String
            ' Table01 stores the ID as text in CampoA7, so the ID is compared within quotes; the
            ' DELETE runs only when the count finds rows.
            RICERCACASHFLOW = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & rservizio & "'"
            Dim Objcashfolw As New OleDbCommand(RICERCACASHFLOW, objConnection)
            Dim objDRCASHFLOW As OleDbDataReader
            objDRCASHFLOW = Objcashfolw.ExecuteReader
            objDRCASHFLOW.Read()
            Dim CFLOW5 As Integer
            CFLOW5 = objDRCASHFLOW(0)
            objDRCASHFLOW.Close()
            If CFLOW5 > 0 Then
                STRINGA1 = "DELETE FROM Table01 WHERE CampoA7='" & rservizio & "'"
                Dim Query1c990 As New OleDb.OleDbCommand(STRINGA1, objConnection)
                Dim RisultatoScalare91 As OleDbDataAdapter
                RisultatoScalare91 = Query1c990.ExecuteScalar
            End If
            ' The connection is closed and reopened before the log insert, so the entry is written
            ' with its own connection open.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' ************** LOG FILING *************************
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim descrizione29 As String
            descrizione29 = (Principale.TextBox6.Text)
            Dim StringLOG14 As String
            StringLOG14 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
            Dim Query1c990c14 As New OleDb.OleDbCommand(StringLOG14, objConnection)
            ' The date goes in as text and the time as hour:minute without padding, so 09:05 is
            ' stored as 9:5; the user comes from TextBox6 on the Principale form.
            Query1c990c14.Parameters.AddWithValue("@Data", CStr(Now.Date))
            Query1c990c14.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
            Query1c990c14.Parameters.AddWithValue("@Testo", "Eliminata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            Query1c990c14.Parameters.AddWithValue("@Utente", descrizione29)
            Dim RisultatoScalare91c14 As OleDbDataAdapter
            RisultatoScalare91c14 = Query1c990c14.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Ricevuta Fiscale eliminata", vbOKOnly)
        Else
            ' Reached when no receipt matches the number and year, so nothing is deleted and
            ' nothing is logged.
            MsgBox("Nessun dato da eliminare", 48)
        End If
errore:
        ' The connection is closed here because an error can jump past the closes inside the
        ' delete branch.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
    Private Sub TextBox15_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' qui ci va il tasto per l aliquota
        If Not IsNumeric(e.KeyChar) And (Not Asc(e.KeyChar) = 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears the "0,00" placeholder so the user types into an empty box; any other
        ' content is kept.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub
    Private Sub TextBox16_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And (Not Asc(e.KeyChar) = 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
        ' qui ci va il tasto per l aliquota
    End Sub
    Private Sub TextBox16_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And (Not Asc(e.KeyChar) = 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
        ' qui ci va il tasto per l aliquota
    End Sub
    Private Sub TextBox17_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub
    Private Sub ComboBox1_KeyPress1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Blocking typing keeps ComboBox1 limited to the years in its list and its two prompt
        ' texts.
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' A real year fills the month list, empties and locks ComboBox7 until a month is chosen,
        ' and clears the shown document. The "no receipts" text locks ComboBox9, ComboBox7 and
        ' ComboBox8, and the "select a year" prompt changes nothing.
        If ComboBox1.Text <> ("Selezionare un Anno.") And ComboBox1.Text <> ("Nessuna ricevuta fiscale emessa") Then
            ComboBox9.Enabled = True
            'riempie le combobox solo se ha un documento per inventare da zero
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        Else
            If ComboBox1.Text = ("Nessuna ricevuta fiscale emessa") Then
                ComboBox9.Enabled = False
                ComboBox7.Enabled = False
                ComboBox8.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox9 with the distinct months found in RicevuteFiscali for the year in ComboBox1.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errore
        Dim comandoqry As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comandoqry.Connection = objConnection
        'attraverso la connessione si collega all'access
        Dim conta3 As Integer
        ' The distinct months are counted first, and that count sets how many rows the loop below
        ' reads.
        Dim RICERCAUTENTE As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=" & CInt(ComboBox1.Text) & ")"
        Dim objCmdSelect2 As New OleDbCommand(RICERCAUTENTE, objConnection)
        Dim objDR1 As OleDbDataReader
        objDR1 = objCmdSelect2.ExecuteReader
        objDR1.Read()
        conta3 = objDR1(0)
        objDR1.Close()
        ' Old items are removed even when the new year has no months, so a previous year's months
        ' never linger.
        ComboBox9.Items.Clear()
        If conta3 <> 0 Then
            Dim ricerca1 As String
            ricerca1 = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=" & CInt(ComboBox1.Text) & ")"
            Dim comando1 As New OleDbCommand(ricerca1, objConnection)
            Dim leggi1 As OleDbDataReader
            leggi1 = comando1.ExecuteReader
            ' Exactly conta3 rows are read, one item per distinct month; for a year with receipts
            ' in months 3 and 7, conta3 is 2 and two items are added.
            For n As Integer = 0 To conta3 - 1
                leggi1.Read()
                ComboBox9.Items.Add(leggi1(0))
            Next
            leggi1.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' With no months the combo shows a message as its text and stays disabled, so no month
            ' can be picked.
            ComboBox9.Text = "Nessuna Ricevuta Fiscale"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
End Class
