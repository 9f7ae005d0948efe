' Fills and formats the quote screen's grids and customer fields from a MySQL database.
' riempiGRIGLIAfatture lists every row of Preventivi in DataGridView4. It walks those rows on the
' second connection objConnectionbis while the per-row lookups and inserts run on objConnection,
' and creates missing customer and header rows on the way. Clicking a listed row copies its year
' and number into the combo boxes that riempicampicliente uses to find the quote's ID and customer
' record. sistemadecimaliLOAD pads the comma-decimal amounts already shown in three grids to two
' decimals. Both database methods open the connection they need and close it on exit or in their
' error handler, which also appends a line to Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Second connection, built from Principale's connection text boxes when this form instance is
    ''' created, so later edits to those fields don't reach it. It exists because a MySQL connection
    ''' can hold only one open data reader at a time: riempiGRIGLIAfatture keeps the Preventivi
    ''' reader open on this one while its per-row queries run on objConnection.
    ''' </summary>
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach DataGridView4's MouseClick and
    ''' CellContentClick handlers.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Pads comma-decimal amounts in place to two digits after the comma. It covers DataGridView1
    ''' row riga, cells 4, 5, 7 and 8; DataGridView2 rows 0 to 3, cells 0, 2 and 3; and
    ''' DataGridView3 row 0, cells 0 and 1. Nothing is parsed as a number; characters are only
    ''' appended to the existing text.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim valoresplit As String() = Split(DataGridView1.Rows(riga).Cells(4).Value, ",")
        Dim aggiunta As Object = ""
        Dim valore As String = DataGridView1.Rows(riga).Cells(4).Value
        ' With exactly one comma, '12,5' has the comma at Length-2 and gets '0', becoming '12,50'.
        ' '12,' gets '00', and '12,34' or longer fractions are left alone. Otherwise, for example
        ' '12', ',00' is appended, giving '12,00'.
        If UBound(valoresplit) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                aggiunta = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                aggiunta = "00"
            Else
                aggiunta = ""
            End If
        Else
            aggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = valore & aggiunta

        ' The same padding is repeated for cells 5, 7 and 8 and in the grid loops below, so a
        ' change to the rule must be made in every copy.
        valoresplit = Split(DataGridView1.Rows(riga).Cells(5).Value, ",")
        valore = DataGridView1.Rows(riga).Cells(5).Value
        aggiunta = ""
        If UBound(valoresplit) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                aggiunta = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                aggiunta = "00"
            Else
                aggiunta = ""
            End If
        Else
            aggiunta = ",00"
        End If

        DataGridView1.Rows(riga).Cells(5).Value = valore & aggiunta
        valoresplit = Split(DataGridView1.Rows(riga).Cells(7).Value, ",")
        valore = DataGridView1.Rows(riga).Cells(7).Value
        aggiunta = ""
        If UBound(valoresplit) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                aggiunta = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                aggiunta = "00"
            Else
                aggiunta = ""
            End If
        Else
            aggiunta = ",00"
        End If

        DataGridView1.Rows(riga).Cells(7).Value = valore & aggiunta
        valoresplit = Split(DataGridView1.Rows(riga).Cells(8).Value, ",")
        valore = DataGridView1.Rows(riga).Cells(8).Value
        aggiunta = ""
        If UBound(valoresplit) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                aggiunta = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                aggiunta = "00"
            Else
                aggiunta = ""
            End If
        Else
            aggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = valore & aggiunta
        Dim stringa As String = ""
        Dim c As Integer = 0
        Dim c2 As Integer = 0

        For c = 0 To 3
            For c2 = 0 To 3
                ' Column 1 of DataGridView2 is skipped. The grid needs at least four rows, or
                ' Rows(c) throws and the padding stops partway.
                If c2 <> 1 Then
                    stringa = DataGridView2.Rows(c).Cells(c2).Value
                    aggiunta = ""
                    valoresplit = Split(DataGridView2.Rows(c).Cells(c2).Value, ",")
                    If UBound(valoresplit) = 1 Then
                        If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                            aggiunta = "0"
                        ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                            aggiunta = "00"
                        Else
                            aggiunta = ""
                        End If
                    Else
                        aggiunta = ",00"
                    End If

                    DataGridView2.Rows(c).Cells(c2).Value = stringa & aggiunta
                End If
            Next
        Next
        stringa = ""
        ' Only the first row of DataGridView3, columns 0 and 1.
        For c2 = 0 To 1
            stringa = DataGridView3.Rows(0).Cells(c2).Value
            aggiunta = ""
            valoresplit = Split(DataGridView3.Rows(0).Cells(c2).Value, ",")
            If UBound(valoresplit) = 1 Then
                If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                    aggiunta = "0"
                ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    aggiunta = "00"
                Else
                    aggiunta = ""
                End If
            Else
                aggiunta = ",00"
            End If
            DataGridView3.Rows(0).Cells(c2).Value = stringa & aggiunta
        Next
    End Sub

    ''' <summary>
    ''' Loads the customer record of the quote picked by ComboBox7 (number) and ComboBox1 (year)
    ''' into the text boxes. It first finds the quote's ID in Preventivi, then reads the
    ''' ClientePreventivo row whose Fattura equals that ID.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errorhandler
        Dim cliente As MySqlCommand

        Dim comando As New MySqlCommand
        Dim command As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim creader As MySqlDataReader
        Dim commando As String
        Dim fattura As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection
        ' The parameters carry the raw combo text. If no quote matches, Read returns False and
        ' reading creader(0) raises, so control goes to errorhandler before any text box is
        ' changed.
        command = New MySqlCommand("SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)", objConnection)
        command.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        command.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        creader = command.ExecuteReader
        creader.Read()
        fattura = creader(0)
        creader.Close()
        ' The ID read from the database is concatenated into the SQL, and only the first matching
        ' customer row is read.
        commando = "SELECT * FROM ClientePreventivo WHERE Fattura=" & fattura & ""
        cliente = New MySqlCommand(commando, objConnection)
        Reader = cliente.ExecuteReader
        Reader.Read()
        ' Values are taken by position: columns 4 to 9 go to TextBox3, 4, 5, 7, 8 and 9, and
        ' column 10 goes to TextBox18. Any change to the table's column order shifts these.
        TextBox3.Text = Reader(4).ToString()
        TextBox4.Text = Reader(5).ToString()
        TextBox5.Text = Reader(6).ToString()
        TextBox7.Text = Reader(7).ToString()
        TextBox18.Text = Reader(10).ToString
        TextBox8.Text = Reader(8).ToString()
        TextBox9.Text = Reader(9).ToString()

        Reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Error path: close what is still open and tell the user. Then append a line to Error.log in the
