' Lists the suppliers in the Fornitori table of the Access database whose path is in
' Principale.TextBox5, filtered by a chosen column and a search text. On load it first scans the
' tables of Upgrade.mdb in the startup folder and adds a mostly blank supplier for each Fornitore
' name not yet present in Fornitori.NomeMerce, then fills the grid. Buttons open the insert, card
' and edit forms as MDI children of Principale, or delete the selected row and record the deletion
' in Operazioni. riempilista and eliminaselezionato share objConnection, opening and closing it
' within each call, and append any error to Error.log.
Imports System.Data.OleDb
Imports System.IO
Public Class AnagraficaFornitori
    ''' <summary>
    ''' Built once when the form is created, so it keeps the database path that Principale.TextBox5
    ''' held at that moment.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Column 0 holds the ID used as the delete key, so it stays hidden but filled; the upgrade
    ''' import runs before riempilista so that newly added suppliers already appear in the first
    ''' listing.
    ''' </summary>
    Private Sub AnagraficaFornitori_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DataGridView1.Columns(0).Visible = False
        AggiornaFornitori()
        TextBox1.Focus()
        Call riempilista()
    End Sub
    ''' <summary>
    ''' For each eligible table in Upgrade.mdb, reads the Fornitore value of its first row, counts
    ''' matching NomeMerce rows in Fornitori and inserts a new supplier when there is none, then
    ''' reports the names it added.
    ''' </summary>
    Private Sub AggiornaFornitori()
        Dim Messaggio As String = "" 'Inizializza
        Dim contatore As Integer = 0
        Dim buffer As String = ""
        Dim CibaVision As String = ""
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
        Dim cnUPG As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb;Persist Security Info=False")

        Dim da As OleDb.OleDbDataAdapter
        Dim tables As New List(Of DataTable)
        ' A separate connection used only to read the schema; cnUPG runs the per-table queries.
        Dim Selectconnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb")
        Selectconnection.Open()
        ' With every restriction set to Nothing, the schema lists all table types; column 2 is
        ' TABLE_NAME and column 3 is TABLE_TYPE, which the loop uses to keep only user tables.
        Dim schemaTable As DataTable = Selectconnection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, Nothing})
        If cnUPG.State = ConnectionState.Closed Then cnUPG.Open()
        If cn.State = ConnectionState.Closed Then cn.Open()
        Dim j As Int16
        For j = 0 To schemaTable.Rows.Count - 1
            If schemaTable.Rows(j)(3) = "TABLE" Then
                Dim TmpString As String
                TmpString = schemaTable.Rows(j)(2)
                ' Listini and any table whose name contains "Copy" (case-sensitive) are skipped.
                If TmpString <> "Listini" And Not TmpString.Contains("Copy") Then
                    Messaggio = "SELECT Fornitore FROM " & TmpString
                    Dim cmd As New OleDbCommand(Messaggio, cnUPG)
                    Dim REC As OleDbDataReader = cmd.ExecuteReader

                    Try
                        ' Only the first row is read; an empty table or a Null Fornitore makes the
                        ' read or the conversion throw, and the Catch below skips that table.
                        REC.Read()
                        CibaVision = REC(0)
                        REC.Close()
                        ' The name goes in as a parameter here, so quotes in it need no doubling.
                        Messaggio = "SELECT count(*) FROM Fornitori Where NomeMerce=?"
                        Dim cmd2 As New OleDbCommand(Messaggio, cn)
                        cmd2.Parameters.AddWithValue("?", CibaVision)
                        Dim REC2 As OleDbDataReader = cmd2.ExecuteReader
                        REC2.Read()
                        Dim num As Integer = REC2(0)
                        REC2.Close()
                        ' Example: a table whose first Fornitore is "Rossi", with no Fornitori row
                        ' having NomeMerce "Rossi", gets a new row with RagioneSociale and
                        ' NomeMerce "Rossi", today's date in DataNascita and Data, and empty
                        ' strings elsewhere; the literal name "CibaVision" is never inserted.
                        If num = 0 And CibaVision <> "CibaVision" Then
                            ' Values are matched to these 33 columns by position, so the VALUES
                            ' lines below must keep the same count and order.
                            Messaggio = "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,CodiceFiscale,DataNascita,"
                            Messaggio = Messaggio & "Sesso,ResCitta,ResVia,ResN,ResCap,"
                            Messaggio = Messaggio & "ResStato,DomCitta,DomVia,DomN,DomCap,"
                            Messaggio = Messaggio & "DomStato,Piva,Mail1,Mail2,Tel1,"
                            Messaggio = Messaggio & "Tel2,Fax1,Fax2,Cell1,Cell2,"
                            Messaggio = Messaggio & "Nota1,Nota2,Nota3,Nota4,Data,"
                            Messaggio = Messaggio & "ResProvincia,DomProvincia,NomeMerce) "
                            ' The date goes into DataNascita and Data as a # literal written in
                            ' month-first invariant format.
                            Messaggio = Messaggio & "VALUES ('" & CibaVision.Replace("'", "''") & "','','','',#" & Date.Now.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
                            Messaggio = Messaggio & "'','','','','',"
                            Messaggio = Messaggio & "'','','','','',"
                            Messaggio = Messaggio & "'','','','','',"
                            Messaggio = Messaggio & "'','','','','',"
                            Messaggio = Messaggio & "'','','','',#" & Date.Now.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
                            Messaggio = Messaggio & "'','','" & CibaVision.Replace("'", "''") & "')"
                            Dim cmd0 As New OleDb.OleDbCommand(Messaggio, cn)
                            ' Runs the INSERT through the same connection used for the count.
                            da = cmd0.ExecuteScalar()
                            contatore = contatore + 1
                            ' buffer keeps the real name, so L'Ottica appears as L'Ottica in
                            ' the message.
                            buffer = buffer & contatore & ") " & CibaVision & vbCrLf
                        End If
                    Catch Ex As Exception
                        ' A failure before REC.Close leaves the reader open, so it is closed here
                        ' before the next table is processed.
                        CibaVision = ""
                        If REC IsNot Nothing AndAlso Not REC.IsClosed Then REC.Close()
                    End Try
                End If
            End If
        Next
        Selectconnection.Close()
        If cn.State = ConnectionState.Open Then cn.Close()
        If cnUPG.State = ConnectionState.Open Then cnUPG.Close()
        ' buffer numbers each added name from 1, one per line.
        If contatore > 0 Then
            MsgBox("Nuovi Fornitori Aggiunti : " & vbCrLf & buffer, MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' "*Mostra Tutti*" is a placeholder meaning no filter; riempilista treats it as empty text.
    ''' </summary>
    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus
        If TextBox1.Text = "*Mostra Tutti*" Then
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Text = "" Then
            TextBox1.Text = "*Mostra Tutti*"
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call InsNuovo()
    End Sub
    ''' <summary>
    ''' Shows the shared InsFornitore form inside Principale and closes this list.
    ''' </summary>
    Private Sub InsNuovo()
        InsFornitore.MdiParent = Principale
        InsFornitore.Show()
        Me.Close()
    End Sub
    ''' <summary>
    ''' riempilista only adds rows to the grid, so the grid is emptied first to avoid duplicates.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Call clearlista()
        Call riempilista()
    End Sub
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Runs a count query to size the grid, then a second query whose rows fill those slots by
    ''' index. Example: Cognome checked and text "ros" gives LIKE '%ros%', sorted by Cognome. When
    ''' no radio button is checked, selezione stays empty, the SQL cannot run, and control passes to
    ''' L0.
    ''' </summary>
    Private Sub riempilista()
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim selezione As String = ""
        Dim strsql As String
        Dim cmd As OleDbCommand
        Dim rec As OleDb.OleDbDataReader
        Dim TotRecord As Integer
        If RadioButton1.Checked = True Then selezione = "RagioneSociale"
        If RadioButton2.Checked = True Then selezione = "Cognome"
        If RadioButton3.Checked = True Then selezione = "Nome"
        If RadioButton4.Checked = True Then selezione = "CodiceFiscale"
        Dim Tmp As String
        If TextBox1.Text = "*Mostra Tutti*" Then Tmp = "" Else Tmp = TextBox1.Text
        ' Doubling single quotes keeps a name like L'Ottica inside the string literal.
        Tmp = Tmp.Replace("'", "''")
        ' With an empty filter the pattern is '%%', which matches every row whose selected column
        ' is not Null.
        strsql = "SELECT Count(*) FROM Fornitori WHERE " & selezione & " LIKE '%" & Tmp & "%'"
        cmd = New OleDbCommand(strsql, objConnection)
        rec = cmd.ExecuteReader()
        rec.Read()
        TotRecord = rec(0)
        rec.Close()
        ' Rows.Add(n) appends n empty rows that the loop below then fills.
        If TotRecord > 1 Then
            DataGridView1.Rows.Add(TotRecord)
            Label3.Text = TotRecord & " elementi trovati"
        ElseIf TotRecord = 1 Then
            DataGridView1.Rows.Add(TotRecord)
            Label3.Text = TotRecord & " elemento trovato"
        Else
            ' With no results, edit, delete and card buttons are disabled until SelectionChanged
            ' enables them again.
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If
        If TotRecord > 0 Then
            strsql = "SELECT * FROM Fornitori WHERE " & selezione & " LIKE '%" & Tmp & "%' ORDER BY " & selezione & ""
            cmd = New OleDbCommand(strsql, objConnection)
            rec = cmd.ExecuteReader()
            ' Cells take fixed ordinals of SELECT *, so the column order of Fornitori matters:
            ' TELEFONO comes from ordinal 20 (Tel1, as the supplier card reads it) and P.IVA from 17.
            For I = 0 To TotRecord - 1
                rec.Read()
                DataGridView1.Rows(I).Cells(0).Value = rec(0)
                DataGridView1.Rows(I).Cells(1).Value = rec(1).ToString
                DataGridView1.Rows(I).Cells(2).Value = rec(2).ToString
                DataGridView1.Rows(I).Cells(3).Value = rec(3).ToString
                DataGridView1.Rows(I).Cells(4).Value = rec(4).ToString
                DataGridView1.Rows(I).Cells(5).Value = rec(20).ToString()
                DataGridView1.Rows(I).Cells(6).Value = rec(24).ToString()
                DataGridView1.Rows(I).Cells(7).Value = rec(17).ToString()
                DataGridView1.Rows(I).Cells(8).Value = rec(12).ToString()
                DataGridView1.Rows(I).Cells(9).Value = rec(13).ToString()
                DataGridView1.Rows(I).Cells(10).Value = rec(18).ToString()
            Next
            rec.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' L0 is also reached on the normal path; the Err.Number test separates the error case.
L0:
        If Err.Number <> 0 Then
            If rec IsNot Nothing AndAlso Not rec.IsClosed Then rec.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            ' Impostiamo il messaggio dell'errore
            Dim Messaggio(17) As String
            Messaggio(0) = Date.Now.Day.ToString
            Messaggio(1) = "/"
            Messaggio(2) = Date.Now.Month.ToString
            Messaggio(3) = "/"
            Messaggio(4) = Date.Now.Year.ToString
            Messaggio(5) = " Ora:"
            Messaggio(6) = Date.Now.Hour
            Messaggio(7) = ":"
            Messaggio(8) = Date.Now.Minute
            Messaggio(9) = " - Error Number: "
            Messaggio(10) = Err.Number
            Messaggio(11) = " Line:"
            Messaggio(12) = Err.Erl
            Messaggio(13) = " in Form "
            Messaggio(14) = Me.Name.ToString
            Messaggio(15) = " - Descrizione Tecnica: "
            Messaggio(16) = Err.Description
            Messaggio(17) = vbCrLf
            File.AppendAllText(percorso, String.Concat(Messaggio))
        End If
    End Sub
    ''' <summary>
    ''' RowCount is converted to Boolean, so the card opens only when the grid has at least one row.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If DataGridView1.RowCount Then
            SchedaFornitore.MdiParent = Principale
            SchedaFornitore.Show()
            Me.Close()
        End If
    End Sub
    Private Sub DataGridView1_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        If DataGridView1.CurrentRow.Index <= -1 Then
            ModFornitore.MdiParent = Principale
            ModFornitore.Show()
            Me.Close()
        End If
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Call eliminaselezionato()
    End Sub
    ''' <summary>
    ''' Asks for confirmation with the values in columns 1 to 3, deletes by the hidden ID in column
    ''' 0, logs the action in Operazioni, then reloads the grid.
    ''' </summary>
    Private Sub eliminaselezionato()
        On Error GoTo L0
        If MsgBox("Eliminare " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim strsql As String
            Dim cmd As OleDb.OleDbCommand
            Dim da As OleDb.OleDbDataAdapter
            ' The ID is concatenated without quotes, so the ID column is treated as numeric here.
            strsql = "DELETE FROM Fornitori WHERE ID = " & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ""
            cmd = New OleDb.OleDbCommand(strsql, objConnection)
            da = cmd.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' The text of Principale.TextBox6 is stored as Utente in the log row.
            Dim utente As String = Principale.TextBox6.Text
            utente = utente.Replace("'", "''")
            ' The log text reads the names from the still-selected grid row, which is why it runs
            ' before clearlista; Data uses the current culture's date text and Ora is H:M without
            ' padding.
            strsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Eliminato il fornitore " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " (" & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & ") ','" & utente & "');"
            Dim cmd1 As New OleDbCommand(strsql, objConnection)
            Dim da1 As OleDb.OleDbDataAdapter = cmd1.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()


            Call clearlista()
            Call riempilista()
        End If
        ' Covers the No answer; after a Yes, riempilista has already closed the connection.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            ' Impostiamo il messaggio dell'errore
            Dim Messaggio(17) As String
            Messaggio(0) = Date.Now.Day.ToString
            Messaggio(1) = "/"
            Messaggio(2) = Date.Now.Month.ToString
            Messaggio(3) = "/"
            Messaggio(4) = Date.Now.Year.ToString
            Messaggio(5) = " Ora:"
            Messaggio(6) = Date.Now.Hour
            Messaggio(7) = ":"
            Messaggio(8) = Date.Now.Minute
            Messaggio(9) = " - Error Number: "
            Messaggio(10) = Err.Number
            Messaggio(11) = " Line:"
            Messaggio(12) = Err.Erl
            Messaggio(13) = " in Form "
            Messaggio(14) = Me.Name.ToString
            Messaggio(15) = " - Descrizione Tecnica: "
            Messaggio(16) = Err.Description
            Messaggio(17) = vbCrLf
            File.AppendAllText(percorso, String.Concat(Messaggio))
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call modificacliente()
    End Sub
    ''' <summary>
    ''' Unlike InsNuovo, this keeps the list open behind ModFornitore.
    ''' </summary>
    Private Sub modificacliente()
        ModFornitore.MdiParent = Principale
        ModFornitore.Show()
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Enables edit, delete and card only while the grid has a current row.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.CurrentRow IsNot Nothing AndAlso DataGridView1.CurrentRow.Index <> DataGridView1.RowCount Then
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
    ''' Opens ModFornitore without closing the list, like Button2.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If DataGridView1.CurrentRow IsNot Nothing AndAlso DataGridView1.CurrentRow.Index <> DataGridView1.RowCount Then
            ModFornitore.MdiParent = Principale
            ModFornitore.Show()
        End If
    End Sub
End Class
