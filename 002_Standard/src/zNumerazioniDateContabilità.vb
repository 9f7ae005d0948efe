' Lets the user browse invoices ("Fatture") or delivery notes ("DDT") in a MySQL database and
' change the number, day, month and, for invoices, the series letter of one record. A radio button
' picks the table and its customer-header table, and ricerca fills the grid using the optional
' year and series filters. A grid click copies the chosen row into the edit boxes and the "M"
' fields, and Button1 runs controllovalori (format checks plus two duplicate queries) before
' modifica writes the UPDATE and the grid is reloaded. Each routine opens the connection it needs
' if it is closed and closes it afterwards; ricerca can also insert placeholder header rows.
Imports System.Math
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Data.Sql
Imports System.Data.SqlClient

Public Class zNumerazioniDateContabilità

    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False") 'LOCALE
    ''' <summary>
    ''' Three connections built from the same settings: ricerca keeps a reader open on
    ''' objConnectionbis while it runs the per-row header queries on objConnectiontris, and a
    ''' MySqlConnection allows only one open reader at a time.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")    'REMOTO
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")    'REMOTO
    Dim objConnectiontris As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")    'REMOTO
    ''' <summary>
    ''' Table name concatenated into every query, set by the radio handlers to "Fatture" or "DDT";
    ''' ClienteDocumento names the matching header table, whose rows are linked through its Fattura
    ''' column to the document ID.
    ''' </summary>
    Dim Documento As String = ""
    Dim ClienteDocumento As String = ""

    ''' <summary>
    ''' Values of the selected row captured on cell click, used only in the confirmation text; IDM
    ''' is the selected record's ID, where 0 means nothing is selected, and it is reset whenever the
    ''' document type changes so a row from the other table can't be edited.
    ''' </summary>
    Dim MeseM As String = "" : Dim AnnoM As String = "" : Dim GiornoM As String = "" : Dim NumeroM As String = "" : Dim NumerazioneM As String = "" : Dim IDM As Integer = 0
    Private Sub zNumerazioniDateContabilità_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub zNumerazioniDateContabilità_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Module visibility and the series list are set before the year, and in demo mode the
        ' number box is locked so only the date can change.
        controllomoduloPLUS()
        riempicombonumerazione()
        NumericUpDown1.Value = Date.Today.Year

        If Principale.TextBoxDEMO.Text = "1" Then
            TextBox4.Enabled = False
        Else
            TextBox4.Enabled = True
        End If
    End Sub

    Private Sub riempicombonumerazione()
        ComboBox7.Items.Clear()
        ' The blank first entry makes " " the default series, the same value controllovalori
        ' stores for an empty series.
        ComboBox7.Items.Add(" ")
        ComboBox7.Items.Add("A")
        ComboBox7.Items.Add("B")
        ComboBox7.Items.Add("C")
        ComboBox7.Items.Add("D")
        ComboBox7.SelectedIndex = 0
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ricerca()
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            Documento = "Fatture"
            IDM = 0
            ClienteDocumento = "ClienteFattura"
            ' The Visible check stops a query from running while the form is not yet shown, for
            ' example when Checked is set during initialization.
            If Me.Visible = True Then
                ricerca()
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            Documento = "DDT"
            IDM = 0
            ClienteDocumento = "ClienteDDT"
            If Me.Visible = True Then
                ricerca()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid: counts the matching rows, then reads exactly that many, and for each one
    ''' looks up or creates its customer header on a second connection.
    ''' </summary>
    Public Sub ricerca()
        DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Anno As String
        ' An unused filter becomes the literal 1, so with both boxes off the condition reads
        ' "WHERE 1 AND 1" and matches every row.
        If CheckBox1.Checked = True Then
            Anno = " ANNO=" & NumericUpDown1.Value
        Else
            Anno = ("1")
        End If
        Dim Numerazionef As String
        ' The series filter applies only to invoices; delivery notes are never filtered by series.
        If CheckBox2.Checked = True And RadioButton1.Checked = True Then
            Numerazionef = " Numerazione=@Numerazione"
        Else
            Numerazionef = ("1")
        End If



        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim queryContaFATTURE = "SELECT Count(*) FROM " & Documento & " WHERE " & Anno & " AND " & Numerazionef     'CONTA 
        Dim cmdContaFatture = New MySqlCommand(queryContaFATTURE, objConnectionbis)
        cmdContaFatture.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        Dim datareaderContaFatture As MySqlDataReader = cmdContaFatture.ExecuteReader
        datareaderContaFatture.Read()
        Dim numfatture As Integer = datareaderContaFatture(0)
        datareaderContaFatture.Close()
        If numfatture = 0 Then
        Else
            Dim QueryFATTURE = "SELECT * FROM " & Documento & " WHERE " & Anno & " AND " & Numerazionef & " ORDER BY Anno DESC,Numero DESC" 'SELEZIONO 
            Dim cmdFatture = New MySqlCommand(QueryFATTURE, objConnectionbis)
            cmdFatture.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
            Dim datareaderf As MySqlDataReader = cmdFatture.ExecuteReader
            ' Grid columns are ID, year, month, day, number, series and customer, taken from
            ' reader columns 0, 4, 3, 2, 1 and 10; the cell-click handler depends on this order.
            For i = 0 To numfatture - 1
                datareaderf.Read()
                DataGridView4.Rows.Add(1)
                DataGridView4.Rows(i).Cells(0).Value = datareaderf(0).ToString
                DataGridView4.Rows(i).Cells(1).Value = datareaderf(4).ToString
                DataGridView4.Rows(i).Cells(2).Value = datareaderf(3).ToString
                DataGridView4.Rows(i).Cells(3).Value = datareaderf(2).ToString
                DataGridView4.Rows(i).Cells(4).Value = datareaderf(1).ToString

                '********************************Serve x leggere dati intestazione

                If RadioButton2.Checked = False Then
                    ' Only invoices have a series in column 10; delivery-note rows get a blank
                    ' series.
                    DataGridView4.Rows(i).Cells(5).Value = datareaderf(10).ToString
                Else
                    DataGridView4.Rows(i).Cells(5).Value = ""
                End If
                If objConnectiontris.State = ConnectionState.Closed Then
                    objConnectiontris.Open()
                End If
                ' The document ID is concatenated straight into the query; a count is taken first
                ' so the header row is read only if one exists.
                Dim QueryCliente = "SELECT count(*) FROM " & ClienteDocumento & " WHERE Fattura = " & datareaderf(0) & ""
                Dim cmdCliente = New MySqlCommand(QueryCliente, objConnectiontris)
                Dim dreadertris As MySqlDataReader = cmdCliente.ExecuteReader
                Dim numClienteFattura As Integer
                dreadertris.Read()
                numClienteFattura = dreadertris(0)
                dreadertris.Close()
                If numClienteFattura > 0 Then
                    Dim QueryClienteC = "SELECT * FROM " & ClienteDocumento & " WHERE Fattura = " & datareaderf(0) & ""
                    Dim cmdClienteC = New MySqlCommand(QueryClienteC, objConnectiontris)
                    Dim dreaderClienteC As MySqlDataReader = cmdClienteC.ExecuteReader
                    dreaderClienteC.Read()

                    ' A row marked "R", or one with empty surname and name, shows column 1 (the
                    ' company name); otherwise surname and name are joined with a space.
                    If dreaderClienteC(12).ToString = "R" Or (dreaderClienteC(2).ToString = "" And dreaderClienteC(3).ToString = "") Then
                        DataGridView4.Rows(i).Cells(6).Value = dreaderClienteC(1).ToString
                    Else
                        DataGridView4.Rows(i).Cells(6).Value = dreaderClienteC(2).ToString & " " & dreaderClienteC(3).ToString
                    End If
                    dreaderClienteC.Close()
                Else
                    ' With no header row, a placeholder is inserted with company name 'Nessun
                    ' Dato' and marker 'R', so the next search finds it and shows that name
                    ' through the "R" branch above.
                    DataGridView4.Rows(i).Cells(6).Value = "Nessun Dato"
                    Dim queryQINSERISCICliente = "INSERT INTO " & ClienteDocumento & " (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & datareaderf(0) & ",'Nessun Dato','','','','','','','','','','','R')"
                    Dim cmdQINSERISCICliente = New MySqlCommand(queryQINSERISCICliente, objConnectiontris)
                    Dim dadapterQINSERISCICliente As MySqlDataAdapter = cmdQINSERISCICliente.ExecuteScalar()
                End If
                ' The header connection is closed after each row and reopened on the next pass.
                If objConnectiontris.State = ConnectionState.Open Then
                    objConnectiontris.Close()
                End If
            Next
            datareaderf.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Uses CurrentRow rather than e.RowIndex; each cell fills an edit box and its "M" snapshot,
    ''' while the customer name in TextBox6 is only shown.
    ''' </summary>
    Private Sub DataGridView4_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        IDM = DataGridView4(0, DataGridView4.CurrentRow.Index).Value
        TextBox1.Text = DataGridView4(1, DataGridView4.CurrentRow.Index).Value
        AnnoM = TextBox1.Text
        TextBox2.Text = DataGridView4(2, DataGridView4.CurrentRow.Index).Value
        MeseM = TextBox2.Text
        TextBox3.Text = DataGridView4(3, DataGridView4.CurrentRow.Index).Value
        GiornoM = TextBox3.Text
        TextBox4.Text = DataGridView4(4, DataGridView4.CurrentRow.Index).Value
        NumeroM = TextBox4.Text
        TextBox5.Text = DataGridView4(5, DataGridView4.CurrentRow.Index).Value
        NumerazioneM = TextBox5.Text
        TextBox6.Text = DataGridView4(6, DataGridView4.CurrentRow.Index).Value
    End Sub

    Private Sub DataGridView4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Requires a selected row, then validation, then confirmation; after the update it reloads
    ''' this grid and refreshes the invoice or DDT list forms if they are open.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'modifica
        If IDM <> 0 Then
            If controllovalori() = True Then
                If MsgBox("Modificare " & Documento & " N°" & NumeroM & " " & NumerazioneM & " del " & GiornoM & "/" & MeseM & "/" & AnnoM & " con i nuovi dati selezionati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    modifica()
                    ricerca()
                    If VisualFattura.Visible = True Then
                        VisualFattura.riempiGRIGLIAfatture()
                    End If
                    If VisualDDT.Visible = True Then
                        VisualDDT.riempiGRIGLIAfatture()
                    End If
                End If
            Else
                MsgBox("Le modifiche richieste non sono possibili.", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Nessun elemento selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub controllomoduloPLUS()
        ' Only "SI" or "NO" change the series controls; any other value leaves the visibility set
        ' in the designer.
        If Principale.TextBox7.Text = "SI" Then
            CheckBox2.Visible = True
            ComboBox7.Visible = True
            TextBox5.Visible = True
            DataGridView4.Columns(5).Visible = True
        End If
        If Principale.TextBox7.Text = "NO" Then
            CheckBox2.Visible = False
            ComboBox7.Visible = False
            TextBox5.Visible = False
            DataGridView4.Columns(5).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Updates number, day and month, plus series for invoices only; the year in TextBox1 is used
    ''' for validation and is never written.
    ''' </summary>
    Private Sub modifica()
        Dim modificarichiesta As Object = ""
        If RadioButton1.Checked = True Then
            modificarichiesta = ", Numerazione=@Numerazione"
        End If

        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim QUERY = "UPDATE " & Documento & " SET Numero=@Numero,Giorno=@Giorno,Mese=@Mese" & modificarichiesta & " WHERE ID=" & IDM & ""
        Dim cmdQUERY = New MySqlCommand(QUERY, objConnectionbis)
        cmdQUERY.Parameters.AddWithValue("@Numero", TextBox4.Text)
        cmdQUERY.Parameters.AddWithValue("@Giorno", TextBox3.Text)
        cmdQUERY.Parameters.AddWithValue("@Mese", TextBox2.Text)
        ' @Numerazione is always added but appears in the SQL only when the invoice clause was
        ' appended.
        cmdQUERY.Parameters.AddWithValue("@Numerazione", TextBox5.Text)
        Dim dadapterQUERY As MySqlDataAdapter = cmdQUERY.ExecuteScalar()
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
    End Sub


    Function controllovalori()
        Try
            ' The day/month/year text is converted to Date under the current culture; an invalid
            ' date such as day 31 in month 2 throws, and the Catch returns False, which shows the
            ' generic "not possible" message.
            Dim data1 As Date = TextBox3.Text & "/" & TextBox2.Text & "/" & TextBox1.Text


            ' Series must be blank, a space or A–D; an empty box is turned into " " so the update
            ' and duplicate checks use the same value as the combo's blank entry.
            If TextBox5.Text = "" Or TextBox5.Text = " " Or TextBox5.Text = "A" Or TextBox5.Text = "B" Or TextBox5.Text = "C" Or TextBox5.Text = "D" Then
                If TextBox5.Text = "" Then
                    TextBox5.Text = " "
                End If
            Else
                Return False
            End If

            If IsNumeric(TextBox4.Text) Then
            Else
                Return False
            End If

            ' The exact-match check runs first so it gets its own message; NumeroAnno then catches
            ' the wider case. For example, if another ID already has number 5 in the same year on
            ' a different day, GiàEsistente counts 0 and NumeroAnno counts 1.
            If GiàEsistente() = True Then
                MsgBox("Impossibile modificare! Esiste già un documento con le stesse caratteristiche!", MsgBoxStyle.Exclamation)
                Return False
            End If
            If NumeroAnno() = True Then
                MsgBox("Impossibile modificare! Esiste già un documento dell'anno " & TextBox1.Text & " con con il numero " & TextBox4.Text & "!", MsgBoxStyle.Exclamation)
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Counts other records with the same number, day, month and year (and series for invoices);
    ''' "ID&lt;&gt;IDM" excludes the record being edited, so saving its own unchanged values is not
    ''' flagged.
    ''' </summary>
    Function GiàEsistente()
        'anno,mese,numero
        Dim numerazionefattura As Object = ""
        If RadioButton1.Checked = True Then
            numerazionefattura = " AND  Numerazione=@Numerazione"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim QUERY = "SELECT Count(*) FROM " & Documento & " WHERE Numero=@Numero AND Giorno=@Giorno AND Mese=@Mese AND Anno=@Anno " & numerazionefattura & " AND ID<>" & IDM
        Dim cmdQUERY = New MySqlCommand(QUERY, objConnection)
        cmdQUERY.Parameters.AddWithValue("@Numero", TextBox4.Text)
        cmdQUERY.Parameters.AddWithValue("@Giorno", TextBox3.Text)
        cmdQUERY.Parameters.AddWithValue("@Mese", TextBox2.Text)
        cmdQUERY.Parameters.AddWithValue("@Anno", TextBox1.Text)
        cmdQUERY.Parameters.AddWithValue("@Numerazione", TextBox5.Text)
        Dim datareaderQUERY As MySqlDataReader = cmdQUERY.ExecuteReader
        datareaderQUERY.Read()
        If datareaderQUERY(0) > 0 Then
            datareaderQUERY.Close()
            Return True
        End If
        datareaderQUERY.Close()
        Return False
    End Function

    ''' <summary>
    ''' Counts other records with the same number in the same year (and series for invoices),
    ''' whatever the day or month, again skipping the edited ID.
    ''' </summary>
    Function NumeroAnno()
        'anno,mese,numero
        Dim numerazionefattura As Object = ""
        If RadioButton1.Checked = True Then
            numerazionefattura = " AND Numerazione=@Numerazione"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim QUERY = "SELECT Count(*) FROM " & Documento & " WHERE Numero=@Numero AND Anno=@Anno " & numerazionefattura & " AND ID<>" & IDM
        Dim cmdQUERY = New MySqlCommand(QUERY, objConnection)
        cmdQUERY.Parameters.AddWithValue("@Numero", TextBox4.Text)
        cmdQUERY.Parameters.AddWithValue("@Anno", TextBox1.Text)
        cmdQUERY.Parameters.AddWithValue("@Numerazione", TextBox5.Text)
        Dim datareaderQUERY As MySqlDataReader = cmdQUERY.ExecuteReader
        datareaderQUERY.Read()
        If datareaderQUERY(0) > 0 Then
            datareaderQUERY.Close()
            Return True
        End If
        datareaderQUERY.Close()
        Return False
    End Function

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged


    End Sub
End Class
