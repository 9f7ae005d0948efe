' Lists invoices, delivery notes or receipts from an Access database over OLE DB and lets the user
' change the number, date and numbering letter of one of them. Shown sets up visibility and the
' year filter, then enables and runs ricerca, which fills the grid and also inserts a placeholder
' customer row for any document that has none. A grid click copies the row into the text boxes and
' into the M fields. Button1 then runs controllovalori, which validates the values and checks for
' duplicates, before modifica writes the UPDATE and a line is logged in Operazioni. All queries
' share one connection, which each method opens only when it is closed.
Imports System.Data.OleDb
Public Class NumerazioniDateContabilità

    ''' <summary>
    ''' The database path is read from Principale once, when the form is constructed, so a later
    ''' change to that text box does not reach this instance.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Table name set by the radio handlers and concatenated into every query of this form;
    ''' ClienteDocumento is the matching customer table.
    ''' </summary>
    Dim Documento As String = ""
    Dim ClienteDocumento As String = ""
    ''' <summary>
    ''' The M fields hold the selected row's values as clicked, so the confirmation and the log text
    ''' show the old values even after the text boxes are edited.
    ''' </summary>
    Dim MeseM As String = ""
    Dim AnnoM As String = ""
    Dim GiornoM As String = ""
    Dim NumeroM As String = ""
    Dim NumerazioneM As String = ""
    ''' <summary>
    ''' ID of the selected document; 0 means nothing is selected, and it is reset on each
    ''' document-type change so Button1 refuses to edit until a row is clicked again.
    ''' </summary>
    Dim IDM As Integer = 0
    ''' <summary>
    ''' Gate for ricerca: stays 0 until Shown has filled the combo and set the year, so the change
    ''' events those assignments raise return without querying.
    ''' </summary>
    Dim RicercaOK As Integer = 0

    Private Sub NumerazioniDateContabilità_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The order matters: controls are set up while RicercaOK is still 0, then a single search runs
    ''' and its current row is highlighted.
    ''' </summary>
    Private Sub NumerazioniDateContabilità_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        controllomoduloPLUS()
        riempicombonumerazione()
        NumericUpDown1.Value = Date.Today.Year
        ' In demo mode Numero and Anno cannot be edited, only day, month and numbering.
        If Principale.TextBoxDEMO.Text = "1" Then
            TextBox4.Enabled = False
            Label7.Text = "Numero (No Demo)"
            TextBox1.Enabled = False
            Label4.Text = "Anno (No Demo)"
        Else
            TextBox4.Enabled = True
            Label7.Text = "Numero"
            TextBox1.Enabled = True
            Label4.Text = "Anno"
        End If
        RicercaOK = 1
        ricerca()
        EvidenziaLinea()
    End Sub
    ''' <summary>
    ''' A blank entry plus A–D; the blank is a single space, matching the " " that controllovalori
    ''' stores in place of an empty numbering.
    ''' </summary>
    Private Sub riempicombonumerazione()
        'COMBO BOX
        ComboBox7.Items.Clear()
        ComboBox7.Items.Add(" ")
        ComboBox7.Items.Add("A")
        ComboBox7.Items.Add("B")
        ComboBox7.Items.Add("C")
        ComboBox7.Items.Add("D")
        ComboBox7.SelectedIndex = 0
        'FINE COMBO BOX
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ricerca()
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on both the button being unchecked and the one being checked, so acting
    ''' only when Checked avoids a double search.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            Documento = "Fatture"
            IDM = 0
            ClienteDocumento = "ClienteFattura"
            ricerca()
        End If
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            Documento = "DDT"
            IDM = 0
            ClienteDocumento = "ClienteDDT"
            ricerca()
        End If
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            Documento = "RicevuteFiscali"
            IDM = 0
            ClienteDocumento = "ClienteRicevutaFiscale"
            ricerca()
        End If
    End Sub
    ''' <summary>
    ''' Runs a Count query first and then reads exactly that many rows from the SELECT with the same
    ''' WHERE, so both queries must keep identical filters and parameters.
    ''' </summary>
    Sub ricerca()
        If RicercaOK = 0 Then
            Exit Sub
        End If
        DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim StrCAnno As String
        ' A disabled filter becomes the literal 1, which is always true; with both filters off the
        ' clause reads "WHERE 1 AND 1".
        If CheckBox1.Checked = True Then
            StrCAnno = " ANNO=" & NumericUpDown1.Value
        Else
            StrCAnno = "1"
        End If

        Dim StrCNumerazione As String
        Dim ParNumerazione As Boolean = False
        ' The numbering filter applies only to invoices, even when the checkbox is ticked for
        ' another document type.
        If CheckBox2.Checked = True And RadioButton1.Checked = True Then
            StrCNumerazione = " Numerazione=?"
            ParNumerazione = True
        Else
            StrCNumerazione = "1"
        End If

        Dim cmd1_1 = New OleDbCommand("SELECT Count(*) FROM " & Documento & " WHERE " & StrCAnno & " AND " & StrCNumerazione, objConnection)
        If ParNumerazione Then
            ' OLE DB binds ? placeholders by position, so the parameter name is ignored and only
            ' the order counts.
            cmd1_1.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        End If
        Dim dr1_1 As OleDbDataReader
        dr1_1 = cmd1_1.ExecuteReader()
        dr1_1.Read()
        Dim Numero As Integer = dr1_1(0) 'il valore 0 passato prende la prima colonna della tabella
        dr1_1.Close()

        If Numero <> 0 Then
            Dim cmd1 = New OleDbCommand("SELECT * FROM " & Documento & " WHERE " & StrCAnno & " AND " & StrCNumerazione & " ORDER BY Anno DESC,Numero DESC", objConnection)
            If ParNumerazione Then
                cmd1.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
            End If
            Dim dr1 As OleDbDataReader
            dr1 = cmd1.ExecuteReader()
            ' The grid was cleared above, so the row added on each pass has index i.
            For i = 0 To Numero - 1
                Dim Nclienti As Integer
                dr1.Read()
                DataGridView4.Rows.Add(1)
                ' Fields are read by ordinal: 0 ID, 1 Numero, 2 Giorno, 3 Mese, 4 Anno, 10
                ' Numerazione; the grid shows them as year, month, day, number.
                DataGridView4.Rows(i).Cells(0).Value = dr1(0).ToString() 'ID
                DataGridView4.Rows(i).Cells(1).Value = dr1(4).ToString() 'Anno
                DataGridView4.Rows(i).Cells(2).Value = dr1(3).ToString() 'Mese
                DataGridView4.Rows(i).Cells(3).Value = dr1(2).ToString() 'Giorno
                DataGridView4.Rows(i).Cells(4).Value = dr1(1).ToString() 'Numero
                ' Delivery notes always show a blank numbering.
                If RadioButton2.Checked = False Then
                    DataGridView4.Rows(i).Cells(5).Value = dr1(10).ToString() 'Numerazione
                Else
                    DataGridView4.Rows(i).Cells(5).Value = "" 'Numerazione
                End If

                'trovo il cliente

                Dim cmd1_2 = New OleDbCommand("SELECT count(*) FROM " & ClienteDocumento & " WHERE Fattura = " & dr1(0) & "", objConnection)
                Dim dr1_2 As OleDbDataReader
                dr1_2 = cmd1_2.ExecuteReader()
                dr1_2.Read()
                ' Customer rows of all three document types are linked by their Fattura column
                ' holding the document ID; this count runs while dr1 is still open on the same
                ' connection.
                Nclienti = dr1_2(0)
                dr1_2.Close()

                If Nclienti > 0 Then
                    Dim cmd1_3 = New OleDbCommand("SELECT * FROM " & ClienteDocumento & " WHERE Fattura = " & dr1(0) & "", objConnection)
                    Dim dr1_3 As OleDbDataReader
                    dr1_3 = cmd1_3.ExecuteReader()
                    dr1_3.Read()
                    ' The name comes from ordinal 1 when ordinal 12 is "R" or ordinals 2 and 3 are
                    ' both empty; otherwise ordinals 2 and 3 are joined with a space.
                    If dr1_3(12).ToString = "R" Or ((dr1_3(2).ToString = "") And (dr1_3(3).ToString = "")) Then
                        DataGridView4.Rows(i).Cells(6).Value = dr1_3(1).ToString() 'CLIENTE
                    Else
                        DataGridView4.Rows(i).Cells(6).Value = dr1_3(2).ToString & " " & dr1_3(3).ToString() 'CLIENTE
                    End If
                    dr1_3.Close()
                Else
                    ' With no customer row, "Nessun Dato" is shown and a placeholder row is
                    ' inserted with Intestazione 'R', so later searches take the ordinal 1 branch
                    ' and show the same text.
                    DataGridView4.Rows(i).Cells(6).Value = "Nessun Dato" 'CLIENTE
                    Dim cmd1_4 = New OleDbCommand("INSERT INTO " & ClienteDocumento & " (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & dr1(0) & ",'Nessun Dato','','','','','','','','','','','R')", objConnection)
                    Dim da1_4 As OleDbDataAdapter = cmd1_4.ExecuteScalar()
                    'AGGIUNGO UNA LINEA NELLA TABELLA clienteDocumento in JOIN con Documento
                End If
            Next i
            dr1.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Paints every row white and then only the current row yellow, so a single row stays
    ''' highlighted after each click.
    ''' </summary>
    Private Sub EvidenziaLinea()
        'SELEZIONO
        If DataGridView4.RowCount > 0 Then
            'rimuove il giallo
            Dim i As Integer
            For i = 0 To DataGridView4.RowCount - 1
                DataGridView4.Rows(i).DefaultCellStyle.BackColor() = Color.White
            Next i
            'inserisce il giallo
            DataGridView4.CurrentRow.DefaultCellStyle.BackColor() = Color.Yellow
        End If
    End Sub
    Private Sub DataGridView4_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        EvidenziaLinea()
        ' Grid columns 0–6 map to ID, year, month, day, number, numbering and customer; each value
        ' also goes into its M snapshot except the customer.
        IDM = DataGridView4(0, DataGridView4.CurrentRow.Index).Value 'ID ANNO
        TextBox1.Text = DataGridView4(1, DataGridView4.CurrentRow.Index).Value 'ANNO
        AnnoM = TextBox1.Text 'ANNO
        TextBox2.Text = DataGridView4(2, DataGridView4.CurrentRow.Index).Value 'MESE
        MeseM = TextBox2.Text 'MESE
        TextBox3.Text = DataGridView4(3, DataGridView4.CurrentRow.Index).Value 'GIORNO
        GiornoM = TextBox3.Text 'GIORNO
        TextBox4.Text = DataGridView4(4, DataGridView4.CurrentRow.Index).Value 'NUMERO
        NumeroM = TextBox4.Text 'NUMERO
        TextBox5.Text = DataGridView4(5, DataGridView4.CurrentRow.Index).Value 'Numerazione
        NumerazioneM = TextBox5.Text 'Numerazione
        TextBox6.Text = DataGridView4(6, DataGridView4.CurrentRow.Index).Value 'Cliente
    End Sub
    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' IDM is 0 until a row is clicked, which blocks editing before a selection.
        If IDM <> 0 Then
            'Controllo Valori
            If controllovalori() = True Then
                If MsgBox("Modificare " & Documento & " N°" & NumeroM & " " & NumerazioneM & " del " & GiornoM & "/" & MeseM & "/" & AnnoM & " con i nuovi dati selezionati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


                    ' modifica closes the connection when done, so it is reopened here for the log
                    ' insert.
                    modifica()
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    Dim OpUtente As String = Principale.TextBox6.Text
                    ' Quotes are doubled because the log row is built by string concatenation.
                    OpUtente = OpUtente.Replace("'", "''")
                    Dim OpTesto As String
                    OpTesto = "Modificati Dati Numerazione/Date Del documento " & Documento.Replace("'", "''") & " N°" & NumeroM.Replace("'", "''") & " " & NumerazioneM.Replace("'", "''") & " del " & GiornoM.Replace("'", "''") & "/" & MeseM.Replace("'", "''") & "/" & AnnoM.Replace("'", "''")
                    ' Time is stored as text without zero padding, so 9:05 is written as "9:5".
                    Dim cmd = New OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & OpTesto & "','" & OpUtente & "');", objConnection)
                    Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                    ' The grid is refreshed with IDM unchanged, and any open document lists are
                    ' refilled so they show the new values.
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
    ''' <summary>
    ''' "SI" shows the numbering controls and grid column, "NO" hides them, and any other value
    ''' leaves their designer state.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        'MODULO PLUS
        If Principale.TextBox7.Text = "SI" Then
            CheckBox2.Visible = True
            ComboBox7.Visible = True
            TextBox5.Visible = True
            Label8.Visible = True
            DataGridView4.Columns(5).Visible = True
        End If
        If Principale.TextBox7.Text = "NO" Then
            CheckBox2.Visible = False
            ComboBox7.Visible = False
            TextBox5.Visible = False
            Label8.Visible = False
            DataGridView4.Columns(5).Visible = False
        End If
        'FINE MODULO PLUS
    End Sub
    ''' <summary>
    ''' Parameters are added in the order of the ? marks: Numero, Giorno, Mese, Anno, then
    ''' Numerazione for invoices only. The CInt calls rely on controllovalori having already
    ''' accepted the values.
    ''' </summary>
    Private Sub modifica()
        Dim strNumerazione As Object = ""
        If RadioButton1.Checked = True Then
            strNumerazione = ", Numerazione=?"
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comando As Object = "UPDATE " & Documento & " SET Numero=?,Giorno=?,Mese=?,Anno=?" & strNumerazione & " WHERE ID=" & IDM & ""
        Dim cmd1 = New OleDbCommand(comando, objConnection)
        cmd1.Parameters.AddWithValue("@Numero", CInt(TextBox4.Text))
        cmd1.Parameters.AddWithValue("@Giorno", CInt(TextBox3.Text))
        cmd1.Parameters.AddWithValue("@Mese", CInt(TextBox2.Text))
        cmd1.Parameters.AddWithValue("@Anno", CInt(TextBox1.Text))
        If RadioButton1.Checked = True Then
            cmd1.Parameters.AddWithValue("@Numerazione", TextBox5.Text)
        End If
        Dim da1 As OleDbDataAdapter = cmd1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Any exception, such as a CDate failure on "31/2/2024" or a non-integer number, returns False
    ''' with no specific message. The date string is parsed with the current culture's rules.
    ''' </summary>
    Function controllovalori()
        Try
            Dim data As Date = CDate(TextBox3.Text & "/" & TextBox2.Text & "/" & TextBox1.Text)
            ' Numbering must be empty, a space or A–D; empty is turned into a space so stored
            ' values match the combo's blank entry.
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
            'CONTROLLO SE LA NUOVA DATA NON E' IN CONFLITTO
            If GiàEsistente() = True Then
                MsgBox("Impossibile modificare! Esiste già un documento con le stesse caratteristiche!", MsgBoxStyle.Exclamation)
                Return False
            End If
            ' Same number and year is a stricter match than same number and full date, so any
            ' clash found above would also be found here; the earlier check only picks which
            ' message appears.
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
    ''' Counts other documents (ID&lt;&gt;IDM excludes the one being edited) with the same number
    ''' and full date, and for invoices the same numbering. It leaves the connection open, which
    ''' later callers reuse since they open only when closed.
    ''' </summary>
    Public Function GiàEsistente()
        Dim strNumerazione As Object = ""
        If RadioButton1.Checked = True Then
            strNumerazione = " AND  Numerazione=?"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comando As Object = "SELECT Count(*) FROM " & Documento & " WHERE Numero=? AND Giorno=? AND Mese=? AND Anno=? " & strNumerazione & " AND ID<>" & IDM
        Dim cmd6_1 = New OleDbCommand(comando, objConnection)
        cmd6_1.Parameters.AddWithValue("@Numero", CInt(TextBox4.Text))
        cmd6_1.Parameters.AddWithValue("@Giorno", CInt(TextBox3.Text))
        cmd6_1.Parameters.AddWithValue("@Mese", CInt(TextBox2.Text))
        cmd6_1.Parameters.AddWithValue("@Anno", CInt(TextBox1.Text))
        If RadioButton1.Checked = True Then
            cmd6_1.Parameters.AddWithValue("@Numerazione", TextBox5.Text)
        End If
        Dim dr6_1 As OleDbDataReader
        dr6_1 = cmd6_1.ExecuteReader()
        dr6_1.Read()
        If dr6_1(0) > 0 Then
            dr6_1.Close()
            Return True
        Else
            dr6_1.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Like GiàEsistente but matches only number and year, so moving a document to another day of
    ''' the same year still conflicts with a document that already has that number.
    ''' </summary>
    Public Function NumeroAnno()
        Dim strNumerazione As Object = ""
        If RadioButton1.Checked = True Then
            strNumerazione = " AND Numerazione=?"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comando As Object = "SELECT Count(*) FROM " & Documento & " WHERE Numero=? AND Anno=? " & strNumerazione & " AND ID<>" & IDM
        Dim cmd6_1 = New OleDbCommand(comando, objConnection)
        cmd6_1.Parameters.AddWithValue("@Numero", CInt(TextBox4.Text))
        cmd6_1.Parameters.AddWithValue("@Anno", CInt(TextBox1.Text))
        If RadioButton1.Checked = True Then
            cmd6_1.Parameters.AddWithValue("@Numerazione", TextBox5.Text)
        End If
        Dim dr6_1 As OleDbDataReader
        dr6_1 = cmd6_1.ExecuteReader()
        dr6_1.Read()
        If dr6_1(0) > 0 Then
            dr6_1.Close()
            Return True
        Else
            dr6_1.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Each filter change reruns the search; events before Shown finishes are ignored through
    ''' RicercaOK.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ricerca()
    End Sub
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ricerca()
    End Sub
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ricerca()
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ricerca()
    End Sub

End Class
