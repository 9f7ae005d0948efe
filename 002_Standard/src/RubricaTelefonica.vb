' Shows a searchable phone book built from four tables (Anagrafica, Fornitori, Dipendenti,
' Rappresentanti) in one grid, then shows address details, opens the matching card, or prints the
' list. The flow starts when TextBox1_TextChanged turns the search text and the selected radio
' button into a shared SQL filter and its LIKE value. RiempiLista then calls one fill method per
' checked category, and each appends its rows after the last ones written. Every grid row keeps
' its record ID in hidden column 0 and a type label in column 1, and riempicampi, aprischeda and
' the print handler use that pair to find the record again. Printing runs 30 rows per page, with
' paging state kept in form fields across the PrintPage calls.
Imports System.Data.OleDb
Imports System.IO
Imports System.Math
Imports System.Data


Public Class RubricaTelefonica
    ''' <summary>
    ''' One connection shared by every method; each opens it only when closed and closes it when
    ''' done. The data source is read from Principale.TextBox5 once, when this form is constructed,
    ''' so a later change to that box does not reach an open instance.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Index of the next free grid row: each fill method writes its rows starting here and then
    ''' moves it past them.
    ''' </summary>
    Dim NrigheLista As Integer = 0
    ''' <summary>
    ''' SQL fragment appended after "WHERE 1"; empty means no filter, and each "?" in it is one
    ''' positional parameter.
    ''' </summary>
    Dim varFiltro As String = ""
    ''' <summary>
    ''' Value bound to every "?" of varFiltro, already wrapped in % wildcards for LIKE.
    ''' </summary>
    Dim varParametro As String = ""
    ''' <summary>
    ''' Total pages for the print run; set before printing and again when a run ends.
    ''' </summary>
    Dim NumPagine As Integer
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' One-based number of the page being printed, carried between PrintPage calls.
    ''' </summary>
    Dim NumPagParziale As Integer = 1
    ''' <summary>
    ''' STARTC and ENDC bound the grid rows of the current page as [STARTC, ENDC); each page begins
    ''' where the previous one ended.
    ''' </summary>
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    ''' <summary>
    ''' Count of rows already handled by PrintPage (last row index + 1).
    ''' </summary>
    Dim RIGHEfatte As Integer = 0
    Private RigaI As Integer = 0
    Private Sub RubricaTelefonica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Column 0 holds the record ID, which stays in the grid for lookups but is hidden from the
        ' user.
        DataGridView4.Columns(0).Visible = False

    End Sub
    Private Sub AggiungiParametri(ByVal comando As OleDbCommand)
        ' Splitting on "?" gives one more piece than there are marks. Example: " AND Tel1 LIKE ?
        ' OR Tel2 LIKE ?" gives 3 pieces, so 2 parameters; an empty filter gives 1 piece, so none.
        Dim NumParametri As Integer = varFiltro.Split("?"c).Length - 1
        For p As Integer = 1 To NumParametri
            comando.Parameters.AddWithValue("@p" & p.ToString, varParametro)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the whole list from the current filter: clears the detail boxes and the grid, then
    ''' appends each checked category in a fixed order (clients, suppliers, employees,
    ''' representatives).
    ''' </summary>
    Private Sub RiempiLista()
        On Error GoTo Gestione
        cancCampi()

        ' The grid and NrigheLista are reset together because the fill methods write rows by
        ' absolute index starting from NrigheLista.
        DataGridView4.Rows.Clear()
        NrigheLista = 0
        ' Each fill method handles and logs its own errors, so a failure in one category does not
        ' stop the ones after it.
        If CheckBox1.Checked = True Then
            RiempiClienti()
        End If
        If CheckBox2.Checked = True Then
            RiempiFornitori()
        End If
        If CheckBox3.Checked = True Then
            RiempiDipendenti()
        End If
        If CheckBox4.Checked = True Then
            RiempiRappresentanti()
        End If
Gestione: If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Fills client rows in two passes. First a count query sizes the block of blank rows, then a
    ''' second query with the same filter and parameters fills them by index.
    ''' </summary>
    Private Sub RiempiClienti()
        On Error GoTo Gestione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ncredito As Integer
        ' "WHERE 1" is always true, so the filter (which starts with " AND ...") can be appended
        ' as is, and an empty filter returns every row.
        Dim QueryCredito As String = "SELECT count(*) FROM Anagrafica WHERE 1" & varFiltro
        Dim CMDCredito As New OleDbCommand(QueryCredito, objConnection)
        AggiungiParametri(CMDCredito)
        ' The count query returns one row with one column, read once and closed before the next
        ' command runs on the same connection.
        Dim DRCreditoNC As OleDbDataReader = CMDCredito.ExecuteReader()
        DRCreditoNC.Read()
        ncredito = DRCreditoNC.Item(0)
        DRCreditoNC.Close()
        If ncredito > 0 Then
            ' Rows.Add with an integer adds that many empty rows in one call. The loop below then
            ' writes into them at offsets from NrigheLista.
            DataGridView4.Rows.Add(ncredito)
            ' Clients use SELECT * and read fields by position. Positions 0, 1, 2, 3 go to grid
            ' columns 0, 2, 3, 4, and positions 20, 21, 24, 25, 18, 19 go to columns 5 through 10.
            ' A change in Anagrafica's column order changes what appears.
            QueryCredito = "SELECT * FROM Anagrafica WHERE 1 " & varFiltro
            Dim CMD As New OleDbCommand(QueryCredito, objConnection)
            AggiungiParametri(CMD)
            Dim RisultatoQuery As OleDbDataReader = CMD.ExecuteReader
            Dim IDX As Integer = 0
            ' Reads exactly ncredito rows, so it relies on the second query returning at least as
            ' many rows as the count did.
            For aaa As Integer = 0 To ncredito - 1
                RisultatoQuery.Read()
                IDX = aaa + NrigheLista
                DataGridView4.Rows(IDX).Cells(0).Value = RisultatoQuery.Item(0).ToString
                ' The type label in column 1 is what riempicampi, aprischeda and PrintPage use to
                ' choose the table again.
                DataGridView4.Rows(IDX).Cells(1).Value = "CLIENTE"
                DataGridView4.Rows(IDX).Cells(2).Value = RisultatoQuery.Item(1).ToString
                DataGridView4.Rows(IDX).Cells(3).Value = RisultatoQuery.Item(2).ToString
                DataGridView4.Rows(IDX).Cells(4).Value = RisultatoQuery.Item(3).ToString
                DataGridView4.Rows(IDX).Cells(5).Value = RisultatoQuery.Item(20).ToString
                DataGridView4.Rows(IDX).Cells(6).Value = RisultatoQuery.Item(21).ToString
                DataGridView4.Rows(IDX).Cells(7).Value = RisultatoQuery.Item(24).ToString
                DataGridView4.Rows(IDX).Cells(8).Value = RisultatoQuery.Item(25).ToString
                DataGridView4.Rows(IDX).Cells(9).Value = RisultatoQuery.Item(18).ToString
                DataGridView4.Rows(IDX).Cells(10).Value = RisultatoQuery.Item(19).ToString
            Next
            RisultatoQuery.Close()
            ' Clients are always filled first, when NrigheLista is still 0, so this equals
            ' NrigheLista + ncredito.
            NrigheLista = ncredito
        End If
        ' The connection is closed after each category, and the next fill method opens it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Gestione: If Err.Number <> 0 Then
            ' The connection is closed first so the next call can reopen it; the message and the
            ' Error.log line follow the same format as the other handlers.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Same two-pass fill as RiempiClienti, for the Fornitori table, labelled "FORNITORE".
    ''' </summary>
    Private Sub RiempiFornitori()
        On Error GoTo Gestione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ncredito As Integer
        Dim QueryCredito As String = "SELECT count(*) FROM Fornitori WHERE 1 " & varFiltro
        Dim CMDCredito As New OleDbCommand(QueryCredito, objConnection)
        AggiungiParametri(CMDCredito)
        Dim DRCreditoNC As OleDbDataReader = CMDCredito.ExecuteReader()
        DRCreditoNC.Read()
        ncredito = DRCreditoNC.Item(0)
        DRCreditoNC.Close()
        If ncredito > 0 Then
            DataGridView4.Rows.Add(ncredito)
            ' Named columns in a fixed order map one-to-one onto grid columns 0 and 2 to 10, so
            ' this does not depend on the table's column order.
            QueryCredito = "SELECT ID,RagioneSociale,Cognome,Nome,Tel1,Tel2,Cell1,Cell2,Mail1,Mail2 FROM Fornitori WHERE 1 " & varFiltro
            Dim CMD As New OleDbCommand(QueryCredito, objConnection)
            AggiungiParametri(CMD)
            Dim RisultatoQuery As OleDbDataReader = CMD.ExecuteReader
            For aaa As Integer = 0 To ncredito - 1
                RisultatoQuery.Read()
                DataGridView4.Item(0, aaa + NrigheLista).Value = RisultatoQuery.Item(0).ToString
                DataGridView4.Item(1, aaa + NrigheLista).Value = "FORNITORE"
                DataGridView4.Item(2, aaa + NrigheLista).Value = RisultatoQuery.Item(1).ToString
                DataGridView4.Item(3, aaa + NrigheLista).Value = RisultatoQuery.Item(2).ToString
                DataGridView4.Item(4, aaa + NrigheLista).Value = RisultatoQuery.Item(3).ToString
                DataGridView4.Item(5, aaa + NrigheLista).Value = RisultatoQuery.Item(4).ToString
                DataGridView4.Item(6, aaa + NrigheLista).Value = RisultatoQuery.Item(5).ToString
                DataGridView4.Item(7, aaa + NrigheLista).Value = RisultatoQuery.Item(6).ToString
                DataGridView4.Item(8, aaa + NrigheLista).Value = RisultatoQuery.Item(7).ToString
                DataGridView4.Item(9, aaa + NrigheLista).Value = RisultatoQuery.Item(8).ToString
                DataGridView4.Item(10, aaa + NrigheLista).Value = RisultatoQuery.Item(9).ToString
            Next
            RisultatoQuery.Close()
            ' Moves the next free row past this block so the following category appends below it.
            NrigheLista = NrigheLista + ncredito
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Gestione: If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Same two-pass fill for the Dipendenti table, labelled "DIPENDENTE", with the same
    ''' named-column mapping as suppliers.
    ''' </summary>
    Private Sub RiempiDipendenti()
        On Error GoTo Gestione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ncredito As Integer
        Dim QueryCredito As String = "SELECT count(*) FROM Dipendenti WHERE 1 " & varFiltro
        Dim CMDCredito As New OleDbCommand(QueryCredito, objConnection)
        AggiungiParametri(CMDCredito)
        Dim DRCreditoNC As OleDbDataReader = CMDCredito.ExecuteReader()
        DRCreditoNC.Read()
        ncredito = DRCreditoNC.Item(0)
        DRCreditoNC.Close()
        If ncredito > 0 Then
            DataGridView4.Rows.Add(ncredito)
            QueryCredito = "SELECT ID,RagioneSociale,Cognome,Nome,Tel1,Tel2,Cell1,Cell2,Mail1,Mail2 FROM Dipendenti WHERE 1 " & varFiltro
            Dim CMD As New OleDbCommand(QueryCredito, objConnection)
            AggiungiParametri(CMD)
            Dim RisultatoQuery As OleDbDataReader = CMD.ExecuteReader
            For aaa As Integer = 0 To ncredito - 1
                RisultatoQuery.Read()
                DataGridView4.Item(0, aaa + NrigheLista).Value = RisultatoQuery.Item(0).ToString
                DataGridView4.Item(1, aaa + NrigheLista).Value = "DIPENDENTE"
                DataGridView4.Item(2, aaa + NrigheLista).Value = RisultatoQuery.Item(1).ToString
                DataGridView4.Item(3, aaa + NrigheLista).Value = RisultatoQuery.Item(2).ToString
                DataGridView4.Item(4, aaa + NrigheLista).Value = RisultatoQuery.Item(3).ToString
                DataGridView4.Item(5, aaa + NrigheLista).Value = RisultatoQuery.Item(4).ToString
                DataGridView4.Item(6, aaa + NrigheLista).Value = RisultatoQuery.Item(5).ToString
                DataGridView4.Item(7, aaa + NrigheLista).Value = RisultatoQuery.Item(6).ToString
                DataGridView4.Item(8, aaa + NrigheLista).Value = RisultatoQuery.Item(7).ToString
                DataGridView4.Item(9, aaa + NrigheLista).Value = RisultatoQuery.Item(8).ToString
                DataGridView4.Item(10, aaa + NrigheLista).Value = RisultatoQuery.Item(9).ToString
            Next
            RisultatoQuery.Close()
            NrigheLista = NrigheLista + ncredito
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Gestione: If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Same two-pass fill for the Rappresentanti table, labelled "RAPPRESENTANTE", appended after
    ''' every other checked category.
    ''' </summary>
    Private Sub RiempiRappresentanti()
        On Error GoTo Gestione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ncredito As Integer
        Dim QueryCredito As String = "SELECT count(*) FROM Rappresentanti WHERE 1 " & varFiltro
        Dim CMDCredito As New OleDbCommand(QueryCredito, objConnection)
        AggiungiParametri(CMDCredito)
        Dim DRCreditoNC As OleDbDataReader = CMDCredito.ExecuteReader()
        DRCreditoNC.Read()
        ncredito = DRCreditoNC.Item(0)
        DRCreditoNC.Close()
        If ncredito > 0 Then
            DataGridView4.Rows.Add(ncredito)
            QueryCredito = "SELECT ID,RagioneSociale,Cognome,Nome,Tel1,Tel2,Cell1,Cell2,Mail1,Mail2 FROM Rappresentanti WHERE 1 " & varFiltro
            Dim CMD As New OleDbCommand(QueryCredito, objConnection)
            AggiungiParametri(CMD)
            Dim RisultatoQuery As OleDbDataReader = CMD.ExecuteReader
            For aaa As Integer = 0 To ncredito - 1
                RisultatoQuery.Read()
                DataGridView4.Item(0, aaa + NrigheLista).Value = RisultatoQuery.Item(0).ToString
                DataGridView4.Item(1, aaa + NrigheLista).Value = "RAPPRESENTANTE"
                DataGridView4.Item(2, aaa + NrigheLista).Value = RisultatoQuery.Item(1).ToString
                DataGridView4.Item(3, aaa + NrigheLista).Value = RisultatoQuery.Item(2).ToString
                DataGridView4.Item(4, aaa + NrigheLista).Value = RisultatoQuery.Item(3).ToString
                DataGridView4.Item(5, aaa + NrigheLista).Value = RisultatoQuery.Item(4).ToString
                DataGridView4.Item(6, aaa + NrigheLista).Value = RisultatoQuery.Item(5).ToString
                DataGridView4.Item(7, aaa + NrigheLista).Value = RisultatoQuery.Item(6).ToString
                DataGridView4.Item(8, aaa + NrigheLista).Value = RisultatoQuery.Item(7).ToString
                DataGridView4.Item(9, aaa + NrigheLista).Value = RisultatoQuery.Item(8).ToString
                DataGridView4.Item(10, aaa + NrigheLista).Value = RisultatoQuery.Item(9).ToString
            Next
            RisultatoQuery.Close()
            NrigheLista = NrigheLista + ncredito
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Gestione: If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Only rebuilds the shared filter and its parameter; the grid is refilled by Button1. Example:
    ''' text "ros" with RadioButton2 gives " AND Cognome LIKE ?" with the value "%ros%".
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        On Error GoTo Gestione
        ' If no radio button is checked, the filter stays empty, so the list shows every row and
        ' no parameters are added.
        varFiltro = ""
        varParametro = "%" & TextBox1.Text & "%"
        If RadioButton1.Checked = True Then 'Ragione Sociale
            varFiltro = " AND RagioneSociale LIKE ?"
        End If
        If RadioButton2.Checked = True Then 'Cognome
            varFiltro = " AND Cognome LIKE ?"
        End If
        If RadioButton3.Checked = True Then 'Nome
            varFiltro = " AND Nome LIKE ?"
        End If
        If RadioButton4.Checked = True Then 'Telefono
            ' The phone, mobile and e-mail choices each hold two "?" marks, which
            ' AggiungiParametri counts to add two parameters with the same value.
            varFiltro = " AND Tel1 LIKE ? OR Tel2 LIKE ?"
        End If
        If RadioButton5.Checked = True Then 'Cellulare
            varFiltro = " AND Cell1 LIKE ? OR Cell2 LIKE ?"
        End If
        If RadioButton6.Checked = True Then 'E-Mail
            varFiltro = " AND Mail1 LIKE ? OR Mail2 LIKE ?"
        End If
Gestione: If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged

    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged

    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged

    End Sub

    Private Sub DataGridView4_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        ' Row index -1 is the column header, which has no record to show.
        If e.RowIndex = -1 Then
            Exit Sub
        End If
        riempicampi()

    End Sub

    Private Sub DataGridView4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Shows the address details of the current row. It uses the type label in column 1 to pick the
    ''' table and the hidden ID in column 0 to find the record, then reads fields by position.
    ''' </summary>
    Private Sub riempicampi()
        On Error GoTo Gestione
        cancCampi()
        Dim query As String
        Dim tabella As String = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' If the label matches none of the four values, tabella stays empty, the query cannot run,
        ' and control passes to the handler below.
        If DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value = "CLIENTE" Then
            tabella = "Anagrafica"
        End If
        If DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value = "FORNITORE" Then
            tabella = "Fornitori"
        End If
        If DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value = "DIPENDENTE" Then
            tabella = "Dipendenti"
        End If
        If DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value = "RAPPRESENTANTE" Then
            tabella = "Rappresentanti"
        End If
        ' The ID is placed in the SQL text without quotes.
        query = "SELECT * FROM " & tabella & " WHERE ID=" & DataGridView4.Item(0, DataGridView4.CurrentRow.Index).Value
        Dim CMD As New OleDbCommand(query, objConnection)
        Dim RisultatoQuery As OleDbDataReader = CMD.ExecuteReader
        RisultatoQuery.Read()

        ' Builds " Via <8>  N° <9>  ,  <7> (<31>)  ,  C.A.P. <10>  -  <11>" from field positions.
        ' The line below uses the same pattern with positions 13, 14, 12, 32, 15 and 16.
        TextBox2.Text = " Via " & RisultatoQuery.Item(8).ToString & "  N° " & RisultatoQuery.Item(9).ToString & "  ,  " & RisultatoQuery.Item(7).ToString & " (" & RisultatoQuery.Item(31).ToString & ")" & "  ,  " & "C.A.P. " & RisultatoQuery.Item(10).ToString & "  -  " & RisultatoQuery.Item(11).ToString
        TextBox3.Text = " Via " & RisultatoQuery.Item(13).ToString & "  N° " & RisultatoQuery.Item(14).ToString & "  ,  " & RisultatoQuery.Item(12).ToString & " (" & RisultatoQuery.Item(32).ToString & ")" & "  ,  " & "C.A.P. " & RisultatoQuery.Item(15).ToString & "  -  " & RisultatoQuery.Item(16).ToString
        ' Joins fields 26 to 29 with no separator between them.
        TextBox26.Text = RisultatoQuery.Item(26).ToString & RisultatoQuery.Item(27).ToString & RisultatoQuery.Item(28).ToString & RisultatoQuery.Item(29).ToString

        RisultatoQuery.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Gestione: If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Clears the three detail boxes, so a failed lookup leaves them empty instead of showing the
    ''' previous record.
    ''' </summary>
    Private Sub cancCampi()
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox26.Text = ""

    End Sub

    Private Sub DataGridView4_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellDoubleClick
        ' A double-click on the header (row -1) is ignored.
        If e.RowIndex = -1 Then
            Exit Sub
        End If
        aprischeda()
    End Sub
    ''' <summary>
    ''' Opens the card form that matches the current row's type label, as an MDI child of
    ''' Principale. The "RAPPRESENTANTE" case does nothing.
    ''' </summary>
    Private Sub aprischeda()
        On Error GoTo Gestione
        Dim valore As String = DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value
        If valore = "CLIENTE" Then
            ' The card takes its client from the phone book's current row.
            Principale.TextSchedaCli.Text = "6"
            ' Closing the default instance first means Show works on a fresh instance, which loads
            ' again and picks up the row it was given.
            SchedaCliente.Close()
            SchedaCliente.MdiParent = Principale
            SchedaCliente.Show()
        End If
        If valore = "FORNITORE" Then
            SchedaFornitore.MdiParent = Principale
            SchedaFornitore.Show()
        End If
        If valore = "DIPENDENTE" Then
            SchedaDipendente.MdiParent = Principale
            SchedaDipendente.Show()
        End If
        If valore = "RAPPRESENTANTE" Then

        End If
Gestione: If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Rebuilds the filter before filling, so a radio button changed after typing still takes
        ' effect, since the radio handlers are empty. With empty text the filter from the last
        ' text change stays in place.
        If TextBox1.Text <> "" Then TextBox1_TextChanged(TextBox1, EventArgs.Empty)
        RiempiLista()
    End Sub

    Private Sub RubricaTelefonica_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub
    ''' <summary>
    ''' Sets up the page count, then opens a fresh landscape print preview of PrintDocument1.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If DataGridView4.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView4.Rows.Count
            ' 30 rows per page. The -0.01 stops an exact multiple from adding a page. Example: 30
            ' rows gives Int(1 + 0.99) = 1 page, 31 rows gives Int(1 + 1.023) = 2 pages, and 60
            ' rows gives 2 pages.
            NumPagine = Int(1 + (DataGridView4.Rows.Count / 30 - 0.01))
        End If

        ' The previous dialog is disposed and replaced, so every click starts with a new preview.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintPreviewDialog1.Document = PrintDocument1
        ' A printer name set in Principale.TextBox8 replaces the default printer; an empty box
        ' keeps the default.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Called once per page. It draws rows [STARTC, ENDC) of the grid as text lines, and the form
    ''' fields carry the page position from one call to the next.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Errors are ignored only while the connection opens and the fonts are created; from the
        ' GoTo below they go to the handler.
        On Error Resume Next
        Dim CMD As New OleDbCommand
        Dim queryString As String
        Dim queryString2 As String
        Dim tabella As String = ""
        Dim ContaCampi As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        CMD.Connection = objConnection
        queryString2 = ""
        Dim i As Integer = 0
        Dim font8 As New Font("Arial", 8)
        Dim font10 As New Font("Arial", 10)
        Dim font11b As New Font("Arial", 11, FontStyle.Bold)
        Dim font10b As New Font("Arial", 10)

        Dim fonttitolo As New Font("Arial", 16, FontStyle.Bold)
        Dim font7b As New Font("Arial", 7, FontStyle.Bold)
        Dim font8b As New Font("Arial", 8)
        Dim font6 As New Font("Arial", 6)

        On Error GoTo Gestione
        ' On the last page the slice ends at the total row count; otherwise it advances by 30.
        ' Example: 45 rows gives pages [0,30) and [30,45).
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 30
        End If

        ' Each row is assembled into queryString2 from the ticked fields, drawn, and then the
        ' string is cleared.
        For R As Integer = STARTC To ENDC - 1
            ContaCampi = 0
            ' Equivalent to RIGHEfatte < NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' CheckBox5 to CheckBox15 pick which grid columns are printed. Apart from the
                ' type, a field is printed only when its cell is non-empty. The second phone,
                ' mobile and e-mail values follow their labelled partner without a label.
                If CheckBox5.Checked = True Then
                    queryString2 = queryString2 & "Tipo : " & DataGridView4.Rows(R).Cells(1).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox6.Checked = True And DataGridView4.Rows(R).Cells(2).Value <> "" Then
                    queryString2 = queryString2 & "Rag. Soc. : " & DataGridView4.Rows(R).Cells(2).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox7.Checked = True And DataGridView4.Rows(R).Cells(3).Value <> "" Then
                    queryString2 = queryString2 & "Cognome : " & DataGridView4.Rows(R).Cells(3).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox8.Checked = True And DataGridView4.Rows(R).Cells(4).Value <> "" Then
                    queryString2 = queryString2 & "Nome : " & DataGridView4.Rows(R).Cells(4).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox10.Checked = True And DataGridView4.Rows(R).Cells(5).Value <> "" Then
                    queryString2 = queryString2 & "Tel :" & DataGridView4.Rows(R).Cells(5).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox11.Checked = True And DataGridView4.Rows(R).Cells(6).Value <> "" Then
                    queryString2 = queryString2 & DataGridView4.Rows(R).Cells(6).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox12.Checked = True And DataGridView4.Rows(R).Cells(7).Value <> "" Then
                    queryString2 = queryString2 & "Cell : " & DataGridView4.Rows(R).Cells(7).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox13.Checked = True And DataGridView4.Rows(R).Cells(8).Value <> "" Then
                    queryString2 = queryString2 & DataGridView4.Rows(R).Cells(8).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox14.Checked = True And DataGridView4.Rows(R).Cells(9).Value <> "" Then
                    queryString2 = queryString2 & "E-Mail : " & DataGridView4.Rows(R).Cells(9).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                If CheckBox15.Checked = True And DataGridView4.Rows(R).Cells(10).Value <> "" Then
                    queryString2 = queryString2 & DataGridView4.Rows(R).Cells(10).Value & "   "
                    ContaCampi = ContaCampi + 1
                End If
                ' The address is not in the grid, so each row with this option runs its own lookup
                ' by type label and ID, as in riempicampi.
                If CheckBox9.Checked = True Then 'Indirizzo Residenza
                    If DataGridView4.Item(1, R).Value = "CLIENTE" Then
                        tabella = "Anagrafica"
                    End If
                    If DataGridView4.Item(1, R).Value = "FORNITORE" Then
                        tabella = "Fornitori"
                    End If
                    If DataGridView4.Item(1, R).Value = "DIPENDENTE" Then
                        tabella = "Dipendenti"
                    End If
                    If DataGridView4.Item(1, R).Value = "RAPPRESENTANTE" Then
                        tabella = "Rappresentanti"
                    End If
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    queryString = "SELECT * FROM " & tabella & " WHERE ID=" & DataGridView4.Item(0, R).Value
                    Dim CMD2 As New OleDbCommand(queryString, objConnection)
                    Dim RisultatoQuery As OleDbDataReader = CMD2.ExecuteReader
                    RisultatoQuery.Read()
                    'Indirizzo Residenza
                    queryString2 = queryString2 & " Via " & RisultatoQuery.Item(8).ToString & "  N° " & RisultatoQuery.Item(9).ToString & "  ,  " & RisultatoQuery.Item(7).ToString & " (" & RisultatoQuery.Item(31).ToString & ")" & "  ,  " & "C.A.P. " & RisultatoQuery.Item(10).ToString & "  -  " & RisultatoQuery.Item(11).ToString
                    RisultatoQuery.Close()
                    ' The address counts as 5 fields when choosing the font size.
                    ContaCampi = ContaCampi + 5
                End If
                ' More than 10 counted fields switches to the 6-point font so the line fits.
                ' Example: type, company, surname, name and phone plus the address make 10, which
                ' still uses 8-point; one more field makes 11.
                If ContaCampi > 10 Then
                    ' Rows are 25 units apart, and each page shifts up by 30 rows × 25. Example:
                    ' row 31 on page 2 is drawn at 40 + 775 - 750 = 65.
                    e.Graphics.DrawString(queryString2, font6, Brushes.Black, 40, 40 + (R * 25) - ((NumPagParziale - 1) * (30 * 25)))
                Else
                    e.Graphics.DrawString(queryString2, font8b, Brushes.Black, 40, 40 + (R * 25) - ((NumPagParziale - 1) * (30 * 25)))
                End If
            End If
            queryString2 = ""
            ' Recorded even when the row was skipped, so the count follows the loop position.
            RIGHEfatte = R + 1
        Next
        ' After the last page, all paging state is reset and the counts are taken again from the
        ' grid. A second run of the document, such as printing from the preview, then starts from
        ' row 0.
        If NumPagParziale >= NumPagine Then
            ' HasMorePages is Boolean, so 0 becomes False and ends the run, and 1 below becomes
            ' True and requests another PrintPage call.
            e.HasMorePages = 0
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView4.Rows.Count
            NumPagine = Int(1 + (DataGridView4.Rows.Count / 30 - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            e.HasMorePages = 1
            NumPagParziale = NumPagParziale + 1
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        LiberaFont(font8, font10, font11b, font10b, fonttitolo, font7b, font8b, font6)
' On error the connection and fonts are released and the paging fields reset, so the next print
' run starts from the first page; then the error is reported and logged.
Gestione: If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            LiberaFont(font8, font10, font11b, font10b, fonttitolo, font7b, font8b, font6)
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Disposes each font passed to it and skips any that are Nothing; PrintPage calls it on both
    ''' the normal and the error path.
    ''' </summary>
    Private Sub LiberaFont(ByVal ParamArray fonts() As Font)
        For Each f As Font In fonts
            If f IsNot Nothing Then f.Dispose()
        Next
    End Sub

End Class
