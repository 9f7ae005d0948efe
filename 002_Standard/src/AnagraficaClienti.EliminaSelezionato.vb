' Deletes, edits, highlights and lists customers in DataGridView1, and starts the privacy
' printout. Each method that queries opens the shared objConnection only when it is closed and
' closes it again once its queries succeed. The two list fills, riempilista2 (customers with open
' Scadenzario items of one kind) and riempilista3 (customers from the text search whose birthday
' falls on DateTimePicker1's day and month), add rows to the grid without clearing it, so their
' buttons run clearlista first. A deletion rebuilds the list through clearlista and riempilista.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation showing cells 1 to 3 of the current row. On Yes it deletes the
    ''' Anagrafica row whose ID is cell 0 and the TessereFidelity rows whose IDCLIENTE equals that
    ''' ID, quoted as text there but compared as a number in Anagrafica. It then logs the deletion
    ''' and reloads the list.
    ''' </summary>
    Private Sub eliminaselezionato()
        ' Any failure jumps to the errore block, which reports it and clears Err.
        On Error GoTo errore
        If MsgBox("Eliminare " & DataGridView1(1, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1(3, DataGridView1.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim comando As String
            'elimina dalla tabella Anagrafica
            comando = "DELETE FROM Anagrafica WHERE ID = " & DataGridView1(0, DataGridView1.CurrentRow.Index).Value & ""
            Dim cmd1 As New OleDbCommand(comando, objConnection)
            Dim i1 As OleDbDataAdapter = cmd1.ExecuteScalar()
            'cancella anche l'eventuale tessera associata
            comando = "DELETE FROM TessereFidelity WHERE IDCLIENTE = '" & DataGridView1(0, DataGridView1.CurrentRow.Index).Value & "'"
            Dim cmd2 As New OleDbCommand(comando, objConnection)
            Dim i2 As OleDbDataAdapter = cmd2.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' The user name and the grid values are put inside quoted SQL literals, so each single
            ' quote is doubled: D'Amico becomes D''Amico, which the database stores as D'Amico.
            Dim origine As String = Principale.TextBox6.Text
            origine = origine.Replace("'", "''")
            ' Hour and minute are not zero-padded, so 14:07 is logged as "14:7".
            Dim comand As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour _
                 & ":" & Now.Minute & "','" & "Eliminato il cliente " & DataGridView1(1, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " (" & DataGridView1(2, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " " & DataGridView1(3, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & ") ','" & origine & "');"
            Dim cmd3 As New OleDbCommand(comand, objConnection)
            Dim id3 As OleDbDataAdapter = cmd3.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Rebuilding the list is what removes the deleted customer from the grid.
            clearlista()
            riempilista()
        End If
        ' Nothing compares as 0 for an Integer, so this tests Err.Number <> 0 and is skipped when
        ' the deletion ran without error.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorsoLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        ' Keeps the normal path out of the errore block.
        Exit Sub
errore:
        ' Shows the error number and form name, appends a line with day/month/year, hour:minute,
        ' number, Erl and description to Error.log in the program folder, then clears Err.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorsoLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        Else
            Err.Clear()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Principale.Audio("Click")
        ' The edit form opens only when the grid has rows.
        If DataGridView1.RowCount > 0 Then
            modificacliente()
        End If
    End Sub

    ''' <summary>
    ''' Shows the ModCliente form inside Principale; no customer data is passed from here.
    ''' </summary>
    Private Sub modificacliente()
        ModCliente.MdiParent = Principale
        ModCliente.Show()
    End Sub
    ''' <summary>
    ''' Every row is reset to white before the current one turns yellow, so only one row is
    ''' highlighted at a time. With no rows nothing runs, so CurrentRow is never read then.
    ''' </summary>
    Private Sub EvidenziaLinea()
        If DataGridView1.RowCount > 0 Then
            Dim i As Integer
            For i = 0 To DataGridView1.RowCount - 1
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.White
            Next
            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        EvidenziaLinea()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Edit, delete and open are enabled while the current row's index differs from RowCount.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount Then
            Button2.Enabled = True
            Button3.Enabled = True
            Button5.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking any cell opens the customer's card.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Principale.Audio("Click")
        ApriSchedaCliente()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Principale.Audio("Click")
        ' Replaces the list with the customers who have open Scadenzario items of the chosen kind.
        clearlista()
        riempilista2()
    End Sub

    ''' <summary>
    ''' dat is built month/day/year for the Access #...# literal, which reads dates in that order:
    ''' day 5 of month 3 becomes 3/5/ followed by the year.
    ''' </summary>
    Private Sub riempilista2()
        Dim dat As String
        dat = (Today.Month & "/" & Today.Day & "/" & Today.Year).ToString
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim filtro As String
        filtro = ""
        ' Every filter needs Fatto='N'. RadioButton7 takes Rata or Acconto items dated before
        ' today. If several buttons were checked, the last test would win.
        If RadioButton5.Checked = True Then
            filtro = " Campo2='Acconto' AND Fatto='N'"
        End If
        If RadioButton6.Checked = True Then
            filtro = " Campo2='Rata' AND Fatto='N'"
        End If
        If RadioButton7.Checked = True Then
            filtro = " (Campo2='Rata' OR Campo2='Acconto') AND Data<#" & dat & "# AND Fatto='N'"
        End If
        If RadioButton8.Checked = True Then
            filtro = " Campo2='Ordinazione' AND Fatto='N'"
        End If
        If RadioButton9.Checked = True Then
            filtro = " Campo2='Lavorazione' AND Fatto='N'"
        End If
        ' DISTINCT counts each customer once: open items for customers 7, 7 and 9 give a count of
        ' 2. That many empty rows are added, then filled in order from the same subquery, so the
        ' count and the rows read must agree.
        Dim comando As String = "SELECT Count(*) FROM (SELECT DISTINCT Cliente FROM Scadenzario WHERE " & filtro & ")"
        Dim cmd As New OleDbCommand(comando, objConnection)
        Dim r As OleDbDataReader = cmd.ExecuteReader()
        r.Read()
        Dim trov As Integer = r(0)
        r.Close()
        If trov > 0 Then
            If trov > 1 Then
                DataGridView1.Rows.Add(trov)
                Label3.Text = trov & " elementi trovati"
            ElseIf trov = 1 Then
                DataGridView1.Rows.Add(trov)
                Label3.Text = trov & " elemento trovato"
            Else
                Label3.Text = "Nessun elemento trovato"
                Button2.Enabled = False
                Button3.Enabled = False
                Button5.Enabled = False
            End If

            comando = "SELECT Cliente FROM (SELECT DISTINCT Cliente FROM Scadenzario WHERE " & filtro & ")"
            Dim cm As New OleDbCommand(comando, objConnection)
            Dim r1 As OleDbDataReader = cm.ExecuteReader()
            Dim i As Integer
            For i = 0 To trov - 1
                r1.Read()
                Dim strID As Object = r1(0)
                ' Scadenzario's Cliente holds the Anagrafica ID of the customer.
                comando = "SELECT * FROM Anagrafica WHERE ID=" & strID
                Dim cm1 As New OleDbCommand(comando, objConnection)
                Dim r2 As OleDbDataReader = cm1.ExecuteReader()
                r2.Read()
                ' Grid cells 0 to 4 take Anagrafica fields 0 to 4, and cells 5 to 10 take fields
                ' 21, 24, 17, 12, 13 and 18 by position. The mapping depends on Anagrafica's
                ' column order and matches riempilista3.
                DataGridView1.Rows(i).Cells(0).Value = r2(0)
                DataGridView1.Rows(i).Cells(1).Value = r2(1)
                DataGridView1.Rows(i).Cells(2).Value = r2(2)
                DataGridView1.Rows(i).Cells(3).Value = r2(3)
                DataGridView1.Rows(i).Cells(4).Value = r2(4)
                DataGridView1.Rows(i).Cells(5).Value = r2(21)
                DataGridView1.Rows(i).Cells(6).Value = r2(24)
                DataGridView1.Rows(i).Cells(7).Value = r2(17)
                DataGridView1.Rows(i).Cells(8).Value = r2(12)
                DataGridView1.Rows(i).Cells(9).Value = r2(13)
                DataGridView1.Rows(i).Cells(10).Value = r2(18)
                r2.Close()
            Next
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' Reached on the normal path too. The block acts only when Err is set, and then closes the
' connection left open by the failed query.
L0:
        If Err.Number <> Nothing Then
            objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorsoLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Principale.Audio("Click")
        clearlista()
        ' After the birthday search, the current row is highlighted.
        riempilista3()
        EvidenziaLinea()
    End Sub
    Private Sub riempilista3()
        Dim filtroDopo As String = ""
        Dim filtroPrima As String = ""
        Dim dat As Date = DateTimePicker1.Value.Date
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim campo As String
        Dim filtro As String = ""
        Dim Anteprima As String = ""
        ' "*Mostra Tutti*" searches with an empty text, and LIKE '%%' matches every non-null value
        ' of the chosen field.
        If TextBox1.Text = "*Mostra Tutti*" Then
            campo = ""
        Else
            campo = TextBox1.Text
        End If
        If RadioButton1.Checked = True Then filtro = "RagioneSociale"
        If RadioButton2.Checked = True Then filtro = "Cognome"
        If RadioButton3.Checked = True Then filtro = "Nome"
        If RadioButton4.Checked = True Then filtro = "CodiceFiscale"
        ' RadioButton10 searches the four Nota fields instead. It clears campo, so the base
        ' condition becomes Cognome LIKE '%%' and results are sorted by Cognome. campo is quoted
        ' before being cleared, so the later Replace finds nothing to double.
        If RadioButton10.Checked = True Then
            filtro = "Cognome"
            campo = campo.Replace("'", "''")
            Anteprima = " AND (Nota1 LIKE '%" & campo & "%' "
            Anteprima = Anteprima & " OR Nota2 LIKE '%" & campo & "%' "
            Anteprima = Anteprima & " OR Nota3 LIKE '%" & campo & "%' "
            Anteprima = Anteprima & " OR Nota4 LIKE '%" & campo & "%') "
            campo = ""
        End If
        campo = campo.Replace("'", "''")
        ' filtroPrima and filtroDopo stay empty here, so the WHERE is just the field test plus any
        ' Nota test.
        Dim comando As String = "SELECT Count(*) FROM Anagrafica WHERE " & filtroPrima & filtro & " LIKE '%" & campo & "%'" & filtroDopo & Anteprima & " "
        Try
        Dim cmd As New OleDbCommand(comando, objConnection)
        Dim r As OleDbDataReader = cmd.ExecuteReader()
        r.Read()

        Dim trov As Integer = r(0)
        r.Close()

        If trov > 0 Then
            comando = "SELECT * FROM Anagrafica WHERE " & filtroPrima & filtro & " LIKE '%" & campo & "%'" & filtroDopo & Anteprima & " ORDER BY " & filtro & ""
            Dim cm As New OleDbCommand(comando, objConnection)
            Dim r1 As OleDbDataReader = cm.ExecuteReader()
            Dim i As Integer
            Dim dataN As Date
            Dim meseN As Integer
            Dim giornoN As Integer
            For i = 0 To trov - 1
                r1.Read()
                ' Field 5 is the birth date. Rows without one are skipped but still read, so the
                ' loop keeps pace with the count.
                If IsDBNull(r1(5)) Then Continue For
                dataN = r1(5)
                meseN = dataN.Month
                giornoN = dataN.Day
                'Controlla il giorno e il mese di nascita con quello della data ricevuta
                If dat.Month = meseN And dat.Day = giornoN Then
                    DataGridView1.Rows.Add(1)
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = r1(0)
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = r1(1).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).Value = r1(2).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = r1(3).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(4).Value = r1(4).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(5).Value = r1(21).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(6).Value = r1(24).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(7).Value = r1(17).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Value = r1(12).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(9).Value = r1(13).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(10).Value = r1(18).ToString
                End If

            Next
            r1.Close()
        End If
        ' The label counts the rows kept after the birthday test, not the query's count.
        If DataGridView1.RowCount > 1 Then
            Label3.Text = DataGridView1.RowCount & " elementi trovati"
        ElseIf DataGridView1.RowCount = 1 Then
            Label3.Text = DataGridView1.RowCount & " elemento trovato"
        Else
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If
        Finally
        ' Finally closes the connection whether or not the queries succeed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Principale.Audio("Click")
        stampapraivacy()
    End Sub











    ''' <summary>
    ''' On Error Resume Next lets each failing step be skipped, so the preview still opens. Zero
    ''' DatiFatture rows only brings a warning that the header will be missing.
    ''' </summary>
    Private Sub stampapraivacy()
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comando3 As New OleDbCommand("SELECT count(*) FROM DatiFatture", objConnection)
        Dim reader As OleDbDataReader = comando3.ExecuteReader()
        reader.Read()
        Dim totaleimg As Integer = reader.Item(0)
        reader.Close()
        If totaleimg = 0 Then
            MsgBox("Non sono ancora stati inseriti" & vbCr & "i propri dati di intestazione!" & vbCr & _
                   vbCr & "La stampa non riporterà l'intestazione.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' A new preview dialog is bound to PrintDocument1 each time. Principale.TextBox8, when not
        ' empty, sets the printer; otherwise the default printer is kept.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
