' Searches the Anagrafica client table using the form's text boxes and radio buttons, and fills
' DataGridView1 with the matching clients. riempilistaNote first runs a Count(*) query, then a
' SELECT * with the same WHERE clause, and reads exactly that many rows. It adds a row to the grid
' only when Filtro2 accepts the client ID for the chosen table and lens text. FiltroDettagli
' checks whether a client has glasses whose lens detail has a given column value. Both methods
' share objConnection; FiltroDettagli never opens it, so callers must open it first.
Imports System.Data.OleDb

Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton

    Private Sub riempilistaNote()
        ' Errors jump to Err_Renamed, and a normal run also falls through to that label, so the
        ' connection is closed on both paths.
        On Error GoTo Err_Renamed
        Dim Filtro As String = ""
        ' " AND 1" keeps the WHERE clause valid when no year filter is set, because filtro3 is
        ' always appended.
        Dim filtro3 As String = " AND 1"

        If CheckBox24.Checked = True Then
            ' With year 2020, this adds " AND Data>=#01/01/2020# AND Data<=#12/31/2020#" in the
            ' Jet/Access # date-literal form, which covers the whole year.
            filtro3 = " AND Data>=#01/01/" & NumericUpDown3.Value & "# AND Data<=#12/31/" & NumericUpDown3.Value & "#"
        End If

        If (objConnection.State = ConnectionState.Closed) Then
            'apro la connessione al database
            objConnection.Open()
        End If
        Dim StringaNote As String = ""
        Dim Colonna As String = ""
        Dim tabella As String = "Visite"
        Dim stringa_find As String
        ' The placeholder "*Mostra Tutti*" is treated as an empty search, so it matches every row.
        If TextBox1.Text = "*Mostra Tutti*" Then
            stringa_find = ""
        Else
            stringa_find = TextBox1.Text
        End If
        Dim TipoLenteSx As String
        If TextBox2.Text = "*Mostra Tutti*" Then
            TipoLenteSx = ""
        Else
            TipoLenteSx = TextBox2.Text
        End If
        ' These checks run in sequence, so if more than one of these buttons is checked, the last
        ' one wins.
        If RadioButton1.Checked = True Then
            Colonna = "RagioneSociale"
        End If
        If RadioButton2.Checked = True Then
            Colonna = "Cognome"
        End If
        If RadioButton3.Checked = True Then
            Colonna = "Nome"
        End If
        If RadioButton4.Checked = True Then
            Colonna = "CodiceFiscale"
        End If
        ' In notes mode, the text is searched inside Nota1–Nota4 with OR. stringa_find is then
        ' cleared, so the Cognome condition becomes a bare wildcard. For example, "rosso" gives
        ' "Cognome LIKE '%' AND (Nota1 LIKE '%rosso%' OR …)".
        If RadioButton10.Checked = True Then
            Colonna = "Cognome"
            StringaNote = " AND (Nota1 LIKE '%" & stringa_find.Replace("'", "''") & "%' "
            StringaNote = StringaNote & " OR Nota2 LIKE '%" & stringa_find.Replace("'", "''") & "%' "
            StringaNote = StringaNote & " OR Nota3 LIKE '%" & stringa_find.Replace("'", "''") & "%' "
            StringaNote = StringaNote & " OR Nota4 LIKE '%" & stringa_find.Replace("'", "''") & "%') "
            stringa_find = ""
        End If
        ' tabella is not used in the SQL here; it is only passed to Filtro2 for each row.
        If RadioButton11.Checked = True Then
            tabella = "Visite"
        End If
        If RadioButton12.Checked = True Then
            tabella = "Occhiali"
        End If
        If RadioButton21.Checked = True Then
            tabella = "Montatura"
        End If
        If RadioButton22.Checked = True Then
            tabella = "OcchialeData"
        End If
        If RadioButton13.Checked = True Then
            tabella = "LentiOcchialiSX"
        End If
        If RadioButton16.Checked = True Then
            tabella = "LentiOcchialiDX"
        End If
        If RadioButton14.Checked = True Then
            tabella = "LentineScheda"
        End If
        If RadioButton15.Checked = True Then
            tabella = "Table09"
        End If

        If RadioButton24.Checked = True Then
            tabella = "ULTIMO"
        End If

        ' For a numeric code such as 42 in prefix mode, Colonna becomes "ID=42 AND ID ", which
        ' produces "WHERE ID=42 AND ID LIKE '42%'".
        If RadioButton20.Checked = True Then
            'se cerco per codice, risolvo il problema della query, ed aggiorno
            'CODICE cliente, e abilito ricerca per codice, disabilito quella per nome
            If TextBox1.Text = "*Mostra Tutti*" Then
                Colonna = "ID"
                stringa_find = ""
            Else
                If (Not IsNumeric(TextBox1.Text)) Then
                    TextBox1.Text = 0
                End If
                Colonna = "ID=" & TextBox1.Text & " AND ID "
            End If
        End If

        ' Doubling single quotes keeps the text inside the SQL string literal. In notes mode the
        ' text was already escaped above and is now empty, so nothing is escaped twice.
        stringa_find = stringa_find.Replace("'", "''")

        ' RadioButton17, 18 and 19 choose starts-with, contains and ends-with matching. For
        ' example, with "ros": 'ros%', '%ros%' and '%ros'.
        If RadioButton17.Checked = True Then
            Filtro = "SELECT Count(*) FROM Anagrafica WHERE " & Colonna & " LIKE '" & stringa_find & "%'" & StringaNote & filtro3
        End If
        If RadioButton18.Checked = True Then
            Filtro = "SELECT Count(*) FROM Anagrafica WHERE " & Colonna & " LIKE '%" & stringa_find & "%'" & StringaNote & filtro3
        End If
        If RadioButton19.Checked = True Then
            Filtro = "SELECT Count(*) FROM Anagrafica WHERE " & Colonna & " LIKE '%" & stringa_find & "'" & StringaNote & filtro3
        End If
        ' The count sets how many rows the loop below reads, and it also decides the message shown
        ' in Label3.
        Dim objCommand As OleDbCommand = New OleDbCommand(Filtro, objConnection)
        Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        Dim Conta_Vettore As Integer = objDataReader(0)
        objDataReader.Close()
        If Conta_Vettore > 0 Then
            Dim Conta_Vettore_Pos As Integer = 0
            'riprendo e traspongo i valori
            If RadioButton17.Checked = True Then
                ' This query must repeat the count query's WHERE clause exactly, so that the count
                ' matches the rows read.
                Filtro = "SELECT * FROM Anagrafica WHERE " & Colonna & " LIKE '" & stringa_find & "%' " & StringaNote & filtro3 & " ORDER BY Cognome,Nome"
            End If
            If RadioButton18.Checked = True Then
                Filtro = "SELECT * FROM Anagrafica WHERE " & Colonna & " LIKE '%" & stringa_find & "%' " & StringaNote & filtro3 & " ORDER BY Cognome,Nome"
            End If
            If RadioButton19.Checked = True Then
                Filtro = "SELECT * FROM Anagrafica WHERE " & Colonna & " LIKE '%" & stringa_find & "' " & StringaNote & filtro3 & " ORDER BY Cognome,Nome"
            End If

            Dim objCommand2 As OleDbCommand = New OleDbCommand(Filtro, objConnection)
            Dim objDataReader2 As OleDbDataReader = objCommand2.ExecuteReader()
            ' Conta_Vettore_Pos counts only the rows that were accepted. Because cells are written
            ' at that index, the new rows line up only if the grid is empty on entry.
            For x As Integer = 0 To Conta_Vettore - 1
                objDataReader2.Read()
                If Filtro2(tabella, objDataReader2(0), TipoLenteSx) = True Then
                    DataGridView1.Rows.Add(1)
                    ' Cells are filled from fixed column positions in Anagrafica. Reordering the
                    ' table's columns would move the grid's contents.
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(0).Value = objDataReader2(0)
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(1).Value = objDataReader2(1).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(2).Value = objDataReader2(2).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(3).Value = objDataReader2(3).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(4).Value = objDataReader2(4).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(5).Value = objDataReader2(21).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(6).Value = objDataReader2(24).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(7).Value = objDataReader2(17).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(8).Value = objDataReader2(12).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(9).Value = objDataReader2(32).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(10).Value = objDataReader2(13).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(11).Value = objDataReader2(14).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(12).Value = objDataReader2(15).ToString
                    DataGridView1.Rows(Conta_Vettore_Pos).Cells(13).Value = objDataReader2(18).ToString

                    Conta_Vettore_Pos = Conta_Vettore_Pos + 1
                End If
            Next
            objDataReader2.Close()
        End If

        ' RowCount reflects the rows accepted by Filtro2, while Conta_Vettore is the SQL count.
        ' For example, "Elementi trovati3 su 5" means 3 shown of 5 matched. The buttons are
        ' disabled only when the SQL count is zero.
        If Conta_Vettore > 1 Then
            Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & Conta_Vettore

        Else
            If Conta_Vettore = 1 Then
                Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & Conta_Vettore
            Else
                Label3.Text = "Nessun elemento trovato"
                Button2.Enabled = False
                Button3.Enabled = False
                Button5.Enabled = False
            End If

        End If

