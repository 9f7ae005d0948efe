' A Windows form for deleting a warehouse from a Jet OLE DB database. On load it fills ComboBox1
' with warehouse names and keeps their IDs in MAGAZZINO. Picking a name shows that warehouse's
' fields in the text boxes. The delete button first runs the stock check in controllamagazzino and
' asks for confirmation. It then removes the row, logs the deletion in Operazioni and reloads the
' list. Every database routine opens the one shared connection if it is closed and closes it at
' the end, and failures go to a common handler that shows a message and appends to Error.log.
Imports System.Data.OleDb
Imports System.IO

Public Class DelMagazzino
    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form is created, so later
    ''' changes to that box do not affect this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Maps each combo position to a warehouse ID: entry b holds the ID of item b, because
    ''' riempicombomagazzini fills both in the same loop. Every query uses
    ''' MAGAZZINO(ComboBox1.SelectedIndex) to reach the selected row.
    ''' </summary>
    Dim MAGAZZINO(50000) As Integer
    ''' <summary>
    ''' Set by controllamagazzino. 1 means the warehouse still holds stock, or the check failed, and must not be deleted,
    ''' 0 means it can be deleted. Button1_Click resets it to 0.
    ''' </summary>
    Dim VUOTO As Integer = 0

    ''' <summary>
    ''' Marking every key as handled blocks typing, so a warehouse can only be chosen from the list
    ''' and SelectedIndex always points into MAGAZZINO.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button2.Enabled = True
        caricadatimagazzino()
    End Sub

    ''' <summary>
    ''' Counts the rows with the selected ID before reading them, so a warehouse deleted since the
    ''' list was filled gives a message instead of a read on an empty result.
    ''' </summary>
    Private Sub caricadatimagazzino()
        On Error GoTo errore

        Dim Cmd As OleDbCommand
        Dim DtRd As OleDbDataReader
        Dim intRecords As Integer
        Dim strQuery

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strQuery = "SELECT count(*) FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex)
        Cmd = New OleDbCommand(strQuery, objConnection)
        DtRd = Cmd.ExecuteReader
        DtRd.Read()
        intRecords = DtRd(0) 'get count
        DtRd.Close() 'close datareader

        If intRecords = 1 Then

            'Carica i dati del magazzino selezionato
            strQuery = "SELECT * FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex) & " ORDER BY Nome"
            Dim Cmd6 As OleDbCommand

            Cmd6 = New OleDbCommand(strQuery, objConnection)

            Dim dtr As OleDbDataReader = Cmd6.ExecuteReader
            dtr.Read()


            ' Column 0 (the ID) is skipped, and columns 1 to 11 go to TextBox1 to TextBox11 in
            ' order.
            TextBox1.Text = dtr(1).ToString
            TextBox2.Text = dtr(2).ToString
            TextBox3.Text = dtr(3).ToString
            TextBox4.Text = dtr(4).ToString
            TextBox5.Text = dtr(5).ToString
            TextBox6.Text = dtr(6).ToString
            TextBox7.Text = dtr(7).ToString
            TextBox8.Text = dtr(8).ToString
            TextBox9.Text = dtr(9).ToString
            TextBox10.Text = dtr(10).ToString
            TextBox11.Text = dtr(11).ToString
            ' Columns 12 to 15 are joined with no separator. For example, "A", "B", "" and "" give
            ' "AB".
            TextBox12.Text = dtr(12).ToString & dtr(13).ToString & dtr(14).ToString & dtr(15).ToString
            dtr.Close()
        Else
            MsgBox("ATTENZIONE!!!" & Chr(13) & "Il magazzino selezionato non è più presente nel Database", MsgBoxStyle.Critical)
            GoTo fine
        End If


' Normal completion falls through this label into errore. There Err.Number is 0, so the error
' branch is skipped.
fine:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:

        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The user sees the error number, and the log line adds the date, the time, Err.Erl
            ' and the technical description. Error.log sits in the application's startup folder
            ' and is created if absent.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String
            percorso = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub ModMagazzino_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempicombomagazzini()
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 and MAGAZZINO from Magazzino sorted by name. It runs on load and again after
    ''' each deletion.
    ''' </summary>
    Private Sub riempicombomagazzini()
        On Error GoTo errore

        Dim Cmd As OleDbCommand
        Dim DtRd As OleDbDataReader
        Dim intRecords As Integer
        Dim strQuery As String

        ' Clearing first keeps a reload after a deletion from adding names a second time.
        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strQuery = "SELECT count(*) FROM Magazzino"
        Cmd = New OleDbCommand(strQuery, objConnection)
        DtRd = Cmd.ExecuteReader
        DtRd.Read()
        intRecords = DtRd(0) 'get count
        DtRd.Close() 'close datareader

        If intRecords > 0 Then
            'Carica i nomi dei magazzini

            strQuery = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim Cmd6 As OleDbCommand

            Cmd6 = New OleDbCommand(strQuery, objConnection)

            Dim dtr As OleDbDataReader = Cmd6.ExecuteReader

            Dim b As Integer

            ' Reads exactly as many rows as the count returned. With 3 warehouses, positions 0 to
            ' 2 of both the combo and MAGAZZINO are set.
            For b = 0 To intRecords - 1
                dtr.Read()
                ComboBox1.Items.Add(dtr(1))
                MAGAZZINO(b) = dtr(0)
            Next b
            dtr.Close()
        Else
            ' With no warehouses the list is disabled and shows a placeholder, so nothing can be
            ' selected or deleted.
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"

        End If

fine:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String
            percorso = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub

    ''' <summary>
    ''' Setting Text inside its own TextChanged handler raises the event again. The second pass
    ''' finds no leading spaces and changes nothing.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text <> "" Then
            TextBox1.Text = TextBox1.Text.TrimStart(" "c)
        End If

        ' The delete button is usable only while TextBox1 holds the loaded warehouse name.
        ' Clearing the fields therefore disables it.
        If TextBox1.Text <> "" Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        cancellatutto()
    End Sub

    ''' <summary>
    ''' Empties all twelve fields. Through TextBox1_TextChanged this also disables Button1.
    ''' </summary>
    Private Sub cancellatutto()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""

    End Sub

    ''' <summary>
    ''' The order matters: stock check, then confirmation, then deletion, then reload of the list
    ''' and clearing of the fields. The deletion reads ComboBox1.Text and SelectedIndex, so it must
    ''' run before riempicombomagazzini resets them.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        controllamagazzino()
        If VUOTO = 0 Then
            If MsgBox("Eliminare il magazzino " & ComboBox1.Text & "?", vbYesNo) = vbYes Then
                modifica()
                riempicombomagazzini()
                cancellatutto()
                ComboBox1.Text = ""
            End If
        Else
            ' A blocked or failed check leaves VUOTO at 1, so it is reset here for the next
            ' attempt.
            VUOTO = 0
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected warehouse by its ID, then records the deletion in Operazioni with the
    ''' current user from Principale.TextBox6.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo errore

        Dim SqlTestoQuery As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        SqlTestoQuery = "DELETE FROM Magazzino WHERE ID= " & MAGAZZINO(ComboBox1.SelectedIndex) & ""

        Dim Comando As New OleDb.OleDbCommand(SqlTestoQuery, objConnection)
        Dim objDataAdapter As OleDb.OleDbDataAdapter = CType(Comando.ExecuteScalar, OleDb.OleDbDataAdapter)

        ' The connection is closed after the delete and reopened for the log insert, so each
        ' statement runs on its own open/close cycle.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'Inserimento Operazione in DB
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strUtente As String
        strUtente = Principale.TextBox6.Text
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")


        ' Date and time are written into the SQL text, while Testo and Utente use positional ?
        ' markers. OLE DB binds those by order, so the two AddWithValue calls must stay in this
        ' order.
        SqlTestoQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Comando = New OleDb.OleDbCommand(SqlTestoQuery, objConnection)
        ' ComboBox1.Text still holds the deleted warehouse's name here, because the list is
        ' reloaded only after modifica returns.
        Comando.Parameters.AddWithValue("@Testo", "Eliminato il magazzino: " & ComboBox1.Text)
        Comando.Parameters.AddWithValue("@Utente", strUtente)
        objDataAdapter = CType(Comando.ExecuteScalar, OleDb.OleDbDataAdapter)

        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Shown only on success, since any error jumps past it to errore.
        MsgBox("Il magazzino è stato eliminato!")

errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String
            percorso = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub

    ''' <summary>
    ''' Sets VUOTO from the warehouse's net stock, worked out from Movimenti as loads, unloads and
    ''' transfers.
    ''' </summary>
    Private Sub controllamagazzino()
        On Error GoTo errore
        Dim Cmd1 As OleDbCommand
        Dim Cmd2 As OleDbCommand
        Dim Cmd3 As OleDbCommand
        Dim DtRd1 As OleDbDataReader
        Dim DtRd2 As OleDbDataReader
        Dim DtRd3 As OleDbDataReader
        Dim intRecords As Integer
        Dim strQuery As String
        Dim PRODOTTOIN As Integer
        Dim PRODOTTOOUT As Integer
        Dim PRODOTTOMOVIMENTATO As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Each SUM is preceded by a COUNT because SUM over no rows returns Null, which cannot be
        ' stored in an Integer. With no matching rows the total stays 0.
        strQuery = "SELECT count(*) FROM Movimenti WHERE Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
        Cmd1 = New OleDbCommand(strQuery, objConnection)
        DtRd1 = Cmd1.ExecuteReader
        DtRd1.Read()
        intRecords = DtRd1(0) 'get count
        DtRd1.Close() 'close datareader

        PRODOTTOIN = 0
        If intRecords > 0 Then
            strQuery = "SELECT sum(Quantita) FROM Movimenti WHERE Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
            Dim Cmd10 As OleDbCommand
            Dim DtRd10 As OleDbDataReader
            Cmd10 = New OleDbCommand(strQuery, objConnection)
            DtRd10 = Cmd10.ExecuteReader
            DtRd10.Read()
            PRODOTTOIN = DtRd10(0)
            DtRd10.Close()
        End If

        strQuery = "SELECT count(*) FROM Movimenti WHERE Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
        Cmd2 = New OleDbCommand(strQuery, objConnection)
        DtRd2 = Cmd2.ExecuteReader
        DtRd2.Read()
        intRecords = DtRd2(0) 'get count
        DtRd2.Close() 'close datareader

        PRODOTTOOUT = 0
        If intRecords > 0 Then
            strQuery = "SELECT sum(Quantita) FROM Movimenti WHERE Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
            Dim Cmd11 As OleDbCommand
            Dim DtRd11 As OleDbDataReader
            Cmd11 = New OleDbCommand(strQuery, objConnection)
            DtRd11 = Cmd11.ExecuteReader
            DtRd11.Read()
            PRODOTTOOUT = DtRd11(0)
            DtRd11.Close()
        End If

        ' Rows whose source and destination are the same warehouse are excluded, since they do not
        ' change this warehouse's stock.
        strQuery = "SELECT count(*) FROM Movimenti WHERE Tipologia='SPOSTAMENTO' and Magazzino1<>Magazzino2 and (Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex) & " or Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex) & ")"
        Cmd3 = New OleDbCommand(strQuery, objConnection)
        DtRd3 = Cmd3.ExecuteReader
        DtRd3.Read()
        intRecords = DtRd3(0) 'get count
        DtRd3.Close() 'close datareader

        PRODOTTOMOVIMENTATO = 0
        If intRecords > 0 Then
            ' Transfers between different warehouses count as outgoing when this warehouse is the
            ' source (Magazzino1) and as incoming when it is the destination (Magazzino2).
            strQuery = "SELECT sum(IIf(Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex) & ", Quantita, -Quantita)) FROM Movimenti WHERE Tipologia='SPOSTAMENTO' and Magazzino1<>Magazzino2 and (Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex) & " or Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex) & ")"
            Dim Cmd12 As OleDbCommand
            Dim DtRd12 As OleDbDataReader
            Cmd12 = New OleDbCommand(strQuery, objConnection)
            DtRd12 = Cmd12.ExecuteReader
            DtRd12.Read()
            PRODOTTOMOVIMENTATO = DtRd12(0)
            DtRd12.Close()
        End If


        ' Stock is loads minus unloads minus net transfers out (out less in). Example: 100 in, 60 out and 40 moved
        ' gives 100 > 100, which is false, so deletion is allowed. With 30 moved it gives 100 >
        ' 90, so deletion is blocked.
        If PRODOTTOIN > (PRODOTTOOUT + PRODOTTOMOVIMENTATO) Then
            MsgBox("Impossibile eliminare il magazzino" & Chr(13) & "E' necessario svuotare il magazzino prima di poterlo eliminare", MsgBoxStyle.Exclamation)
            VUOTO = 1
        Else
            VUOTO = 0
        End If



fine:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        If Err.Number <> 0 Then
            ' Any failure during the check counts as not empty, so Button1_Click skips the
            ' deletion.
            VUOTO = 1
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String
            percorso = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If


    End Sub
End Class
