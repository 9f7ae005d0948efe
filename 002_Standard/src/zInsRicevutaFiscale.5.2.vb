Imports MySql.Data.MySqlClient
Imports System.IO
''' <summary>
''' Questa maschera si occupa dell'inserimento delle Ricevute Fiscali, cioè le stempate e GD
''' e si occupa anche dello scarico di questi in Magazzino.
''' </summary>
''' <remarks></remarks>
Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    '''
    ''' Dichiarazioni per DB
    ''' 

    'Con il tasto destro del mouse elimina la riga selezionata e aggiorna i totali per aliquota IVA
    'e il totale generale.
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo gestione
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim Aliquota As Integer
                Dim indice As Integer = 0
                ' The row's cells are read by position: 5, 7 and 8 feed DataGridView2 cells 0, 2
                ' and 3, and cells 7 and 8 also feed the DataGridView3 totals.
                Dim SelIVA As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                ' The rate is matched as text, so cell 6 must hold exactly the same string as one
                ' of Principale.IVA1 to IVA4. If none match, indice stays 0 and the first rate row
                ' is the one reduced.
                If SelIVA = Principale.IVA1.Text Then
                    indice = 0
                    Aliquota = CType(Principale.IVA1.Text, Integer)
                ElseIf SelIVA = Principale.IVA2.Text Then
                    indice = 1
                    Aliquota = CType(Principale.IVA2.Text, Integer)
                ElseIf SelIVA = Principale.IVA3.Text Then
                    indice = 2
                    Aliquota = CType(Principale.IVA3.Text, Integer)
                ElseIf SelIVA = Principale.IVA4.Text Then
                    indice = 3
                    Aliquota = CType(Principale.IVA4.Text, Integer)
                End If
                ' The per-rate and grand totals are reduced before RemoveAt, because the amounts
                ' are read from the row that is about to go. For example, a per-rate total of
                ' 122.00 minus a row of 24.40 gives 97.60, rounded to two decimals away from zero.
                DataGridView2.Rows(indice).Cells(0).Value = Math.Round(DataGridView2.Rows(indice).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(indice).Cells(2).Value = Math.Round(DataGridView2.Rows(indice).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(indice).Cells(3).Value = Math.Round(DataGridView2.Rows(indice).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once the last row is gone, every total is set back to the text "0,00", and
                ' Button6 is disabled so an empty receipt cannot be issued.
                If DataGridView1.Rows.Count = 0 Then
                    Dim i As Integer = 0
                    Do
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                        i = i + 1
                    Loop Until i = 4
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            Button10.Visible = False
        End If
        ' This runs on every mouse button and on a cancelled prompt too, not only after a
        ' deletion.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
        If Err.Number <> 0 Then GoTo gestione
        Exit Sub
gestione:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        'Scive errore su file di log
        Dim logFile As String
        ' Errors are appended to Error.log in the startup folder, one line each with the
        ' day/month/year, hour:minute and the form name.
        logFile = Application.StartupPath & "\Error.log"
        File.AppendAllText(logFile, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Procedura che controlla se nella lista articoli selezionati ne è presente uno che è sprovvisto di 
    ''' IVA, se questo è presente allora la procedura attiva la ComboBox che permette di selezionare
    ''' l'aliquota IVA da applicare all'articolo che si sta inserendo nella fattura.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub controlloartiva()
        Dim i As Integer = 0
        ' The loop stops at the first row whose rate is "0", leaving ARTIVA at 1. Otherwise the
        ' last row leaves it at 0. With no rows ARTIVA is 0 and the controls are hidden.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        Do Until i > DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Do
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Funzione del pulsante che, previa conferma, elimina tutti gli articoli della Ricevuta Fiscale.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'Cancella tutte le righe della griglia e resetta i campi
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellatutto()
        End If
    End Sub
    ''' <summary>
    ''' Funzione che elimina tutti gli articoli, azzera i totali e cancella i dati del cliente.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        Dim i As Integer = 0
        ' The loop assumes DataGridView2 has exactly four rows, one per rate IVA1 to IVA4, and
        ' sets each back to "0,00".
        Do
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
            i = i + 1
        Loop Until i = 4
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' Customer fields are cleared as well, so this serves both the clear-all button and the
        ' reset after issuing.
        cancelladaticliente()
        Button10.Visible = False
    End Sub
    ''' <summary>
    ''' Funzione che svuota i campi con i dati del cliente.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox22.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
    End Sub
    ''' <summary>
    ''' Funzione che blocca la scrittura all'interno della ComboBox4.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Typed characters are discarded, so a value can only come from the list.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Funzione che abilita il pulsante che emette la Ricevuta Fiscale soltanto se
    ''' i pulsanti Button3 e Button5 sono entrambi abilitati.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Issuing is allowed only while Button3 and Button5 are both enabled. This is re-evaluated
        ' only when the ComboBox4 selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Funzione che fa apparire una finestra di dialogo usata per stampare
    ''' questo documento
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is made on each click, so settings chosen the previous time are not kept.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Funzione che permette di reperire le informazioni descrittorie di un articolo al momento della
    ''' selezione di quest'ultimo da parte dell'utente all'interno della ComboBox5 e scrive i dati
    ''' dell'articolo nelle rispettive TextBox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo gestione
        ' The connection is opened only when closed and is closed again before the normal exit.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim combo5 As String = ComboBox5.Text
        Dim sqlCommand As String
        sqlCommand = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Dim command As MySqlCommand = New MySqlCommand(sqlCommand, objConnection)
        command.Parameters.AddWithValue("@CodInterno", combo5)
        Dim reader As MySqlDataReader
        reader = command.ExecuteReader()
        ' If no row matches CodInterno, reading reader(1) raises an error and control passes to
        ' gestione.
        reader.Read()
        ' The columns are read by position, so the description and the other value depend on the
        ' column order of Materiale.
        TextBox11.Text = reader(1).ToString
        TextBox12.Text = reader(3).ToString
        reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then GoTo gestione
        Exit Sub
gestione:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        'Scive errore su file di log
        Dim logFile As String
        logFile = Application.StartupPath & "\Error.log"
        File.AppendAllText(logFile, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Funzione chiamata dal bottone Emetti Fattura che controlla se l'utente hà inserito almeno un articolo nella lista degli
    ''' articoli da inserire nella fattura, e che controlla che se l'utente hà inserito almeno il nome e il cognome oppure
    ''' la ragione sociale di un cliente e che sia stato inseredato anche un cliente dalla ComboBox che contiene i clienti
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Immediata is set to 1 before the data check, so it is 1 even when issuing is refused.
        Immediata = 1
        ' And binds tighter than Or in VB, so the name check passes with TextBox20 alone or with
        ' both TextBox19 and TextBox21. Rows and ComboBox4 are required in either case.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            ' Clearing comes after printing, so the form still holds the receipt data while
            ' richiedistampa runs. The customer list and the receipt number are refreshed last for
            ' the next receipt.
            Call emettifattura()
            MsgBox("Rivevuta Fiscale emessa")
            Call richiedistampa()
            Call cancellatutto()
            Call riempicomboclienti()
            Call numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere la Rivevuta Fiscale!!!", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Funzione che controlla se nella tabella dei dati per le fatture sono presenti i dati socetari
    ''' necessari per l'intestazione. Se questi dati non sono presenti all'interno del DB, l'utente viene avvertito e 
    ''' può essere mandato verso la finestra di inserimento dati socetari
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub controlloDS()
        On Error GoTo gestione
        Dim myQuery As MySqlCommand
        Dim sqlCommand
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim valore
        myQuery = New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        myQuery.Connection = objConnection
        ' Only the row count matters here: any row in DatiFatture counts as the company details
        ' being present.
        sqlCommand = "SELECT count(*) FROM DatiFatture"
        command = New MySqlCommand(sqlCommand, objConnection)
        reader = command.ExecuteReader()
        reader.Read()
        valore = reader(0)
        reader.Close()
        ' Both answers close this form. Yes also opens DatiFatt as an MDI child of Principale.
        If valore = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere Ricevute Fiscali è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If
        ' This runs after Me.Close as well, so the connection is closed in every branch that
        ' reaches it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then GoTo gestione
        Exit Sub
gestione:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        'Scive errore su file di log
        Dim logFile As String
        logFile = Application.StartupPath & "\Error.log"
        File.AppendAllText(logFile, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
End Class
