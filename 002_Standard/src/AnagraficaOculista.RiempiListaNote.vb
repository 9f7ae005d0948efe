' Runs the record search of this form. riempilistaNote reads the search text and radio choices and
' builds a LIKE query against Anagrafica. It counts the matches first, then reads that many rows,
' and writes into DataGridView1 only the rows for which Filtro2 confirms a match in the OC_
' tables. Filtro2 and FiltroDettagli run count queries on the form's shared objConnection and do
' not open it themselves, while riempilistaNote opens it and closes it on exit or in its error
' handler. The remaining handlers react to form controls, export the grid as a semicolon-separated
' file and probe network access.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class AnagraficaOculista
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hidden while the notes search chosen by RadioButton10 is active and shown again when it is
    ''' turned off.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel

    ''' <summary>
    ''' A Count(*) query with the same WHERE text fixes R, and the full query is then read exactly R
    ''' times, so both queries must select the same rows. Rows are written at index Num, which
    ''' matches the row just added only if the grid is empty on entry. Any error jumps to PROC_ERR,
    ''' which reports, logs and closes the reader and connection. The normal path also falls through
    ''' PROC_ERR but does nothing there, because Err.Number is 0.
    ''' </summary>
    Private Sub riempilistaNote()
        On Error GoTo PROC_ERR
        Dim SQLString As String = ""
        'APRO LA CONNESSIONE
        If Me.objConnection.State = ConnectionState.Closed Then
            Me.objConnection.Open()
        End If
        Dim CriterioNote, TestoRicerca, CampoRicerca As String
        Dim Cliente, Num, R As Integer
        Dim objCommand As OleDbCommand
        Dim objDR As OleDbDataReader
        Dim CampoOutRic As String = ""
        Dim CriteroPlus As String
        CriteroPlus = ""
        ' Passed to Filtro2 as its table argument. It is replaced by the text of whichever Ric
        ' combo box has its radio button checked.
        CriterioNote = "Visite"

        TestoRicerca = TextBox1.Text
        CampoRicerca = TextBox2.Text

        ' The marker text means no filter: an empty pattern turns LIKE 'x%' into LIKE '%', which
        ' matches every non-null value.
        If TestoRicerca = "*Mostra Tutti*" Then
            TestoRicerca = ""
        End If

        If CampoRicerca = "*Mostra Tutti*" Then
            CampoRicerca = ""
        Else
            ' Doubling quotes lets the text sit inside the quoted literals that Filtro2 builds,
            ' e.g. D'Amico becomes D''Amico.
            CampoRicerca = CampoRicerca.Replace("'", "''")
        End If

        ' Chooses the Anagrafica column compared by LIKE; later tests overwrite earlier ones.
        If RadioButton1.Checked = True Then
            CampoOutRic = "RagioneSociale"
        End If
        If RadioButton2.Checked = True Then
            CampoOutRic = "Cognome"
        End If
        If RadioButton3.Checked = True Then
            CampoOutRic = "Nome"
        End If
        If RadioButton4.Checked = True Then
            CampoOutRic = "CodiceFiscale"
        End If
        ' Notes search moves the typed text into CriteroPlus, tested against Nota1 to Nota4, and
        ' empties TestoRicerca so the Cognome part matches any non-null surname. With text ab the
        ' tail reads AND Nota1 LIKE '%ab%' OR Nota2 LIKE '%ab%' OR Nota3 … OR Nota4 …; since AND
        ' binds before OR, Cognome pairs only with Nota1.
        If RadioButton10.Checked = True Then
            CampoOutRic = "Cognome"
            TestoRicerca = TestoRicerca.Replace("'", "''")
            CriteroPlus = " AND Nota1 LIKE '%" & TestoRicerca & "%' "
            CriteroPlus = CriteroPlus & " OR Nota2 LIKE '%" & TestoRicerca & "%' "
            CriteroPlus = CriteroPlus & " OR Nota3 LIKE '%" & TestoRicerca & "%' "
            CriteroPlus = CriteroPlus & " OR Nota4 LIKE '%" & TestoRicerca & "%' "
            TestoRicerca = ""
        End If

        ' Each checked Ric radio button replaces the default with its combo text.
        If RadioButtonRicEO.Checked = True Then
            CriterioNote = ComboBoxRicEO.Text
        End If
        If RadioButtonRicAE.Checked = True Then
            CriterioNote = ComboBoxRicAE.Text
        End If
        If RadioButtonRicVO.Checked = True Then
            CriterioNote = ComboBoxRicVO.Text
        End If
        If RadioButtonRicPrescrizione.Checked = True Then
            CriterioNote = ComboBoxRicPrescrizione.Text
        End If
        ' ID search turns CampoOutRic into a prefix that pins the exact ID and leaves a trailing
        ' ID column for the LIKE that follows. With 42 typed and starts-with chosen, the clause is
        ' WHERE ID=42 AND ID LIKE '42%'. Non-numeric input is replaced by 0 in the box, giving
        ' ID=0, while TestoRicerca still holds the text read before that replacement.
        If RadioButton20.Checked = True Then
            If TextBox1.Text = "*Mostra Tutti*" Then
                CampoOutRic = "ID"
                TestoRicerca = ""
            Else
                If IsNumeric(TextBox1.Text) = False Then
                    TextBox1.Text = 0
                End If
                CampoOutRic = "ID=" & TextBox1.Text & " AND ID "
            End If
        End If

        ' Escapes the main search text for the quoted LIKE literal. In the notes path it is
        ' already empty here.
        TestoRicerca = TestoRicerca.Replace("'", "''")

        ' Pattern choice: 17 is starts with (text%), 18 is contains (%text%), 19 is ends with
        ' (%text). If none is checked, SQLString stays empty and ExecuteReader raises an error
        ' that PROC_ERR handles.
        If RadioButton17.Checked = True Then
            SQLString = "SELECT Count(*) FROM Anagrafica WHERE " & CampoOutRic & " LIKE '" & TestoRicerca & "%'" & CriteroPlus
        End If
        If RadioButton18.Checked = True Then
            SQLString = "SELECT Count(*) FROM Anagrafica WHERE " & CampoOutRic & " LIKE '%" & TestoRicerca & "%'" & CriteroPlus
        End If
        If RadioButton19.Checked = True Then
            SQLString = "SELECT Count(*) FROM Anagrafica WHERE " & CampoOutRic & " LIKE '%" & TestoRicerca & "'" & CriteroPlus
        End If
        objCommand = New OleDbCommand(SQLString, Me.objConnection)
        ' Count(*) returns one row, so a single Read gives R.
        objDR = objCommand.ExecuteReader()
        objDR.Read()
        R = objDR(0)
        objDR.Close()
        If R > 0 Then
            Num = 0
            ' Same WHERE text as the count plus ORDER BY, so the reader yields the R rows that
            ' were counted.
            If RadioButton17.Checked = True Then
                SQLString = "SELECT * FROM Anagrafica WHERE " & CampoOutRic & " LIKE '" & TestoRicerca & "%' " & CriteroPlus & " ORDER BY Cognome,Nome"
            End If
            If RadioButton18.Checked = True Then
                SQLString = "SELECT * FROM Anagrafica WHERE " & CampoOutRic & " LIKE '%" & TestoRicerca & "%' " & CriteroPlus & " ORDER BY Cognome,Nome"
            End If
            If RadioButton19.Checked = True Then
                SQLString = "SELECT * FROM Anagrafica WHERE " & CampoOutRic & " LIKE '%" & TestoRicerca & "' " & CriteroPlus & " ORDER BY Cognome,Nome"
            End If
            objCommand = New OleDbCommand(SQLString, Me.objConnection)
            objDR = objCommand.ExecuteReader()
            For Cliente = 0 To R - 1
                objDR.Read()
                ' objDR.Item(0) is passed as the client ID. Filtro2 is true only when a checked
                ' Ric branch finds a matching row, so with no Ric radio button checked nothing is
                ' added and the label shows 0 of R.
                If Filtro2(CriterioNote, objDR.Item(0), CampoRicerca) = True Then
                    DataGridView1.Rows.Add(1)
                    ' Cells take fixed ordinals of the Anagrafica row rather than names, so they
                    ' depend on the table's column order. Cell 6 (ordinal 24) is the value
                    ' ExportFileMetodoAPP reduces to digits.
                    DataGridView1.Rows(Num).Cells(0).Value = objDR.Item(0)
                    DataGridView1.Rows(Num).Cells(1).Value = objDR.Item(1).ToString
                    DataGridView1.Rows(Num).Cells(2).Value = objDR.Item(2).ToString
                    DataGridView1.Rows(Num).Cells(3).Value = objDR.Item(3).ToString
                    DataGridView1.Rows(Num).Cells(4).Value = objDR.Item(4).ToString
                    DataGridView1.Rows(Num).Cells(5).Value = objDR.Item(21).ToString
                    DataGridView1.Rows(Num).Cells(6).Value = objDR.Item(24).ToString
                    DataGridView1.Rows(Num).Cells(7).Value = objDR.Item(17).ToString
                    DataGridView1.Rows(Num).Cells(8).Value = objDR.Item(12).ToString
                    DataGridView1.Rows(Num).Cells(9).Value = objDR.Item(32).ToString
                    DataGridView1.Rows(Num).Cells(10).Value = objDR.Item(13).ToString
                    DataGridView1.Rows(Num).Cells(11).Value = objDR.Item(14).ToString
                    DataGridView1.Rows(Num).Cells(12).Value = objDR.Item(15).ToString
                    DataGridView1.Rows(Num).Cells(13).Value = objDR.Item(18).ToString
                    Num = Num + 1
                End If
            Next
            objDR.Close()
        End If
        ' Both branches with R of 1 or more show kept rows over counted rows, e.g. 3 su 10 when
        ' Filtro2 kept 3 of 10. R = 0 disables Button2 and Button3.
        If R > 1 Then
            Me.Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & R
        Else
            If R = 1 Then
                Me.Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & R
            Else
                Me.Label3.Text = "Nessun elemento trovato"
                Me.Button2.Enabled = False
                Me.Button3.Enabled = False
            End If
        End If
        If Me.objConnection.State = ConnectionState.Open Then
            Me.objConnection.Close()
        End If