' Cleanup runs here on success and on error.
Err_Renamed:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each field of the log timestamp is written without zero padding, so a time of 9:05
            ' appears as "Ora:9:5".
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        Exit Sub
    End Sub


    ''' <summary>
    ''' Returns True as soon as one of the client's glasses has a lens on side Lato with a
    ''' DettaglioLente row where Colonna equals stringa2. Lato is appended to the table names, so
    ''' "SX" targets LentiOcchialiSX and DettaglioLenteSX.
    ''' </summary>
    Public Function FiltroDettagli(Lato As String, Colonna As String, stringa2 As String, IDCli As Integer) As Boolean
        Dim Stringa As String = ""
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim i, Conta_Vettore As Integer
        Conta_Vettore = 0
        ' Converts the display names that contain a space into the real column names before
        ' Colonna is placed into the SQL.
        If Colonna = "Tipo Indice" Then Colonna = "TipoIndice"
        If Colonna = "Tipo Lente" Then Colonna = "TipoLente"
        Stringa = "SELECT count(*) FROM Occhiali WHERE Cliente=" & IDCli
        objCommand = New OleDbCommand(Stringa, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        Conta_Vettore = objDataReader(0)
        objDataReader.Close()
        ' A client with no glasses returns False immediately, without opening the second reader.
        If Conta_Vettore < 1 Then
            Return False
        End If
        Dim objCommand2 As OleDbCommand
        Dim objDataReader2 As OleDbDataReader
        Dim ContaLenti As Integer = 0
        Dim ContaDettagli As Integer = 0
        Stringa = "SELECT ID,Cliente FROM Occhiali WHERE Cliente=" & IDCli
        objCommand2 = New OleDbCommand(Stringa, objConnection)
        objDataReader2 = objCommand2.ExecuteReader()
        ' Reads exactly the counted number of glasses rows while the nested queries run on the
        ' same connection.
        For i = 0 To Conta_Vettore - 1
            objDataReader2.Read()
            Stringa = "SELECT count(*) FROM LentiOcchiali" & Lato & " WHERE Occhiale=" & objDataReader2(0)
            Dim objCommand3 As OleDbCommand = New OleDbCommand(Stringa, objConnection)
            Dim objDataReader3 As OleDbDataReader = objCommand3.ExecuteReader()
            objDataReader3.Read()
            ContaLenti = objDataReader3(0)
            objDataReader3.Close()
            If ContaLenti > 0 Then
                ' Only the first lens row for each pair of glasses is read, so only that lens's
                ' details are checked.
                Stringa = "SELECT ID,Occhiale FROM LentiOcchiali" & Lato & " WHERE Occhiale=" & objDataReader2(0)
                Dim objCommand4 As OleDbCommand = New OleDbCommand(Stringa, objConnection)
                Dim objDataReader4 As OleDbDataReader = objCommand4.ExecuteReader()
                objDataReader4.Read()
                Stringa = "SELECT count(*) FROM DettaglioLente" & Lato & " WHERE Lente=" & objDataReader4(0) & " AND " & Colonna & "=?"
                Dim objCommand5 As OleDbCommand = New OleDbCommand(Stringa, objConnection)
                ' The value is sent as a parameter, and Nothing becomes an empty string. Only the
                ' column name is placed directly into the SQL.
                objCommand5.Parameters.AddWithValue("?", If(stringa2, ""))
                Dim objDataReader5 As OleDbDataReader = objCommand5.ExecuteReader()
                objDataReader5.Read()
                ContaDettagli = objDataReader5(0)
                objDataReader5.Close()
                objDataReader4.Close()
                ' The outer reader is closed before the early return, because its normal close
                ' comes after the loop.
                If ContaDettagli > 0 Then
                    objDataReader2.Close()
                    Return True
                End If
            End If
        Next
        objDataReader2.Close()
        ' Reached when no pair of glasses has a matching detail.
        Return False
    End Function


End Class
