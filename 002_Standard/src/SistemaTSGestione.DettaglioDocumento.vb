' Loads the line items of one selected document into a detail grid, and also refreshes the main
' list on a button click. RiempiListaDettaglioDocumento picks a source table from the document
' kind in TextBox2 and filters it by the key in TextBox6. Each branch opens the shared
' objConnection if it is closed, counts the matching rows, then reads exactly that many rows into
' DataGridView2, and closes the connection again. The text in column 1 is padded, column 4 gets a
' two-letter code taken from a tag inside that text, and column 5 gets an ID from Merce (except
' for electronic invoices). Button4_Click resets ProgressBar1 and then calls FixLista and
' RiempiLista, in that order.
Imports System.Data.OleDb

Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Target grid for the detail rows; columns 0 to 5 are filled by index, so the column order
    ''' must match the mapping in every branch.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Holds the document kind that selects the branch; only "Scontrino", "Fattura", "Ricevuta
    ''' Fiscale" and "Fattura Elettronica" load anything, and any other text leaves the grid cleared
    ''' and empty.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Button4_Click sets this bar to the range 0 to 10 and to value 0 before the refresh calls;
    ''' the detail loader never touches it.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    ''' <summary>
    ''' The grid is cleared before the Select, so it is emptied even when no branch matches. Every
    ''' branch opens the connection only if it is closed, but closes it at the end whenever it is
    ''' open, so the connection is left closed on return even if it was open on entry.
    ''' </summary>
    Private Sub RiempiListaDettaglioDocumento()
        '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
        '    CARICA LA LISTA DEI PRODOTTI/SERVIZI DELLA LISTA VISUALIZZATA NEL DETTAGLIO DELLA RIGA SELEZIONATA
        '    SE STORICODEL PARAMETRO è 'scontrino' carica i dati dallo storico delle vendite
        '    SE STORICODEL PARAMETRO è 'fattura' carica i dati dalla fattura
        '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

        DataGridView2.Rows.Clear()
        Select Case TextBox2.Text
            Case "Scontrino"
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                Dim strSql
                ' The row count is read first because the loop below runs a fixed number of times
                ' instead of testing Read; both queries must see the same rows for the count to
                ' match the rows returned.
                strSql = "SELECT Count(*) FROM StoricoListaVendite WHERE IDLista=?"
                Dim command As New OleDbCommand(strSql, objConnection)
                ' OleDb binds parameters by position, so the "?" name is ignored; the key goes in
                ' as the raw text of TextBox6.
                command.Parameters.AddWithValue("?", TextBox6.Text)
                Dim results As OleDbDataReader = command.ExecuteReader()
                results.Read()
                ' Count(*) always yields one row, so the single Read before this line is enough;
                ' the value is converted to Integer.
                Dim Contatore As Integer = results.Item(0)
                results.Close()
                If Contatore > 0 Then
                    strSql = "SELECT * FROM StoricoListaVendite WHERE IDLista=?"
                    Dim command1 As New OleDbCommand(strSql, objConnection)
                    command1.Parameters.AddWithValue("?", TextBox6.Text)
                    Dim results1 As OleDbDataReader = command1.ExecuteReader()
                    ' Runs Contatore times, and the return value of Read is not checked, so the
                    ' count from the first query is what decides how many grid rows are made.
                    For i = 0 To Contatore - 1
                        results1.Read()
                        ' Rows.Add(1) appends one row, and every cell below writes to RowCount -
                        ' 1, which is that newly added last row.
                        DataGridView2.Rows.Add(1)
                        ' Sales-history mapping: field 0 goes to column 0, field 3 to column 1,
                        ' field 4 to column 2, field 5 (through Principale.ControlloDecimali) to
                        ' column 3, field 14 to column 4 and field 2 to column 5, with no tag
                        ' parsing or Merce lookup.
                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = results1.Item(0)
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = results1.Item(3)
                        ' Appends one space for each value of u from the current length up to 32,
                        ' so the text ends at least 33 characters long. For example, a
                        ' 10-character text gets 23 spaces (10 to 32) and becomes 33 long, while a
                        ' text of 33 or more characters is left unchanged.
                        For u As Integer = DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.Length To 32
                            DataGridView2.Item(1, DataGridView2.RowCount - 1).Value &= " "
                        Next
                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = results1.Item(4)
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(results1.Item(5))
                        DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = results1.Item(14)
                        DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = results1.Item(2)
                    Next
                    results1.Close()
                End If
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Case "Fattura"
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                Dim strSql
                ' Invoice lines are matched on the Fattura column of ContenutoFattura, using the
                ' same count-then-read pattern as the sales branch.
                strSql = "SELECT Count(*) FROM ContenutoFattura WHERE Fattura=?"
                Dim command As New OleDbCommand(strSql, objConnection)
                command.Parameters.AddWithValue("?", TextBox6.Text)
                Dim results As OleDbDataReader = command.ExecuteReader()
                results.Read()
                Dim Contatore As Integer = results.Item(0)
                results.Close()
                If Contatore > 0 Then
                    strSql = "SELECT * FROM ContenutoFattura WHERE Fattura=?"
                    Dim command1 As New OleDbCommand(strSql, objConnection)
                    command1.Parameters.AddWithValue("?", TextBox6.Text)
                    Dim results1 As OleDbDataReader = command1.ExecuteReader()
                    For i = 0 To Contatore - 1
                        results1.Read()
                        DataGridView2.Rows.Add(1)
                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = results1.Item(0)
                        ' Column 1 takes field 2 here, and field 4 fills column 2, unlike the
                        ' sales-history field layout.
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = results1.Item(2)

                        For u As Integer = DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.Length To 32
                            DataGridView2.Item(1, DataGridView2.RowCount - 1).Value &= " "
                        Next

                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = results1.Item(4)

                        ' Field 6 multiplies the base in field 9 directly, so it must be a
                        ' fraction: 10 with 0.22 gives 10 + 2.2 = 12.2. Math.Round with no mode
                        ' rounds midpoints to even, and the result then passes through
                        ' Principale.ControlloDecimali.
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(Math.Round(results1.Item(9) + (results1.Item(9) * results1.Item(6)), 2))

                        ' The tags are tested one after another and each match overwrites column
                        ' 4, so if the text holds several tags, the one tested last wins (IC over
                        ' all the others). With no tag, column 4 of the new row stays empty. Each
                        ' tag must be preceded by a space, and the padding does not interfere
                        ' because it only adds spaces at the end.
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AA)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AA"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (TK)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "TK"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FC)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FC"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FV)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FV"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SV)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SV"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SP)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SP"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AD)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AD"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AS)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AS"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SR)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SR"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (CT)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "CT"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (PI)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "PI"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (IC)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "IC"

                        ' Column 5 gets the Merce ID whose CODINT equals field 8, or the string
                        ' "0" when field 8 is empty or no Merce row matches.
                        If results1.Item(8) <> "" Then
                            ' The code is placed into the SQL text rather than bound as a
                            ' parameter, so single quotes are doubled to keep the literal intact;
                            ' for example, O'K becomes 'O''K'.
                            strSql = "SELECT ID FROM Merce WHERE CODINT='" & results1.Item(8).ToString.Replace("'", "''") & "'"
                            Dim cmd As New OleDbCommand(strSql, objConnection)
                            ' This second reader is opened on the same connection while results1
                            ' is still open, and it is closed before the next row is read.
                            Dim qst As OleDbDataReader = cmd.ExecuteReader
                            ' Only the first matching ID is used; column 5 therefore holds either
                            ' the ID value from the database or the string "0".
                            If qst.Read() Then DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = qst.Item(0) Else DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = "0"
                            qst.Close()
                        Else
                            DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = "0"
                        End If

                    Next
                    results1.Close()
                End If
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Case "Ricevuta Fiscale"
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                Dim strSql
                ' Receipt lines live in ContenutoRicevutaFiscale but are keyed by a column also
                ' named Fattura; the field layout and price formula match the invoice branch.
                strSql = "SELECT Count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=?"
                Dim command As New OleDbCommand(strSql, objConnection)
                command.Parameters.AddWithValue("?", TextBox6.Text)
                Dim results As OleDbDataReader = command.ExecuteReader()
                results.Read()
                Dim Contatore As Integer = results.Item(0)
                results.Close()
                If Contatore > 0 Then
                    strSql = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=?"
                    Dim command1 As New OleDbCommand(strSql, objConnection)
                    command1.Parameters.AddWithValue("?", TextBox6.Text)
                    Dim results1 As OleDbDataReader = command1.ExecuteReader()
                    For i = 0 To Contatore - 1
                        results1.Read()
                        DataGridView2.Rows.Add(1)
                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = results1.Item(0)
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = results1.Item(2)

                        For u As Integer = DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.Length To 32
                            DataGridView2.Item(1, DataGridView2.RowCount - 1).Value &= " "
                        Next

                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = results1.Item(4)

                        ' Same price rule as the invoice branch: field 9 plus field 9 times the
                        ' fraction in field 6, rounded to two places.
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(Math.Round(results1.Item(9) + (results1.Item(9) * results1.Item(6)), 2))

                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AA)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AA"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (TK)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "TK"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FC)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FC"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FV)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FV"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SV)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SV"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SP)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SP"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AD)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AD"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AS)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AS"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SR)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SR"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (CT)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "CT"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (PI)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "PI"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (IC)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "IC"

                        If results1.Item(8) <> "" Then
                            ' Unlike the invoice branch, any exception during the Merce lookup is
                            ' caught and column 5 falls back to "0", so a failed lookup does not
                            ' stop the loop.
                            Try
                                strSql = "SELECT ID FROM Merce WHERE CODINT='" & results1.Item(8).ToString.Replace("'", "''") & "'"
                                Dim cmd As New OleDbCommand(strSql, objConnection)
                                Dim qst As OleDbDataReader = cmd.ExecuteReader
                                If qst.Read() Then DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = qst.Item(0) Else DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = "0"
                                qst.Close()
                            Catch ex As Exception
                                DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = "0"
                            End Try
                        Else
                            DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = "0"
                        End If


                    Next
                    results1.Close()
                End If
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Case "Fattura Elettronica"
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                Dim strSql
                ' Electronic-invoice lines come from
                ' FattureElettronichePR12CorpoSalvaDatiBeniServiziDL, filtered by IDFattura.
                strSql = "SELECT Count(*) FROM FattureElettronichePR12CorpoSalvaDatiBeniServiziDL WHERE IDFattura=?"
                Dim command As New OleDbCommand(strSql, objConnection)
                command.Parameters.AddWithValue("?", TextBox6.Text)
                Dim results As OleDbDataReader = command.ExecuteReader()
                results.Read()
                Dim Contatore As Integer = results.Item(0)
                results.Close()
                If Contatore > 0 Then
                    strSql = "SELECT * FROM FattureElettronichePR12CorpoSalvaDatiBeniServiziDL WHERE IDFattura=?"
                    Dim command1 As New OleDbCommand(strSql, objConnection)
                    command1.Parameters.AddWithValue("?", TextBox6.Text)
                    Dim results1 As OleDbDataReader = command1.ExecuteReader()
                    For i = 0 To Contatore - 1
                        results1.Read()
                        DataGridView2.Rows.Add(1)
                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = results1.Item(0)
                        ' Column 1 takes field 6 here, and that text is padded and scanned for
                        ' tags as in the other branches.
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = results1.Item(6)

                        For u As Integer = DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.Length To 32
                            DataGridView2.Item(1, DataGridView2.RowCount - 1).Value &= " "
                        Next

                        ' Field 7 is shown as text with dots turned into commas, so a stored 1.50
                        ' displays as 1,50.
                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = results1.Item(7).ToString.Replace(".", ",")

                        ' Here the rate in field 13 is a percentage and is divided by 100 first:
                        ' base 10 with 22 gives 10 + 10 × 0.22 = 12.2, rounded to two places.
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(Math.Round(results1.Item(11) + (results1.Item(11) * (results1.Item(13) / 100)), 2))

                        ' Column 4 defaults to "AA" before the tag checks, so in this branch it is
                        ' never empty, unlike the invoice and receipt branches. Column 5 is not
                        ' set here and stays empty.
                        DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AA"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AA)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AA"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (TK)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "TK"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FC)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FC"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FV)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FV"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SV)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SV"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SP)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SP"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AD)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AD"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AS)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AS"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SR)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SR"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (CT)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "CT"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (PI)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "PI"
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (IC)") Then DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "IC"
                    Next
                    ' Closes the line reader before the connection is closed below.
                    results1.Close()
                End If
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the main list; FixLista runs before RiempiLista, so the list is rebuilt only after
    ''' FixLista has finished.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ' Minimum and Value are set to 0 before Maximum, so each assignment stays inside the bar's
        ' current range.
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 10

        FixLista()                                      'AGGIUSTA EVENTUALI ERRORI NELLA LISTA MERCE

        RiempiLista()

    End Sub

End Class
