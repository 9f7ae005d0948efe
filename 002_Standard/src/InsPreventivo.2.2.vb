Imports System.Data.OleDb              'IMPORTO DATA PROVIDER


Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form


    Private Sub numerofattura()     'determino il numero della fattura con sistema incrementale annuo automatico
        On Error GoTo GESTIONE_ERRORI

        Dim VarTesto As String          'variabile contenente il testo della query SQL
        Dim objCommand0, objCommand1 As OleDb.OleDbCommand  'dichiaro un oggetto connessione e dei comandi da impartire
        Dim objDataReader0, objDataReader1 As OleDb.OleDbDataReader         'dichiaro un oggetto per la lettura delle tuple
        Dim Max As Integer              'indica il numero di fiscale immediatamente successivo a quello della fattura meno recente del corrente anno
        Dim ris As Object
        Dim annocorrente As Integer
        Dim AppoggioData = Date.Now
        Dim VarData = AppoggioData.Date

        ' The year comes from the local clock, so numbering restarts at 1 when the calendar year
        ' changes, keyed by the Anno column.
        annocorrente = VarData.Year

        Dim objCommandX As New OleDb.OleDbCommand           'mi serve per fare l'UPDATE delle tabelle di modo a impedire l'inserimento contemporaneo dello stesso cliente da parte di più postazioni
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()       'apro la connessione con il database
        objCommandX.Connection = objConnection          'uso la connessione dell'oggetto che è manipolato in "Principale"

        VarTesto = "SELECT count(*) FROM Preventivi WHERE Anno=" & annocorrente & ""        'creo la query SQL
        objCommand1 = New OleDb.OleDbCommand(VarTesto, objConnection)
        objDataReader1 = objCommand1.ExecuteReader
        objDataReader1.Read()
        ris = objDataReader1.Item(0)
        objDataReader1.Close()
        ' MAX over no rows returns Null, which cannot be assigned to an Integer, so the year's row
        ' count is checked first. With no quotes yet this year, Max stays 0 and the first number
        ' is 1.
        If ris = 0 Then
            Max = ris
        Else
            VarTesto = "SELECT max(numero) FROM Preventivi WHERE Anno=" & annocorrente & ""        'creo la query SQL
            Dim objCommand2 As New OleDb.OleDbCommand(VarTesto, objConnection)
            Dim objDataReader2 As OleDb.OleDbDataReader
            objDataReader2 = objCommand2.ExecuteReader
            objDataReader2.Read()
            Max = objDataReader2.Item(0)
            objDataReader2.Close()
        End If
        ' The next number is one above the highest for the current year. For example, if 57 is the
        ' highest, the box shows 58. Numbers only rise within a year, and gaps left by deleted
        ' quotes are never reused.
        TextBox1.Text = Max + 1

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the program folder, with day, month and year
            ' written without zero padding.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub                    'evita che le istruzioni del blocco GESTIONE_ERRORI vengano eseguite quando non ci sono errori
