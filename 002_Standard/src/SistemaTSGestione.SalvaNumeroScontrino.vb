' Form logic for editing the selected sales document: barcode check-digit tests, save actions that
' write edited fields back through objConnection, and zip helpers for an XML file. Each save
' button returns at once when TextBox6 is empty, asks for confirmation, then calls a Salva
' routine. That routine picks the table from the document kind in TextBox2 ("Scontrino",
' "Fattura", or anything else), opens objConnection only if it is closed and closes it afterwards.
' It then resets its Variazione value to 0. Except for the cash-number save, the handlers then
' call RiempiLista.
Imports System.Data.OleDb

Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' UnZipSystem reads this to build the name of the file it deletes before extracting, so it
    ''' must hold the current protocol before that call.
    ''' </summary>
    Dim sProtocollo As String

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind ComboBox2.SelectedIndexChanged and
    ''' Button12.Click.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button12 As System.Windows.Forms.Button

    ''' <summary>
    ''' Returns 1 when TextBox1 holds a 13-digit EAN whose last digit matches the computed check
    ''' digit, else 0. The return type is undeclared, so the result is an Object holding 1 or 0.
    ''' </summary>
    Public Function controllaseEAN()
        Dim n As Integer
        Dim p As Integer
        Dim i As Integer
        ' Index 0 is never used; digits go into k(1)..k(13) so indexes match 1-based barcode
        ' positions.
        Dim k(13) As Integer
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim veronica As Integer

        If IsNumeric(TextBox1.Text) Then
            If TextBox1.Text.Length = 13 Then
                n = 1
                Do While n <= 13
                    ' Position n maps to character n-1 of the text; each single character is
                    ' converted to its digit value.
                    k(n) = Int(TextBox1.Text(n - 1).ToString)
                    n = n + 1
                Loop
                ' Odd positions weigh 1 and even positions weigh 3, over the first twelve digits.
                ' For 4006381333931: a=20, b=23, c=3*23+20=89.
                a = k(1) + k(3) + k(5) + k(7) + k(9) + k(11)
                b = k(2) + k(4) + k(6) + k(8) + k(10) + k(12)
                c = 3 * b + a
                ' Finds the smallest i that brings c up to a multiple of 10. That is the expected
                ' check digit, and some i from 0 to 9 always succeeds. For c=89, i=1 gives 90, so
                ' veronica=1, which matches k(13)=1 and returns 1.
                For i = 0 To 10
                    Math.DivRem(c + i, 10, p)
                    If p = 0 Then
                        veronica = i
                        Exit For
                    End If
                Next
                If veronica = k(13) Then
                    controllaseEAN = 1
                Else
                    controllaseEAN = 0
                End If
            Else
                controllaseEAN = 0
            End If

        Else
            controllaseEAN = 0
        End If
    End Function

    ''' <summary>
    ''' Same check for a 12-digit UPC in TextBox1, with the weights swapped: odd positions weigh 3,
    ''' even positions weigh 1.
    ''' </summary>
    Public Function controllaseUPC()
        Dim a As Integer
        Dim b As Integer
        Dim n As Integer
        Dim p As Integer
        Dim i As Integer
        Dim c As Integer
        Dim d As Integer
        Dim k(12) As Integer

        If IsNumeric(TextBox1.Text) Then
            If TextBox1.Text.Length = 12 Then
                n = 1
                Do While n <= 12
                    k(n) = Int(TextBox1.Text(n - 1).ToString)
                    n = n + 1
                Loop
                ' For 036000291452: c=0+6+0+2+1+5=14 and d=3+0+0+9+4=16, so a=3*14+16=58. The loop
                ' then stops at i=2 (60), which matches k(12)=2.
                c = k(1) + k(3) + k(5) + k(7) + k(9) + k(11)
                d = k(2) + k(4) + k(6) + k(8) + k(10)
                a = 3 * c + d
                For i = 0 To 10
                    Math.DivRem(a + i, 10, p)
                    If p = 0 Then
                        b = i
                        Exit For
                    End If
                Next
                If b = k(12) Then
                    controllaseUPC = 1
                Else
                    controllaseUPC = 0
                End If
            Else
                controllaseUPC = 0
            End If

        Else
            controllaseUPC = 0
        End If
    End Function

    'TESSERA SANITARIA
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' TextBox6 carries the document key; with nothing selected there is nothing to update.
        If TextBox6.Text = "" Then Exit Sub

        If MsgBox("Salvare la Tessera Sanitaria " & TextBox20.Text & " nel documento " & TextBox2.Text & " (" & TextBox3.Text & ")?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SalvaTesseraSanitaria()
            RiempiLista()
        End If
    End Sub

    ''' <summary>
    ''' Writes TextBox20 into the fiscal-code column of the table for the document kind, keyed by
    ''' TextBox6 as an integer. Any kind other than "Scontrino" or "Fattura" falls to
    ''' ClienteRicevutaFiscale.
    ''' </summary>
    Private Sub SalvaTesseraSanitaria()
        Dim cmd As OleDbCommand
        Dim str As Object

        If TextBox2.Text = "Scontrino" Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            str = "UPDATE StoricoListaVendite SET TesseraSanitaria=? WHERE IDLista=?"
            cmd = New OleDbCommand(str, objConnection)
            ' OleDb binds "?" placeholders by position, not by name, so the value must be added
            ' before the key to match the SQL.
            cmd.Parameters.AddWithValue("?", TextBox20.Text)
            ' CInt throws if TextBox6 is not numeric; the caller only checks for empty text.
            cmd.Parameters.AddWithValue("?", CInt(TextBox6.Text))
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ElseIf TextBox2.Text = "Fattura" Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            str = "UPDATE ClienteFattura SET CF=? WHERE Fattura=?"
            cmd = New OleDbCommand(str, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox20.Text)
            cmd.Parameters.AddWithValue("?", CInt(TextBox6.Text))
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Else

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            str = "UPDATE ClienteRicevutaFiscale SET CF=? WHERE Fattura=?"
            cmd = New OleDbCommand(str, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox20.Text)
            cmd.Parameters.AddWithValue("?", CInt(TextBox6.Text))
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If

        ' Cleared after the write so pending-change tracking no longer counts the fiscal code as
        ' edited.
        VariazioneTesseraSanitaria = 0
        MsgBox("Dati Salvati.", MsgBoxStyle.Information)
    End Sub
    'FINE - TESSERA SANITARIA

    'SALVA NUMERO SCONTRINO
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If TextBox6.Text = "" Then Exit Sub
        If MsgBox("Salvare il Numero Scontrino " & TextBox23.Text & " nel documento " & TextBox2.Text & " (" & TextBox3.Text & ")?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SalvaNumeroScontrino()
            RiempiLista()
        End If
    End Sub

    ''' <summary>
    ''' Saves TextBox23 as the receipt number. For "Scontrino" it updates StoricoListaVendite. For
    ''' "Fattura" and other kinds it upserts into Table01 using columns CampoA1/CampoA2 or
    ''' CampoA7/CampoA8, matching TextBox6 as text rather than as an integer.
    ''' </summary>
    Private Sub SalvaNumeroScontrino()
        Dim cmd As OleDbCommand
        Dim str As Object

        If TextBox2.Text = "Scontrino" Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            str = "UPDATE StoricoListaVendite SET NumScontrino=? WHERE IDLista=?"
            cmd = New OleDbCommand(str, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox23.Text)
            cmd.Parameters.AddWithValue("?", CInt(TextBox6.Text))
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ElseIf TextBox2.Text = "Fattura" Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' Counts existing Table01 rows for this key to choose between UPDATE and INSERT, so
            ' repeated saves rewrite one row instead of adding duplicates.
            str = "SELECT count(*) FROM Table01 WHERE CampoA1=?"
            Dim cmd3 As New OleDbCommand(str, objConnection)
            cmd3.Parameters.AddWithValue("?", TextBox6.Text)
            Dim rcd3 As OleDbDataReader = cmd3.ExecuteReader
            rcd3.Read()
            Dim quante As Integer = rcd3(0)
            ' The reader is closed before the next command runs on the same open connection.
            rcd3.Close()

            If quante > 0 Then
                str = "UPDATE Table01 SET CampoA2=? WHERE CampoA1=?"
                Dim cmdP As New OleDbCommand(str, objConnection)
                cmdP.Parameters.AddWithValue("?", TextBox23.Text)
                cmdP.Parameters.AddWithValue("?", TextBox6.Text)
                Dim daP As OleDbDataAdapter = cmdP.ExecuteScalar
            Else
                ' The column order here is the reverse of the UPDATE above, so the parameters are
                ' added key first to stay aligned by position.
                str = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES (?,?)"
                Dim cmdP As New OleDbCommand(str, objConnection)
                cmdP.Parameters.AddWithValue("?", TextBox6.Text)
                cmdP.Parameters.AddWithValue("?", TextBox23.Text)
                Dim daP As OleDbDataAdapter = cmdP.ExecuteScalar
            End If

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Else

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' Same upsert as the "Fattura" branch, on the CampoA7/CampoA8 column pair instead.
            str = "SELECT count(*) FROM Table01 WHERE CampoA7=?"
            Dim cmd3 As New OleDbCommand(str, objConnection)
            cmd3.Parameters.AddWithValue("?", TextBox6.Text)
            Dim rcd3 As OleDbDataReader = cmd3.ExecuteReader
            rcd3.Read()
            Dim quante As Integer = rcd3(0)
            rcd3.Close()

            If quante > 0 Then
                str = "UPDATE Table01 SET CampoA8=? WHERE CampoA7=?"
                Dim cmdP As New OleDbCommand(str, objConnection)
                cmdP.Parameters.AddWithValue("?", TextBox23.Text)
                cmdP.Parameters.AddWithValue("?", TextBox6.Text)
                Dim daP As OleDbDataAdapter = cmdP.ExecuteScalar
            Else
                str = "INSERT INTO Table01 (CampoA7,CampoA8) VALUES (?,?)"
                Dim cmdP As New OleDbCommand(str, objConnection)
                cmdP.Parameters.AddWithValue("?", TextBox6.Text)
                cmdP.Parameters.AddWithValue("?", TextBox23.Text)
                Dim daP As OleDbDataAdapter = cmdP.ExecuteScalar
            End If

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If

        ' Cleared so the receipt number is no longer treated as a pending change.
        VariazioneNumScontrino = 0
        MsgBox("Dati Salvati.", MsgBoxStyle.Information)
    End Sub
    'FINE SALVA NUMERO SCONTRINO

    'Salva Numero Cassa
    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        If TextBox6.Text = "" Then Exit Sub
        If MsgBox("Salvare il Numero Cassa " & TextBox21.Text & " nel documento " & TextBox2.Text & " (" & TextBox3.Text & ")?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SalvaNumeroCassa()
        End If
    End Sub

    ''' <summary>
    ''' Only a "Scontrino" gets its NumeroCassa written; for other kinds nothing is stored, yet the
    ''' flag is reset and the confirmation is still shown.
    ''' </summary>
    Private Sub SalvaNumeroCassa()
        Dim cmd As OleDbCommand
        Dim str As Object

        If TextBox2.Text = "Scontrino" Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            str = "UPDATE StoricoListaVendite SET NumeroCassa=? WHERE IDLista=?"
            cmd = New OleDbCommand(str, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox21.Text)
            cmd.Parameters.AddWithValue("?", CInt(TextBox6.Text))
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If

        ' Reset whichever branch ran, including when no UPDATE was executed.
        VariazioneNumCassa = 0
        MsgBox("Dati Salvati.", MsgBoxStyle.Information)
    End Sub
    'FINE SALVA NUMERO CASSA

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged
        ' Invoices and fiscal receipts have a fixed cash number of 1, so the field and its save
        ' button are locked. Other kinds unlock them but keep the current value.
        If TextBox2.Text = "Fattura" Or TextBox2.Text = "Ricevuta Fiscale" Then
            TextBox21.Text = "1"
            TextBox21.Enabled = False
            Button12.Enabled = False
        Else
            TextBox21.Enabled = True
            Button12.Enabled = True
        End If
    End Sub

    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click

        If TextBox6.Text = "" Then Exit Sub
        ' Substring(0, 10) takes the first ten characters of the culture-formatted date-time for
        ' the prompt, so what is shown depends on the system's date format.
        If MsgBox("Salvare la Data " & DateTimePicker1.Value.ToString.Substring(0, 10) & " nel documento " & TextBox2.Text & " (" & TextBox3.Text & ")?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SalvaNumeroData()
            RiempiLista()
        End If
    End Sub

    ''' <summary>
    ''' Saves DateTimePicker1's date. "Scontrino" stores one date column; invoices and fiscal
    ''' receipts store day, month and year in separate integer columns. Only the key is passed as a
    ''' parameter, and the date parts are built into the SQL text.
    ''' </summary>
    Private Sub SalvaNumeroData()
        Dim cmd As OleDbCommand
        Dim str As Object

        If TextBox2.Text = "Scontrino" Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' The Access-style #...# literal is read month first, so day 5 of month 3 is written
            ' as #3/5/yyyy# regardless of the machine's locale.
            str = "UPDATE StoricoListaVendite SET DataLista=#" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year & "# WHERE IDLista=?"
            cmd = New OleDbCommand(str, objConnection)
            cmd.Parameters.AddWithValue("?", CInt(TextBox6.Text))
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ElseIf TextBox2.Text = "Fattura" Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            str = "UPDATE Fatture SET Giorno=" & DateTimePicker1.Value.Day & ",Mese=" & DateTimePicker1.Value.Month & ",Anno=" & DateTimePicker1.Value.Year & " WHERE ID=?"
            cmd = New OleDbCommand(str, objConnection)
            cmd.Parameters.AddWithValue("?", CInt(TextBox6.Text))
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Else

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            str = "UPDATE RicevuteFiscali SET Giorno=" & DateTimePicker1.Value.Day & ",Mese=" & DateTimePicker1.Value.Month & ",Anno=" & DateTimePicker1.Value.Year & " WHERE ID=?"
            cmd = New OleDbCommand(str, objConnection)
            cmd.Parameters.AddWithValue("?", CInt(TextBox6.Text))
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If

        ' Cleared so the date is no longer considered modified.
        VariazioneData = 0
        MsgBox("Dati Salvati.", MsgBoxStyle.Information)
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        'Combobox2 contine le sole iniziali della legenda
        If TextBox2.Text = "Fattura" Or TextBox2.Text = "Ricevuta Fiscale" Then

            ' Removes any of the twelve known " (XX)" suffixes first, so changing the selection
            ' replaces the previous tag instead of stacking tags.
            TextBox1.Text = TextBox1.Text.Replace(" (AA)", "").Replace(" (SV)", "").Replace(" (SR)", "")
            TextBox1.Text = TextBox1.Text.Replace(" (TK)", "").Replace(" (SP)", "").Replace(" (CT)", "")
            TextBox1.Text = TextBox1.Text.Replace(" (FC)", "").Replace(" (AD)", "").Replace(" (PI)", "")
            TextBox1.Text = TextBox1.Text.Replace(" (FV)", "").Replace(" (AS)", "").Replace(" (IC)", "")

            ' A combo text of two spaces means no tag. Otherwise its first two characters are
            ' appended: "ABC (SV)" with a choice starting "TK" becomes "ABC (TK)".
            If ComboBox2.Text <> "  " Then TextBox1.Text &= " (" & ComboBox2.Text.Substring(0, 2) & ")"

        End If
    End Sub

    ''' <summary>
    ''' Stages a copy of FileXML as file.xml in SistemaSTzip under the startup folder, then zips
    ''' that whole folder into SistemaTS\scontrinoXML.zip.
    ''' </summary>
    Private Sub ZipSystem(ByVal FileXML As String)
        If Not IO.Directory.Exists(Application.StartupPath & "\SistemaSTzip\") Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaSTzip\")
        End If
        If IO.File.Exists(Application.StartupPath & "\SistemaSTzip\file.xml") Then
            ' File.Copy does not overwrite by default, so a file.xml left from an earlier run is
            ' deleted first.
            IO.File.Delete(Application.StartupPath & "\SistemaSTzip\file.xml")
        End If
        IO.File.Copy(FileXML, Application.StartupPath & "\SistemaSTzip\file.xml")
        Dim startPath As String = Application.StartupPath & "\SistemaSTzip\"
        Dim zipPath As String = Application.StartupPath & "\SistemaTS\scontrinoXML.zip"
        If IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
            ' ZipFile.CreateFromDirectory throws if the target archive already exists, hence the
            ' delete. Any other file left in the staging folder would also be included in the
            ' archive.
            IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
        End If
        System.IO.Compression.ZipFile.CreateFromDirectory(startPath, zipPath)
    End Sub

    ''' <summary>
    ''' Extracts the archive at FileXML into the SistemaTS folder under the startup path.
    ''' </summary>
    Private Sub UnZipSystem(ByVal FileXML As String)
        Dim zipPath As String = FileXML
        Dim extractPath As String = Application.StartupPath & "\SistemaTS\"
        ' ExtractToDirectory throws when an entry's file already exists: the caller deletes the
        ' protocol's earlier .csv before this call.
        If IO.File.Exists(Application.StartupPath & "\SistemaTS\" & sProtocollo & ".cvs") Then
            IO.File.Delete(Application.StartupPath & "\SistemaTS\" & sProtocollo & ".cvs")
        End If
        System.IO.Compression.ZipFile.ExtractToDirectory(zipPath, extractPath)
    End Sub

End Class