PROC_ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim StrPath As String = Application.StartupPath & "\Error.log"
            ' Log line holds unpadded day/month/year, hour:minute, error number, Erl and
            ' description. It is appended to Error.log in the startup folder, which is created if
            ' absent.
            System.IO.File.AppendAllText(StrPath, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            ' The reader can still be open when the failure happened inside the loop.
            If objDR IsNot Nothing AndAlso Not objDR.IsClosed Then
                objDR.Close()
            End If
            If Me.objConnection.State = ConnectionState.Open Then
                Me.objConnection.Close()
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Returns True when any glasses record of client IDCli has, in its first lens row of
    ''' LentiOcchiali plus Lato, a row in DettaglioLente plus Lato whose Colonna equals stringa2.
    ''' Lato is appended to table names and Colonna is used as a column name, so both must name
    ''' existing tables and columns. The connection must already be open.
    ''' </summary>
    Public Function FiltroDettagli(ByVal Lato As String, ByVal Colonna As String, ByVal stringa2 As String, ByVal IDCli As Integer) As Boolean
        Dim SQLString As String = ""
        Dim N, Num As Integer
        Num = 0
        Dim R As Integer
        R = 0
        Dim Cliente As Integer
        Dim objCommand As OleDbCommand
        Dim objDR As OleDbDataReader
        Dim objCommandFatt As OleDbCommand
        Dim objDRFatt As OleDbDataReader
        Dim objCommandDett As OleDbCommand
        Dim objDRDett As OleDbDataReader
        Dim N4 As Integer
        ' Maps the labels containing a space to the column names without one.
        If Colonna = "Tipo Indice" Then
            Colonna = "TipoIndice"
        End If
        If Colonna = "Tipo Lente" Then
            Colonna = "TipoLente"
        End If
        SQLString = "SELECT count(*) FROM Occhiali WHERE Cliente=" & IDCli
        objCommand = New OleDbCommand(SQLString, Me.objConnection)
        objDR = objCommand.ExecuteReader()
        objDR.Read()
        R = objDR.Item(0)
        objDR.Close()
        ' With no glasses rows it returns early, before opening the second reader.
        If R < 1 Then
            Return (False)
        End If
        N4 = 0
        N = 0
        SQLString = "SELECT ID,Cliente FROM Occhiali WHERE Cliente=" & IDCli
        objCommand = New OleDbCommand(SQLString, Me.objConnection)
        objDR = objCommand.ExecuteReader()
        ' Reads exactly R rows, the count taken just before.
        For Cliente = 0 To R - 1
            objDR.Read()
            SQLString = "SELECT count(*) FROM LentiOcchiali" & Lato & " WHERE Occhiale=" & objDR.Item(0)
            objCommandFatt = New OleDbCommand(SQLString, Me.objConnection)
            objDRFatt = objCommandFatt.ExecuteReader()
            objDRFatt.Read()
            N4 = objDRFatt.Item(0)
            objDRFatt.Close()
            If N4 > 0 Then
                SQLString = "SELECT ID,Occhiale FROM LentiOcchiali" & Lato & " WHERE Occhiale=" & objDR.Item(0)
                objCommandFatt = New OleDbCommand(SQLString, Me.objConnection)
                objDRFatt = objCommandFatt.ExecuteReader()
                ' Only the first lens row for each glasses record is read, so later ones are never
                ' checked.
                objDRFatt.Read()
                SQLString = "SELECT count(*) FROM DettaglioLente" & Lato & " WHERE Lente=" & objDRFatt.Item(0) & " AND " & Colonna & "='" & Replace(stringa2, "'", "''") & "'"
                objCommandDett = New OleDbCommand(SQLString, Me.objConnection)
                objDRDett = objCommandDett.ExecuteReader()
                objDRDett.Read()
                N = objDRDett.Item(0)
                objDRDett.Close()
                objDRFatt.Close()
                ' Closes the outer reader before returning early; the inner readers are already
                ' closed.
                If N > 0 Then
                    objDR.Close()
                    Return (True)
                End If
            End If
        Next
        objDR.Close()
        Return (False)
    End Function

    ''' <summary>
    ''' Counts rows for client IDCli in the table chosen by the checked Ric radio button and its
    ''' combo boxes, and returns True when the count is above 0. TestoRic is not escaped here, so
    ''' callers pass it already quote-doubled, as riempilistaNote does. A branch runs only when
    ''' VoceInElenco accepts its combo text. When no branch runs, Valore stays 0 and the result is
    ''' False; if several run, the last count decides.
    ''' </summary>
    Public Function Filtro2(ByVal Tabella As String, ByVal IDCli As Integer, ByVal TestoRic As String) As Boolean
        Dim SQLString As String
        Dim Apici As String
        Dim Valore As Integer = 0
        Apici = "'"
        If RadioButtonRicEO.Checked = True AndAlso VoceInElenco(ComboBoxRicEO) AndAlso VoceInElenco(ComboBoxRicEO_Occhio) Then
            ' OO searches both eyes. The column is the combo text with Note replaced by Nota1,
            ' plus _OD and _OS, e.g. Note gives Nota1_OD LIKE '%x%' OR Nota1_OS LIKE '%x%'.
            If ComboBoxRicEO_Occhio.Text = "OO" Then
                SQLString = "SELECT Count(*) FROM OC_Esame_Obiettivo WHERE IDCliente=" & IDCli & " AND (" & ComboBoxRicEO.Text.Replace("Note", "Nota1") & "_OD LIKE '%" & TestoRic & "%' OR " & ComboBoxRicEO.Text.Replace("Note", "Nota1") & "_OS LIKE '%" & TestoRic & "%')"
                Dim objCommand As OleDbCommand = New OleDbCommand(SQLString, Me.objConnection)
                Dim objDR As OleDbDataReader = objCommand.ExecuteReader()
                objDR.Read()
                Valore = objDR(0)
                objDR.Close()
            Else
                ' Any other eye value is appended as the single column suffix.
                SQLString = "SELECT Count(*) FROM OC_Esame_Obiettivo WHERE IDCliente=" & IDCli & " AND (" & ComboBoxRicEO.Text.Replace("Note", "Nota1") & "_" & ComboBoxRicEO_Occhio.Text & " LIKE '%" & TestoRic & "%')"
                Dim objCommand As OleDbCommand = New OleDbCommand(SQLString, Me.objConnection)
                Dim objDR As OleDbDataReader = objCommand.ExecuteReader()
                objDR.Read()
                Valore = objDR(0)
                objDR.Close()
            End If
        End If

        If RadioButtonRicAE.Checked = True AndAlso VoceInElenco(ComboBoxRicAE) AndAlso VoceInElenco(ComboBoxRicAE_Occhio) Then
            If ComboBoxRicAE_Occhio.Text = "OO" Then
                ' Here the combo text names the table (OC_ plus the text), and the eye value picks
                ' Valore_OD, Valore_OS or both.
                SQLString = "SELECT Count(*) FROM OC_" & ComboBoxRicAE.Text & " WHERE IDCliente=" & IDCli & " AND (Valore_OD LIKE " & Apici & "%" & TestoRic & "%" & Apici & " OR Valore_OS LIKE " & Apici & "%" & TestoRic & "%" & Apici & ")"
                Dim objCommand As OleDbCommand = New OleDbCommand(SQLString, Me.objConnection)
                Dim objDR As OleDbDataReader = objCommand.ExecuteReader()
                objDR.Read()
                Valore = objDR(0)
                objDR.Close()
            Else
                SQLString = "SELECT Count(*) FROM OC_" & ComboBoxRicAE.Text & " WHERE IDCliente=" & IDCli & " AND (Valore_" & ComboBoxRicAE_Occhio.Text & " LIKE " & Apici & "%" & TestoRic & "%" & Apici & ")"
                Dim objCommand As OleDbCommand = New OleDbCommand(SQLString, Me.objConnection)
                Dim objDR As OleDbDataReader = objCommand.ExecuteReader()
                objDR.Read()
                Valore = objDR(0)
                objDR.Close()
            End If
        End If

        If RadioButtonRicVO.Checked = True AndAlso VoceInElenco(ComboBoxRicVO) Then
            ' Unlike the other branches, this one matches only values that start with TestoRic.
            ' Combo text Note maps to table OC_Note_Ortottica.
            SQLString = "SELECT Count(*) FROM OC_" & ComboBoxRicVO.Text.Replace("Note", "Note_Ortottica") & " WHERE IDCliente=" & IDCli & " AND (Valore LIKE '" & TestoRic & "%')"
            Dim objCommand As OleDbCommand = New OleDbCommand(SQLString, Me.objConnection)
            Dim objDR As OleDbDataReader = objCommand.ExecuteReader()
            objDR.Read()
            Valore = objDR(0)
            objDR.Close()
        End If

        If RadioButtonRicPrescrizione.Checked = True AndAlso VoceInElenco(ComboBoxRicPrescrizione) Then
            ' The combo text names a column of OC_Prescrizione, with Prescrizioni renamed to
            ' Prescrizione_farmaci.
            SQLString = "SELECT Count(*) FROM OC_Prescrizione WHERE IDCliente=" & IDCli & " AND (" & ComboBoxRicPrescrizione.Text.Replace("Prescrizioni", "Prescrizione_farmaci") & " LIKE '%" & TestoRic & "%')"
            Dim objCommand As OleDbCommand = New OleDbCommand(SQLString, Me.objConnection)
            Dim objDR As OleDbDataReader = objCommand.ExecuteReader()
            objDR.Read()
            Valore = objDR(0)
            objDR.Close()
        End If

        If Valore > 0 Then
            Return (True)
        End If
        Return (False)
    End Function

    ''' <summary>
    ''' True when Casella.Text equals the display text of one of its items, compared
    ''' case-sensitively by ordinal. It is false for an empty list or for free-typed text, so
    ''' Filtro2 only builds table and column names from listed entries.
    ''' </summary>
    Private Function VoceInElenco(ByVal Casella As System.Windows.Forms.ComboBox) As Boolean
        For Each Voce As Object In Casella.Items
            If String.Equals(Casella.GetItemText(Voce), Casella.Text, StringComparison.Ordinal) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        MsgBox("La Ricerca PLUS permette di aggiungere un ulteriore filtro al primo criterio di ricerca," & vbNewLine _
               & "Questo secondo filtro coinvolge gli Esami e le Prescrizioni nella scheda cliente." & vbNewLine & vbNewLine _
               & "ATTENZIONE! Questa ricerca non escude il primo criterio di ricerca!")
    End Sub

    Private Sub RadioButton10_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton10.CheckedChanged
        Principale.Audio("Select")
        ' Both branches select RadioButton18, so switching notes search on or off always resets to
        ' the contains pattern.
        If RadioButton10.Checked = True Then
            Panel3.Visible = False
            RadioButton18.Checked = True
        Else
            Panel3.Visible = True
            RadioButton18.Checked = True
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' The sound plays only while Apertura is 1.
        If Apertura = 1 Then
            Principale.Audio("Select")
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton17_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton17.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton18_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton18.CheckedChanged
        If Apertura = 1 Then
            Principale.Audio("Select")
        End If
    End Sub

    Private Sub RadioButton19_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton19.CheckedChanged
        Principale.Audio("Select")
    End Sub


    Private Sub InvioPostMetodoAPP()

        ' Acts only when the grid has rows. Closing first shuts any open instance before it is
        ' shown again as an MDI child of Principale.
        If DataGridView1.RowCount > 0 Then
            InvioPostMetodoAPPForm.Close()
            InvioPostMetodoAPPForm.MdiParent = Principale
            InvioPostMetodoAPPForm.Show()
        End If
    End Sub

    Private Sub ExportFileMetodoAPP()

        If DataGridView1.RowCount > 0 Then
            Dim TestoSMS, Numero As String
            TestoSMS = ""
            Numero = ""
            Dim Num, Pass As Integer
            'PATH FILE DI CONFERMA
            If Not System.IO.Directory.Exists("C:\TORVALIO\MetodoAPP\") Then
                System.IO.Directory.CreateDirectory("C:\TORVALIO\MetodoAPP\")
            End If

            'pulizia
            If System.IO.File.Exists("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt") Then
                System.IO.File.Delete("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt")
            End If
            If System.IO.File.Exists("C:\TORVALIO\MetodoAPP\Pronto.txt") Then
                System.IO.File.Delete("C:\TORVALIO\MetodoAPP\Pronto.txt")
            End If

            For Num = 0 To DataGridView1.RowCount - 1
                ' Keeps only digits: each non-numeric character of the original cell is removed
                ' everywhere in Numero, e.g. 333-1234 becomes 3331234.
                Numero = DataGridView1.Rows(Num).Cells(6).Value.ToString.Replace(";", "")
                For Pass = 0 To DataGridView1.Rows(Num).Cells(6).Value.ToString.Length - 1
                    If Not IsNumeric(DataGridView1.Rows(Num).Cells(6).Value.ToString.Chars(Pass)) Then
                        Numero = Numero.Replace(DataGridView1.Rows(Num).Cells(6).Value.ToString.Chars(Pass), "")
                    End If
                Next

                Numero = Numero.Replace(" ", "").Replace(";", "")

                ' Rows without any digits are skipped. Each written line is
                ' name;number;PC<serial>CLI<grid ID>, with semicolons stripped from every field
                ' because ; separates them.
                If Numero <> "" Then
                    ' The name is cell 1 when it has non-space text, otherwise cells 2 and 3
                    ' joined by a space.
                    If DataGridView1.Rows(Num).Cells(1).Value.ToString.Replace(" ", "") <> "" Then
                        TestoSMS = TestoSMS & DataGridView1.Rows(Num).Cells(1).Value.ToString.Replace(";", "") & ";"
                    Else
                        TestoSMS = TestoSMS & DataGridView1.Rows(Num).Cells(2).Value.ToString.Replace(";", "") & " " & DataGridView1.Rows(Num).Cells(3).Value.ToString.Replace(";", "") & ";"
                    End If
                    TestoSMS = TestoSMS & Numero & ";"
                    TestoSMS = TestoSMS & "PC" & Principale.SERIALC.Text.Replace(";", "") & "CLI" & DataGridView1.Rows(Num).Cells(0).Value.ToString.Replace(";", "") & vbNewLine
                End If
            Next

            ' The data file is written in one call after the loop, and the marker file only after
            ' it, so the marker appears once the data is complete.
            File.AppendAllText("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt", TestoSMS)

            File.AppendAllText("C:\TORVALIO\MetodoAPP\Pronto.txt", "File di conferma.")

            MsgBox("Il File è stato generato! Utilizzare l'APP Metodo per l'invio degli SMS.", MsgBoxStyle.Information)
        Else
            MsgBox("Nessun Nominativo in elenco!", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Returns False when no network is available. Otherwise a successful ping returns True at
    ''' once, and a failed ping falls back to a web request that gives True if a response arrives.
    ''' Any exception, including one thrown by the ping, gives False.
    ''' </summary>
    Public Function ConnectionOn() As Boolean
        Dim Connect As Boolean
        Dim strURL As New Uri("http://www.torvalio.example/")
        Dim objWebReq As Net.WebRequest = Nothing
        ' The request object is created before the availability test and is used only in the
        ' fallback.
        objWebReq = Net.WebRequest.Create(strURL)

        If My.Computer.Network.IsAvailable Then
            ' Try to Send ping
            Try
                If My.Computer.Network.Ping("www.torvalio.example") Then
                    Connect = True
                    Return (Connect)
                End If
                Dim objResp As Net.WebResponse = objWebReq.GetResponse
                objResp.Close()
                objWebReq = Nothing
                Connect = True
            Catch ex As System.Exception
                objWebReq = Nothing
                Connect = False
            End Try
        Else
            Return (False)
        End If
        Return (Connect)
    End Function

    Private Sub PictureBox8_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox8.Click
        ' Opens the document address with the system's default handler.
        System.Diagnostics.Process.Start("https://www.privacyitalia.eu/wp-content/uploads/2017/10/GDPR_Italiano_PDF.pdf")
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Keeps NumericUpDown1 at or below NumericUpDown2: with the second at 5, raising the first
        ' to 10 sets it back to 5. The assignment raises this event again, which then finds no
        ' excess and stops.
        If NumericUpDown1.Value > NumericUpDown2.Value Then
            NumericUpDown1.Value = NumericUpDown2.Value
        End If
    End Sub

    Private Sub NumericUpDown2_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        ' Mirror rule: NumericUpDown2 never drops below NumericUpDown1, e.g. lowering it to 2
        ' while the first is 5 puts it back to 5.
        If NumericUpDown2.Value < NumericUpDown1.Value Then
            NumericUpDown2.Value = NumericUpDown1.Value
        End If
    End Sub

    Private Sub Button18_Click(sender As System.Object, e As System.EventArgs) Handles Button18.Click
        Principale.Audio("Click")
        ' Clears the list before refilling it and highlights lines only after the fill.
        Call clearlista()
        Call riempilistaPerAnnoDiNascita()
        Call EvidenziaLinea()
    End Sub
End Class