' Any runtime error in the method jumps here, so the rest of the method is skipped and a message
' is shown and logged once.
GESTIONE_ERRORI:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' The combo is rebuilt from scratch on every call, and the connection is closed at the end.
    ''' </summary>
    Private Sub riempicodici()          'Popola box con il codice del materiale (interno)
        On Error GoTo GESTIONE_ERRORI
        Dim OjbDataReader As OleDb.OleDbDataReader                  'oggetto per leggere le tuple
        Dim VarTesto As String
        Dim objCommand1, objCommand2 As OleDb.OleDbCommand          'comando SQL da impartire al provider
        Dim LenCLIENTE As Integer, Count As Integer             'numero x contatore per i cicli FOR ... NEXT

        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()       'apro la connessione con il database

        'eseguo un count(*) per sapere se generare o no il dataset
        VarTesto = "SELECT count(*) FROM Materiale"     'creo la query SQL
        objCommand1 = New OleDb.OleDbCommand(VarTesto, objConnection)
        OjbDataReader = objCommand1.ExecuteReader       'faccio la read del mio oggetto di tipo connessione e del mio comando prepararato sopra
        OjbDataReader.Read()
        LenCLIENTE = OjbDataReader.Item(0)          'inserisco il risultato della query nella variabile numerico LenNote
        OjbDataReader.Close()

        'eseguo un SELECT se la mia count(*) ha ritornato un valore positivo
        If LenCLIENTE > 0 Then
            VarTesto = "SELECT CodInterno FROM Materiale"     'creo la query SQL
            objCommand2 = New OleDb.OleDbCommand(VarTesto, objConnection)
            OjbDataReader = objCommand2.ExecuteReader       'faccio la read del mio oggetto di tipo connessione e del mio comando prepararato sopra

            ' The loop reads exactly as many rows as the earlier count returned. Rows are added in
            ' the order the database gives them, since there is no ORDER BY.
            For Count = 0 To LenCLIENTE - 1
                If Not OjbDataReader.Read() Then Exit For
                ComboBox5.Items.Add(OjbDataReader.Item(0))
            Next
            OjbDataReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()        ' chiudo la connessione con il database

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub                    'evita che le istruzioni del blocco GESTIONE_ERRORI vengano eseguite quando non ci sono errori
GESTIONE_ERRORI:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Items are appended without clearing first, so each call adds the four rates again, in the
    ''' order IVA1 to IVA4.
    ''' </summary>
    Private Sub riempiiva()         'Popola le aliquote IVA che sono state censite nelle impostazioni sqìtto "Principale"
        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)
    End Sub

    ''' <summary>
    ''' The combo and CLIENTE are rebuilt together, and the connection is closed at the end.
    ''' </summary>
    Private Sub riempicomboclienti()    'popola il combobox con la ragione sociale dei clienti in anagrafica
        On Error GoTo GESTIONE_ERRORI
        Dim OjbDataReader As OleDb.OleDbDataReader                  'oggetto per leggere le tuple
        Dim VarTesto As String
        Dim objCommand1, objCommand2 As OleDb.OleDbCommand          'comando SQL da impartire al provider
        Dim LenCLIENTE As Integer, Count As Integer             'numero x contatore per i cicli FOR ... NEXT

        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()       'apro la connessione con il database

        'eseguo un count(*) per sapere se generare o no il dataset
        VarTesto = "SELECT count(*) FROM Anagrafica"     'creo la query SQL
        objCommand1 = New OleDb.OleDbCommand(VarTesto, objConnection)
        OjbDataReader = objCommand1.ExecuteReader       'faccio la read del mio oggetto di tipo connessione e del mio comando prepararato sopra
        OjbDataReader.Read()
        LenCLIENTE = OjbDataReader.Item(0)          'inserisco il risultato della query nella variabile numerico LenNote
        OjbDataReader.Close()

        'eseguo un SELECT se la mia count(*) ha ritornato un valore positivo
        If LenCLIENTE > 0 Then
            ' The ORDER BY sets both the display order and the index order of CLIENTE.
            VarTesto = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"     'creo la query SQL
            objCommand2 = New OleDb.OleDbCommand(VarTesto, objConnection)
            OjbDataReader = objCommand2.ExecuteReader       'faccio la read del mio oggetto di tipo connessione e del mio comando prepararato sopra
            ReDim CLIENTE(LenCLIENTE - 1)
            For Count = 0 To LenCLIENTE - 1
                OjbDataReader.Read()
                ' Customers with a company name show as "RagioneSociale (Cognome Nome)". Those
                ' without one show only "Cognome Nome".
                If OjbDataReader.Item(1).ToString <> "" Then
                    ComboBox1.Items.Add(OjbDataReader.Item(1) & " (" & OjbDataReader.Item(2) & " " & OjbDataReader.Item(3) & ")")
                Else
                    ComboBox1.Items.Add(OjbDataReader.Item(2) & " " & OjbDataReader.Item(3))
                End If
                ' CLIENTE(i) holds the ID of the customer shown at ComboBox1 item i. Both are
                ' filled in the same loop and the same sort order, so the mapping stays aligned.
                CLIENTE(Count) = OjbDataReader.Item(0)
            Next
            OjbDataReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()        ' chiudo la connessione con il database

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub                    'evita che le istruzioni del blocco GESTIONE_ERRORI vengano eseguite quando non ci sono errori
GESTIONE_ERRORI:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If Not OjbDataReader Is Nothing AndAlso Not OjbDataReader.IsClosed Then OjbDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Fills the customer boxes and decides whether the customer is a company or a private person.
    ''' </summary>
    Private Sub riempidaticlienti()     'Popola i dati del cliente nelle caselle "TextBox..."
        On Error GoTo GESTIONE_ERRORI

        Dim VarTesto As String          'variabile contenente il testo della query SQL
        Dim objCommand0 As OleDb.OleDbCommand           'dichiaro un oggetto connessione e dei comandi da impartire
        Dim objDataReader As OleDb.OleDbDataReader          'dichiaro un oggetto per la lettura delle tuple

        If ComboBox1.SelectedIndex < 0 Then Exit Sub

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()       'apro la connessione con il database

        ' The selected combo index is turned into a customer ID through CLIENTE. This needs a
        ' customer to be selected and the two lists to be filled together by riempicomboclienti.
        VarTesto = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""        'creo la query SQL
        objCommand0 = New OleDb.OleDbCommand(VarTesto, objConnection)
        objDataReader = objCommand0.ExecuteReader
        objDataReader.Read()

        ' SELECT * returns the fields by position, so changing the column order of Anagrafica
        ' changes what lands in each box.
        TextBox20.Text = objDataReader.Item(1).ToString
        TextBox19.Text = objDataReader.Item(2).ToString
        TextBox21.Text = objDataReader.Item(3).ToString
        TextBox3.Text = objDataReader.Item(7).ToString
        TextBox4.Text = objDataReader.Item(8).ToString
        TextBox5.Text = objDataReader.Item(9).ToString
        TextBox7.Text = objDataReader.Item(10).ToString
        TextBox18.Text = objDataReader.Item(11).ToString
        TextBox8.Text = objDataReader.Item(17).ToString
        TextBox9.Text = objDataReader.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = objDataReader.Item(31).ToString

        objDataReader.Close()

        ' When all three fields are filled, the customer could be either kind, so the radio
        ' buttons are shown for the user to choose.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            'lo faccio diventare un'azienda
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            'lo faccio diventare un persona fisica
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()        ' chiudo la connessione con il database

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub                    'evita che le istruzioni del blocco GESTIONE_ERRORI vengano eseguite quando non ci sono errori
GESTIONE_ERRORI:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' The quote number is recomputed just before the preview, so it reflects quotes saved by
        ' other stations since the form opened.
        numerofattura()
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages hold 20 rows. Subtracting 0.01 keeps exact multiples of 20 from adding an
            ' extra page. For example, 20 rows gives Int(1.99) = 1 page, 21 rows gives Int(2.04) =
            ' 2 pages, and 40 rows gives Int(2.99) = 2 pages.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If
        ' A new preview dialog is created on each click, and the same PrintDocument1 is attached
        ' to it.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty setting in Principale leaves the document on the default printer.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Typed keys are discarded, so the VAT rate can only be picked from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Typed keys are discarded, so only list entries can be chosen.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        ' The second button is enabled only when the grid has rows and ComboBox4 has text.
        ' Changing the customer does not bypass this check.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Reloads the customer data, so a customer must already be selected in ComboBox1.
        riempidaticlienti()
    End Sub


End Class