' executable's folder with day/month/year, hour:minute, error number, Err.Erl and description.
errorhandler:
        If Err.Number <> 0 Then
            If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbNewLine)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Selecting in ComboBox8 enables Button3 and calls riempidaticlienti; the Button6 check runs
    ''' only after that call.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        ' And evaluates both sides. Button6 needs at least one row in DataGridView1 and a
        ' non-empty ComboBox4, otherwise it is disabled.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Fills DataGridView4 with one row per quote in Preventivi, ordered by Anno then Numero. For
    ''' each quote it makes sure a ClientePreventivo row and an IntestazionePreventivi row exist,
    ''' inserting defaults where either is missing.
    ''' </summary>
    Private Sub riempiGRIGLIAfatture()
        On Error GoTo errorhandler
        Dim fattura As MySqlCommand
        Dim freader As MySqlDataReader
        Dim cliente As MySqlCommand
        Dim creader As MySqlDataReader
        Dim intestazione1 As MySqlCommand
        Dim ireader1 As MySqlDataReader
        Dim intestazione2 As MySqlCommand
        Dim ireader2 As MySqlDataReader
        Dim commando As String
        Dim risultato As Object
        Dim risultato2 As Integer
        Dim risultato3 As Integer
        Dim risultato4 As Integer
        Dim i As Integer = 0
        Dim NumeroRecord As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count sizes the grid and bounds the loop below, which reads exactly this many rows
        ' from the second query.
        commando = "SELECT Count(*) FROM Preventivi"
        fattura = New MySqlCommand(commando, objConnection)
        freader = fattura.ExecuteReader
        freader.Read()
        NumeroRecord = freader(0)
        freader.Close()

        ' An Integer used as a condition: any nonzero count is True. With no quotes nothing is
        ' added and only objConnection is closed.
        If NumeroRecord Then
            ' Rows.Add(n) appends n empty rows. Cells are then written from index 0, so this
            ' relies on the grid being empty on entry.
            DataGridView4.Rows.Add(NumeroRecord)
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            commando = "SELECT * FROM Preventivi ORDER BY Anno,Numero"
            ' The outer reader goes on objConnectionbis so it can stay open while the nested
            ' commands use objConnection.
            fattura = New MySqlCommand(commando, objConnectionbis)
            freader = fattura.ExecuteReader
            For i = 0 To NumeroRecord - 1
                freader.Read()
                ' Grid cells take table columns in reverse order, from cell 0 = column 4 to cell 3
                ' = column 1. The click handler later copies cell 0 into ComboBox1 and cell 3 into
                ' ComboBox7.
                DataGridView4.Rows(i).Cells(0).Value = freader(4).ToString
                DataGridView4.Rows(i).Cells(1).Value = freader(3).ToString
                DataGridView4.Rows(i).Cells(2).Value = freader(2).ToString
                DataGridView4.Rows(i).Cells(3).Value = freader(1).ToString
                ' freader(0), the quote's ID, is the Fattura key in both the customer and the
                ' header tables.
                commando = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=" & freader(0) & ""
                cliente = New MySqlCommand(commando, objConnection)
                creader = cliente.ExecuteReader
                creader.Read()
                risultato2 = creader(0)
                creader.Close()
                ' With no customer row, a placeholder is inserted with 'Dati non corretti' in the
                ' first three text fields and Intestazione 'R'. This way the read at the end of
                ' the loop finds a row.
                If risultato2 <= 0 Then
                    commando = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & freader(0) & ",'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
                    Dim fattura2 = New MySqlCommand(commando, objConnection)
                    risultato = fattura2.ExecuteScalar()
                End If
                commando = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=" & freader(0) & ""
                intestazione1 = New MySqlCommand(commando, objConnection)
                ireader1 = intestazione1.ExecuteReader
                ireader1.Read()
                risultato3 = ireader1(0)
                ireader1.Close()
                ' With no header row, it is copied from Datipreventivi, but only when that table
                ' holds exactly one row. With zero or several rows, an all-empty header is
                ' inserted instead.
                If risultato3 <= 0 Then
                    commando = "SELECT count(*) FROM Datipreventivi"
                    intestazione2 = New MySqlCommand(commando, objConnection)
                    ireader2 = intestazione2.ExecuteReader
                    ireader2.Read()
                    risultato4 = ireader2(0)
                    ireader2.Close()

                    If risultato4 = 1 Then
                        Dim nome As String
                        Dim via As String
                        Dim n As String
                        Dim cap As String
                        Dim citta As String
                        Dim stato As String
                        Dim piva As String
                        Dim cf As String
                        Dim reg As String

                        Dim logo As String

                        commando = "SELECT * FROM Datipreventivi"
                        intestazione2 = New MySqlCommand(commando, objConnection)
                        ireader2 = intestazione2.ExecuteReader
                        ireader2.Read()

                        ' Columns 1 to 10 of the single Datipreventivi row become the ten insert
                        ' parameters in the same order.
                        nome = ireader2(1).ToString
                        via = ireader2(2).ToString
                        n = ireader2(3).ToString
                        cap = ireader2(4).ToString
                        citta = ireader2(5).ToString
                        stato = ireader2(6).ToString
                        piva = ireader2(7).ToString
                        cf = ireader2(8).ToString
                        reg = ireader2(9).ToString
                        logo = ireader2(10).ToString
                        ireader2.Close()
                        commando = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & freader(0) & ",@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
                        intestazione1 = New MySqlCommand(commando, objConnection)
                        intestazione1.Parameters.AddWithValue("@Nome", nome)
                        intestazione1.Parameters.AddWithValue("@Via", via)
                        intestazione1.Parameters.AddWithValue("@N", n)
                        intestazione1.Parameters.AddWithValue("@CAP", cap)
                        intestazione1.Parameters.AddWithValue("@Citta", citta)
                        intestazione1.Parameters.AddWithValue("@Stato", stato)
                        intestazione1.Parameters.AddWithValue("@Piva", piva)
                        intestazione1.Parameters.AddWithValue("@CF", cf)
                        intestazione1.Parameters.AddWithValue("@Reg", reg)
                        intestazione1.Parameters.AddWithValue("@Logo", logo)
                        ireader1 = intestazione1.ExecuteScalar()

                    Else
                        commando = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & freader(0) & ",'','','','','','','','','','')"

                        intestazione2 = New MySqlCommand(commando, objConnection)
                        ireader2 = intestazione2.ExecuteScalar()
                    End If
                End If

                ' A row exists here even for a new quote, since a missing one was inserted above.
                commando = "SELECT * FROM ClientePreventivo WHERE Fattura = " & freader(0) & ""
                cliente = New MySqlCommand(commando, objConnection)
                creader = cliente.ExecuteReader
                creader.Read()

                ' Column 1 alone is shown when column 12 holds 'R', the value the placeholder
                ' insert writes, or when columns 2 and 3 are both empty. Otherwise columns 2 and 3
                ' are joined by a space.
                If creader(12) = "R" Or (creader(2).ToString = "" And creader(3).ToString = "") Then
                    DataGridView4.Rows(i).Cells(4).Value = creader(1).ToString
                Else
                    DataGridView4.Rows(i).Cells(4).Value = creader(2).ToString & " " & creader(3).ToString
                End If
                creader.Close()

            Next
            ' Both connections are closed after the loop; objConnection is closed again below in
            ' every case.
            freader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Besides objConnection, this path also closes objConnectionbis, which only this method opens.
errorhandler:
        If Err.Number <> 0 Then
            If freader IsNot Nothing AndAlso Not freader.IsClosed Then freader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnectionbis IsNot Nothing AndAlso objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbNewLine)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' A left click copies the current row's cells 0, 1 and 3 into ComboBox1, ComboBox9 and
    ''' ComboBox7, then calls caricadatifattura. Setting ComboBox7.Text raises its TextChanged when
    ''' the value differs, which also calls caricadatifattura, so one click can load twice.
    ''' ComboBox1 and ComboBox9 are set first, so they already hold the row's values when that
    ''' happens.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo errorhandler
        If e.Button = System.Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            caricadatifattura()

        End If


        Exit Sub
errorhandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbNewLine)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Any change to ComboBox7's text, typed or set in code, reloads the quote data.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged

        caricadatifattura()
    End Sub

    ''' <summary>
    ''' Empty; clicks on this grid are handled by the MouseClick handler.
    ''' </summary>
    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub
End Class
