' Runs the second-stage client filter, prints address labels, exports contacts for SMS and
' phone-book use, and lists clients by birth year. Filtro2 answers one question per client: does
' the group named by Tabella hold any matching row. It runs Count(*) queries on the shared
' objConnection, which must already be open, and relies on AggiungiParametri to bind the search
' text to each placeholder. DataGridView1 is the common source of rows:
' riempilistaPerAnnoDiNascita fills it, and the export, vCard and label code read it by fixed
' column indexes. Button21_Click must reset and size the page counters before PrintDocument3
' consumes the rows three at a time.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.IO.Compression
Imports System.Threading

Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pages already produced in the current print run. Button21_Click resets it before each
    ''' preview, and PrintPage resets it after the last page.
    ''' </summary>
    Dim NumPagParzialeINT As Integer
    ''' <summary>
    ''' Total pages for the current grid, computed once in Button21_Click. PrintPage stops asking
    ''' for pages when NumPagParzialeINT reaches it.
    ''' </summary>
    Dim NumPagineINT As Integer
    ''' <summary>
    ''' Index of the next grid row to print. It carries over between PrintPage calls, so page 2
    ''' starts at row 3.
    ''' </summary>
    Dim RigheParziali As Integer

    ''' <summary>
    ''' RadioButton10_CheckedChanged shows and hides this panel.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Returns True when the client IDCli has at least one matching row in the group named by
    ''' Tabella. An unknown Tabella leaves the count at 0 and returns False. objConnection must
    ''' already be open. Each reader is closed before the next command runs on the same connection.
    ''' </summary>
    Public Function Filtro2(ByVal Tabella As String, ByVal IDCli As Integer, ByVal stringa2 As String) As Boolean
        '*****************************************************************************************  Ricerca PLUS solo per cliente e risultati con valore
        Dim NumRighe As Integer = 0

        ' Builds up an OR chain of LIKE clauses. Every '?' in it later receives Valore2 through
        ' AggiungiParametri, so the placeholder count follows the number of columns listed.
        Dim Cerca2 As String = ""
        ' Wrapping the text in % makes LIKE a "contains" match. The Montatura case passes stringa2
        ' without it, so frame models must match exactly.
        Dim Valore2 As String = "%" & stringa2 & "%"
        Dim strSQL2 As OleDbCommand
        Dim rd2 As OleDbDataReader

        ' Tabella chooses both the table and the columns searched. The OcchialeData and ULTIMO
        ' branches ignore stringa2 and read their dates from the form's controls instead.
        Select Case Tabella
            Case "Visite"
                Cerca2 = " Note1 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note2 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note3 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note4 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Dottore LIKE ? "
                Dim d As Date
                ' Accepts dots as date separators and parses with the current culture. For
                ' example, "5.3.2020" becomes day 5, month 3, year 2020. It then matches the text
                ' '%5/3/2020%', with no leading zeros, against DATA.
                If Date.TryParse(stringa2.Replace(".", "/"), d) Then
                    ' The date goes into the text as a literal, not as a parameter, so the five
                    ' '?' above still get exactly five parameters.
                    Cerca2 = Cerca2 + " OR " & "DATA LIKE '%" & d.Day & "/" & d.Month & "/" & d.Year & "%' "
                End If
                ' The parentheses keep the OR chain from swallowing the client condition. With
                ' IDCli 7 the text is "SELECT Count(*) FROM Visite WHERE Cliente=7 AND ( Note1
                ' LIKE ? OR ... )", so a note match for another client is not counted.
                Dim query2 As String = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & Cerca2 & ")"
                strSQL2 = New OleDbCommand(query2, objConnection)
                AggiungiParametri(strSQL2, Valore2)
                rd2 = strSQL2.ExecuteReader()
                ' Count(*) with no GROUP BY always returns exactly one row, so the result of
                ' Read() is not checked.
                rd2.Read()
                NumRighe = CType(rd2(0), Integer)
                rd2.Close()

            ' Works like Visite, but searches only the four note columns and has no date clause,
            ' so four parameters are bound.
            Case "Occhiali"
                Cerca2 = " Note1 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note2 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note3 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note4 LIKE ? "
                Dim query2 As String = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & Cerca2 & ")"
                strSQL2 = New OleDbCommand(query2, objConnection)
                AggiungiParametri(strSQL2, Valore2)
                rd2 = strSQL2.ExecuteReader()
                rd2.Read()
                NumRighe = CType(rd2(0), Integer)
                rd2.Close()

            Case "Montatura"
                ' Counts the client's glasses whose linked frame has this model. Glasses with no
                ' matching Montature row drop out of the inner join. The text has a single '?'.
                Dim query2 As String = "SELECT Count(*) FROM Occhiali INNER JOIN Montature ON Occhiali.Montatura=Montature.ID WHERE Occhiali.Cliente=" & IDCli & " AND Montature.Modello=?"
                strSQL2 = New OleDbCommand(query2, objConnection)
                AggiungiParametri(strSQL2, stringa2)
                rd2 = strSQL2.ExecuteReader()
                rd2.Read()
                NumRighe = CType(rd2(0), Integer)
                rd2.Close()

            Case "OcchialeData"

                ' No '?' appears in either query, so AggiungiParametri is not called in this
                ' branch.
                If Not CheckBoxDataOcchialeAnno.Checked Then
                    ' The date literal is built month first whatever the display culture is. For
                    ' example, 5 March 2021 becomes #3/5/2021#.
                    Dim query2 As String = "SELECT Count(*) FROM Occhiali WHERE Cliente=" & IDCli & " AND Data=#" & DateTimePicker2.Value.Date.Month & "/" & DateTimePicker2.Value.Date.Day & "/" & DateTimePicker2.Value.Date.Year & "#"
                    strSQL2 = New OleDbCommand(query2, objConnection)
                    rd2 = strSQL2.ExecuteReader()
                    rd2.Read()
                    NumRighe = CType(rd2(0), Integer)
                    rd2.Close()
                Else
                    ' Year mode covers 1 January through 31 December of the picker's year, both
                    ' days included.
                    Dim query2 As String = "SELECT Count(*) FROM Occhiali WHERE Cliente=" & IDCli & " AND Data>=#01/01/" & DateTimePicker2.Value.Date.Year & "# AND Data<=#12/31/" & DateTimePicker2.Value.Date.Year & "#"
                    strSQL2 = New OleDbCommand(query2, objConnection)
                    rd2 = strSQL2.ExecuteReader()
                    rd2.Read()
                    NumRighe = CType(rd2(0), Integer)
                    rd2.Close()
                End If

            ' Each column is prefixed with the lens table name so that, in the joined query, it
            ' refers to that table.
            Case "LentiOcchialiSX"
                Cerca2 = " " & Tabella & ".Note1 LIKE ? "
                Cerca2 = Cerca2 + " OR " & Tabella & ".Note2 LIKE ? "
                Cerca2 = Cerca2 + " OR " & Tabella & ".Note3 LIKE ? "
                Cerca2 = Cerca2 + " OR " & Tabella & ".Note4 LIKE ? "
                ' Counts lens rows linked through Occhiale to the client's glasses. Glasses with
                ' several matching lenses count more than once, but only a total above zero
                ' matters.
                Dim query2 As String = "SELECT Count(*) FROM Occhiali INNER JOIN " & Tabella & " ON Occhiali.ID=" & Tabella & ".Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND (" & Cerca2 & ")"
                strSQL2 = New OleDbCommand(query2, objConnection)
                AggiungiParametri(strSQL2, Valore2)
                rd2 = strSQL2.ExecuteReader()
                rd2.Read()
                NumRighe = CType(rd2(0), Integer)
                rd2.Close()

            ' Mirrors the LentiOcchialiSX branch for the other lens table.
            Case "LentiOcchialiDX"
                Cerca2 = " " & Tabella & ".Note1 LIKE ? "
                Cerca2 = Cerca2 + " OR " & Tabella & ".Note2 LIKE ? "
                Cerca2 = Cerca2 + " OR " & Tabella & ".Note3 LIKE ? "
                Cerca2 = Cerca2 + " OR " & Tabella & ".Note4 LIKE ? "
                Dim query2 As String = "SELECT Count(*) FROM Occhiali INNER JOIN " & Tabella & " ON Occhiali.ID=" & Tabella & ".Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND (" & Cerca2 & ")"
                strSQL2 = New OleDbCommand(query2, objConnection)
                AggiungiParametri(strSQL2, Valore2)
                rd2 = strSQL2.ExecuteReader()
                rd2.Read()
                NumRighe = CType(rd2(0), Integer)
                rd2.Close()

            ' Twelve placeholders, every one bound to the same wrapped text, so a hit in any note,
            ' producer, model, material or barcode column counts.
            Case "LentineScheda"
                Cerca2 = " Note1 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note2 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note3 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "Note4 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "ProduttoreD LIKE ? "
                Cerca2 = Cerca2 + " OR " & "ProduttoreS LIKE ? "
                Cerca2 = Cerca2 + " OR " & "ModelloD LIKE ? "
                Cerca2 = Cerca2 + " OR " & "ModelloS LIKE ? "
                Cerca2 = Cerca2 + " OR " & "MaterialeD LIKE ? "
                Cerca2 = Cerca2 + " OR " & "MaterialeS LIKE ? "
                Cerca2 = Cerca2 + " OR " & "BarcodeDX LIKE ? "
                Cerca2 = Cerca2 + " OR " & "BarcodeSX LIKE ? "
                Dim query2 As String = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & Cerca2 & ")"
                strSQL2 = New OleDbCommand(query2, objConnection)
                AggiungiParametri(strSQL2, Valore2)
                rd2 = strSQL2.ExecuteReader()
                rd2.Read()
                NumRighe = CType(rd2(0), Integer)
                rd2.Close()

            Case "Table09"
                ' Only two placeholders, for CampoA2 and CampoA3.
                Cerca2 = " CampoA2 LIKE ? "
                Cerca2 = Cerca2 + " OR " & "CampoA3 LIKE ? "
                ' CampoA1 is compared as a quoted text value, not as a number.
                Dim query2 As String = "SELECT Count(*) FROM " & Tabella & " WHERE CampoA1='" & IDCli.ToString() & "' AND (" & Cerca2 & ")"
                strSQL2 = New OleDbCommand(query2, objConnection)
                AggiungiParametri(strSQL2, Valore2)
                rd2 = strSQL2.ExecuteReader()
                rd2.Read()
                NumRighe = CType(rd2(0), Integer)
                rd2.Close()

            ' Adds up three independent checks for glasses, right lenses and left lenses. Each one
            ' contributes its count up to the end of the chosen year, or 0 if that kind has rows
            ' after it. Example with 2019: glasses 2018 (1), right lenses 2018 and 2020 (0), left
            ' lens 2017 (1) gives NumRighe 2, so the result is True.
            Case "ULTIMO"

                Dim NumRigheOcchiale As Integer = 0
                Dim NumRigheOcchialeDX As Integer = 0
                Dim NumRigheOcchialeSX As Integer = 0
                ' Year boundaries for the ULTIMO check, written as month-first date literals. For
                ' example, 2019 gives "Data<=#12/31/2019#" for the earlier rows and
                ' "Data>#12/31/2019#" for the later ones.
                Dim StringPrevious As String = "Data<=#12/31/" & NumericUpDown4.Value & "#"
                Dim StringNext As String = "Data>#12/31/" & NumericUpDown4.Value & "#"

                ' StringPrevious is appended as is, giving for example "... Cliente=7 AND
                ' Data<=#12/31/2019#".
                Dim query2 As String = "SELECT Count(*) FROM Occhiali WHERE Cliente=" & IDCli & " AND " & StringPrevious
                Dim strSQLOcchialeONLY3 = New OleDbCommand(query2, objConnection)
                Dim rdOcchialeONLY3 = strSQLOcchialeONLY3.ExecuteReader()
                rdOcchialeONLY3.Read()
                NumRigheOcchiale = CType(rdOcchialeONLY3(0), Integer)
                rdOcchialeONLY3.Close()

                query2 = "SELECT Count(*) FROM Occhiali WHERE Cliente=" & IDCli & " AND " & StringNext
                Dim strSQLOcchialeONLY4 = New OleDbCommand(query2, objConnection)
                Dim rdOcchialeONLY4 = strSQLOcchialeONLY4.ExecuteReader()
                rdOcchialeONLY4.Read()
                ' Glasses count only when the client has none after the chosen year. For example,
                ' with 2019 selected, glasses dated 2018 and 2021 give zero here.
                If rdOcchialeONLY4(0) > 0 Then NumRigheOcchiale = 0
                rdOcchialeONLY4.Close()

                'OCCHIALE DX (DESTRO)
                query2 = "SELECT Count(*) FROM Occhiali INNER JOIN LentiOcchialiDX ON Occhiali.ID=LentiOcchialiDX.Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND LentiOcchialiDX." & StringPrevious
                Dim strSQLLenteDestro = New OleDbCommand(query2, objConnection)
                Dim rdLenteDestro = strSQLLenteDestro.ExecuteReader()
                rdLenteDestro.Read()
                ' Starts from 0, so this holds the right-lens count up to the year end.
                NumRigheOcchialeDX += rdLenteDestro(0)
                rdLenteDestro.Close()

                query2 = "SELECT Count(*) FROM Occhiali INNER JOIN LentiOcchialiDX ON Occhiali.ID=LentiOcchialiDX.Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND LentiOcchialiDX." & StringNext
                Dim strSQLLenteDestro2 = New OleDbCommand(query2, objConnection)
                Dim rdLenteDestro2 = strSQLLenteDestro2.ExecuteReader()
                rdLenteDestro2.Read()
                ' Any right lens after the chosen year cancels the right-lens contribution, the
                ' same way the glasses check does.
                If rdLenteDestro2(0) > 0 Then NumRigheOcchialeDX = 0
                rdLenteDestro2.Close()

                'OCCHIALE SX (SINISTRO)
                query2 = "SELECT Count(*) FROM Occhiali INNER JOIN LentiOcchialiSX ON Occhiali.ID=LentiOcchialiSX.Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND LentiOcchialiSX." & StringPrevious
                Dim strSQLLenteSinistro = New OleDbCommand(query2, objConnection)
                Dim rdLenteSinisto = strSQLLenteSinistro.ExecuteReader()
                rdLenteSinisto.Read()
                ' Left-lens count up to the year end, before the later-rows check below.
                NumRigheOcchialeSX += rdLenteSinisto(0)
                rdLenteSinisto.Close()

                query2 = "SELECT Count(*) FROM Occhiali INNER JOIN LentiOcchialiSX ON Occhiali.ID=LentiOcchialiSX.Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND LentiOcchialiSX." & StringNext
                Dim strSQLLenteSinistro2 = New OleDbCommand(query2, objConnection)
                Dim rdLenteSinisto2 = strSQLLenteSinistro2.ExecuteReader()
                rdLenteSinisto2.Read()
                ' A later left lens cancels the left-lens contribution.
                If rdLenteSinisto2(0) > 0 Then NumRigheOcchialeSX = 0
                rdLenteSinisto2.Close()

                ' Each addend is either its earlier count or 0, so the total is positive when at
                ' least one kind has rows only up to the chosen year.
                NumRighe = NumRigheOcchiale + NumRigheOcchialeDX + NumRigheOcchialeSX
        End Select


        ' Any positive count, from whichever branch ran, gives True.
        If NumRighe > 0 Then
            Filtro2 = True
        Else
            Filtro2 = False
        End If
    End Function

    ''' <summary>
    ''' Adds one positional parameter per '?' in the command text, every one bound to the same
    ''' value, because OleDb matches parameters by order rather than by name. Any '?' that appears
    ''' anywhere in the SQL text counts, so the placeholder count and the parameter count always
    ''' agree.
    ''' </summary>
    Private Sub AggiungiParametri(ByVal Comando As OleDbCommand, ByVal Valore As String)
        ' For Visite without a date clause the text holds five '?', so five parameters with the
        ' same value are added. Parameters already on the command stay, so each command here is
        ' new and goes through this loop once.
        For Each Carattere As Char In Comando.CommandText
            If Carattere = "?"c Then Comando.Parameters.AddWithValue("?", Valore)
        Next
    End Sub

    '******************************************************************************************************************************************************
    '******************************************************************************************************************************************************
    'FINE DELLE RICERCHE PLUS  '
    '******************************************************************************************************************************************************
    '******************************************************************************************************************************************************
    '******************************************************************************************************************************************************
    '******************************************************************************************************************************************************
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' Shows help text only. No search state changes.
        MsgBox("La Ricerca PLUS permette di aggiungere un ulteriore filtro al primo criterio di ricerca," & vbCrLf &
               "Questo secondo filtro coinvolge le NOTE delle visite, delle montature, delle lenti, delle LAC " & vbCrLf &
               "e i dettagli delle soluzioni per LAC." & vbCrLf & vbCrLf &
               "Modello Occhiale e Data Occhiale si riferiscono alle assegnazioni nella scheda cliente." & vbCrLf & vbCrLf &
               "ATTENZIONE! Questa ricerca non escude il primo criterio di ricerca!")
    End Sub


    ''' <summary>
    ''' RadioButton10 can fire RadioButton18's handler through the assignments below. That handler
    ''' is silent unless Apertura is 1, so no second sound plays.
    ''' </summary>
    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        Principale.Audio("Select")
        ' Both branches select RadioButton18, so toggling RadioButton10 always resets that choice.
        ' Panel3 is shown only while RadioButton10 is unchecked.
        If RadioButton10.Checked Then
            Panel3.Visible = False
            RadioButton18.Checked = True
        Else
            Panel3.Visible = True
            RadioButton18.Checked = True
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' The sound plays only when Apertura is 1. Any other value keeps the change silent.
        If Apertura = 1 Then
            Principale.Audio("Select")
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton17.CheckedChanged
        Principale.Audio("Select")
    End Sub

    ''' <summary>
    ''' Gated on Apertura like RadioButton1. RadioButton10_CheckedChanged sets this button from
    ''' code.
    ''' </summary>
    Private Sub RadioButton18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton18.CheckedChanged
        If Apertura = 1 Then
            Principale.Audio("Select")
        End If
    End Sub


    Private Sub RadioButton19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton19.CheckedChanged
        Principale.Audio("Select")
    End Sub

    ''' <summary>
    ''' Same Apertura gate as RadioButton1 and RadioButton18.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton11.CheckedChanged
        If Apertura = 1 Then
            Principale.Audio("Select")
        End If
    End Sub

    Private Sub RadioButton12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton12.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton13.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton16.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton14.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton15.CheckedChanged
        Principale.Audio("Select")
    End Sub


    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        Principale.Audio("Select")
    End Sub


    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' Opens the address with the system's default handler for web links.
        System.Diagnostics.Process.Start("http://www.reseller-site.example/")
    End Sub


    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ' The button only delegates. Opening the sending form happens in InvioPostMetodoAPP.
        InvioPostMetodoAPP()
    End Sub

    Private Sub InvioPostMetodoAPP()
        ' With an empty grid nothing happens and no message is shown.
        If DataGridView1.RowCount > 0 Then
            ' Closing the default instance first means the form is shown fresh under Principale on
            ' every click.
            InvioPostMetodoAPPForm.Close()
            InvioPostMetodoAPPForm.MdiParent = Principale
            InvioPostMetodoAPPForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Writes one line per listed client with a usable phone number, in the form
    ''' name;digits;PC&lt;serial&gt;CLI&lt;id&gt;. The semicolon is the field separator, so it is
    ''' stripped from every value that is written.
    ''' </summary>
    Friend Sub ExportFileMetodoAPP()
        If DataGridView1.RowCount > 0 Then
            Dim ContenutoFile As String = ""
            Dim NTel As String = ""

            ' The folder is created when it is missing, so the deletes and writes below have a
            ' place to work.
            If Not System.IO.Directory.Exists("C:\TORVALIO\MetodoAPP\") Then System.IO.Directory.CreateDirectory("C:\TORVALIO\MetodoAPP\")
            ' Both files are removed first because AppendAllText would otherwise add to an earlier
            ' export.
            If System.IO.File.Exists("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt") Then System.IO.File.Delete("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt")
            If System.IO.File.Exists("C:\TORVALIO\MetodoAPP\Pronto.txt") Then System.IO.File.Delete("C:\TORVALIO\MetodoAPP\Pronto.txt")

            For i As Integer = 0 To DataGridView1.RowCount - 1
                'Costruisco numero di telefono solo con numeri
                NTel = DataGridView1.Item(6, i).Value.ToString.Replace(";", "")
                For j As Integer = 0 To DataGridView1.Item(6, i).Value.ToString.Length - 1
                    If Not IsNumeric(DataGridView1.Item(6, i).Value.ToString(j)) Then
                        NTel = NTel.Replace(DataGridView1.Item(6, i).Value.ToString(j), "")
                    End If
                Next
                NTel = NTel.Replace(" ", "").Replace(";", "")

                ' Rows whose phone field has no digits are left out of the export.
                If NTel = "" Then Continue For

                'COSTRUISCO IL CONTENUTO DEL FILE DI EXPORT
                If DataGridView1.Item(1, i).Value.ToString.Replace(" ", "") <> "" Then ContenutoFile = ContenutoFile & DataGridView1.Item(1, i).Value.ToString.Replace(";", "") & ";"
                If DataGridView1.Item(1, i).Value.ToString.Replace(" ", "") = "" Then ContenutoFile = ContenutoFile & DataGridView1.Item(2, i).Value.ToString.Replace(";", "") & " " & DataGridView1.Item(3, i).Value.ToString.Replace(";", "") & ";"
                ContenutoFile = ContenutoFile & NTel & ";"
                ' The last field joins the PC serial from Principale.SERIALC with the client id
                ' from column 0. With id 15 the line ends in "PC" & serial & "CLI15".
                ContenutoFile = ContenutoFile & "PC" & Principale.SERIALC.Text.Replace(";", "") & "CLI" & DataGridView1.Item(0, i).Value.ToString.Replace(";", "") & vbNewLine
            Next

            ' The whole content is written in one call after the loop. If every row was skipped,
            ' the data file is still created, empty, and Pronto.txt still follows.
            System.IO.File.AppendAllText("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt", ContenutoFile)
            ' Pronto.txt is written only after the data file, so when it exists the export is
            ' complete.
            System.IO.File.AppendAllText("C:\TORVALIO\MetodoAPP\Pronto.txt", "File di conferma.")
            MsgBox("Il File è stato generato! Utilizzare l'APP Metodo per l'invio degli SMS.", MsgBoxStyle.Information)
        Else
            MsgBox("Nessun Nominativo in elenco!", MsgBoxStyle.Critical)
        End If
    End Sub


    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' The page opens only when ConnectionOn reports a connection. Otherwise a warning is
        ' shown.
        If ConnectionOn() Then
            System.Diagnostics.Process.Start("https://smsmarketing.efreedom.it/")
        Else
            MsgBox("Questa funzione è disponibile solamente se si dispone di un collegamento ad internet!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Returns True as soon as the ping succeeds. Otherwise it falls back to an HTTP request. An
    ''' exception from either check returns False, and with no network available no request is sent.
    ''' </summary>
    Function ConnectionOn() As Boolean
        'We pass in an URI that we know will return a valid response
        Dim internetSite As New System.Uri("http://www.vendor-site.example/")
        ' The request is created in any case, but it is only sent when the network is available
        ' and the ping returns False.
        Dim internetRequest As System.Net.WebRequest = System.Net.WebRequest.Create(internetSite)
        If My.Computer.Network.IsAvailable Then
            Try
                If My.Computer.Network.Ping("www.vendor-site.example") Then
                    Return True
                End If
                ' This is reached only when the ping returns False without throwing.
                Dim internetResponse As System.Net.WebResponse = internetRequest.GetResponse
                internetResponse.Close()
                ' Clearing the variable only drops the reference before returning.
                internetRequest = Nothing
                Return True
            Catch ex As Exception
                internetRequest = Nothing
                Return False
            End Try
        End If
        Return False
    End Function


    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' Opens the recharge page with the default handler and does no connection check.
        System.Diagnostics.Process.Start("http://www.vendor-site.example/public/SMSmarketing/ricaricasms.html")
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Builds the two-option explanation in one string and shows it in a single message box.
        Dim Mex As String = ""
        Mex = "Si dispone di 2 differenti tipologie di SMS Marketing:" & vbNewLine & vbNewLine
        Mex = Mex & "1) SMS da E-FReedom" & vbNewLine
        Mex = Mex & "Un sistema che permette di mandare SMS ai propri clienti tramite l'account E-FReedom." & vbNewLine & vbNewLine

        Mex = Mex & "2) SMS da WEB (Campagna Marketing)" & vbNewLine
        Mex = Mex & "E' possibile inviare SMS a Nuovi Potenziali Clinti non presenti nel proprio database in una determinata area geografica." & vbNewLine & vbNewLine


        MsgBox(Mex, MsgBoxStyle.Information, "Info SMS Marketing")
    End Sub

    Private Sub Button9_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.EnabledChanged
        ' Button15 is enabled exactly when Button9 is.
        If Button9.Enabled Then
            Button15.Enabled = True
        Else
            Button15.Enabled = False
        End If
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Opening the menu stops the blinking and marks this notice as seen.
        Principale.ToolStripMenuItem61.ShowDropDown()
        Timer1.Stop()
        Principale.NovitàStop("RegaliAnagrafica")
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Uneven blink: yellow for 500 ms, black for 1500 ms.
        If Button17.ForeColor = Color.Black Then
            Button17.ForeColor = Color.Yellow
            Timer1.Interval = 500
        Else
            Button17.ForeColor = Color.Black
            Timer1.Interval = 1500
        End If
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        System.Diagnostics.Process.Start("https://www.privacyitalia.eu/wp-content/uploads/2017/10/GDPR_Italiano_PDF.pdf")
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        ' The page counters restart at zero before every preview.
        RigheParziali = 0
        NumPagParzialeINT = 0

        ' One page holds three grid rows. The page count rounds up, so 10 rows give Int(3.33)=3
        ' plus 1 for the remainder, which is 4 pages. 9 rows give 3 pages and 0 rows give 0.
        NumPagineINT = Int(DataGridView1.RowCount / 3)
        Dim quoziente As Integer = 0
        ' The third argument of DivRem receives the remainder, not the quotient, despite the
        ' variable's name.
        Math.DivRem(DataGridView1.RowCount, 3, quoziente)

        If quoziente <> 0 Then NumPagineINT = NumPagineINT + 1

        ' A new dialog is created for each preview, attached to PrintDocument3.
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument3

        ' An empty printer name in Principale.TextBox8 leaves the document's default printer in
        ' place.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text

        ' ShowDialog blocks until the preview closes. Meanwhile the preview raises PrintPage once
        ' per page.
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument3_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3.PrintPage
        ' Three address labels a page, one for each client of the list: name, street, CAP and city.
        Dim Carattere As New Font("Arial", 12)
        For Etichetta As Integer = 0 To 2
            ' The last page may hold fewer than three labels. With 10 rows, pages 1 to 3 print
            ' rows 0 to 8, and page 4 prints row 9 and leaves the loop here.
            If RigheParziali >= DataGridView1.RowCount Then Exit For
            Dim Nominativo As String = DataGridView1.Item(1, RigheParziali).Value
            ' When column 1 is blank, columns 2 and 3 joined by a space form the name, the same
            ' rule the export and vCard code use.
            If Nominativo.Trim = "" Then Nominativo = DataGridView1.Item(2, RigheParziali).Value & " " & DataGridView1.Item(3, RigheParziali).Value
            Dim Testo As String = Nominativo & vbCrLf & DataGridView1.Item(10, RigheParziali).Value & " " & DataGridView1.Item(11, RigheParziali).Value & vbCrLf &
                DataGridView1.Item(12, RigheParziali).Value & " " & DataGridView1.Item(8, RigheParziali).Value & " " & DataGridView1.Item(9, RigheParziali).Value
            ' Every label starts at x 100, and each one sits 330 units below the previous one: y
            ' 100, 430 and 760.
            e.Graphics.DrawString(Testo, Carattere, Brushes.Black, 100, 100 + Etichetta * 330)
            RigheParziali += 1
        Next
        NumPagParzialeINT += 1
        ' With 10 rows, NumPagineINT is 4, so the fourth call sets HasMorePages to False. With 0
        ' rows, NumPagineINT is 0 and a single empty page is produced.
        e.HasMorePages = NumPagParzialeINT < NumPagineINT
        ' The last page puts the counters back, so a print started from the preview begins again.
        If Not e.HasMorePages Then
            RigheParziali = 0
            NumPagParzialeINT = 0
        End If
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Principale.Audio("Click")
        ' The fill runs after clearlista and before EvidenziaLinea, so the highlight applies to
        ' the rows just loaded.
        clearlista()
        riempilistaPerAnnoDiNascita()
        EvidenziaLinea()
    End Sub

    ''' <summary>
    ''' Lists the clients born from the year of NumericUpDown1 to the year of NumericUpDown2.
    ''' </summary>
    Private Sub riempilistaPerAnnoDiNascita()
        ' Any error jumps to L0 and skips the close below, so the connection is left in whatever
        ' state it was in.
        On Error GoTo L0
        ' Opens the connection only when it is closed, and closes it again at the end of the
        ' normal path.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando As New OleDbCommand("SELECT * FROM Anagrafica WHERE DataNascita>=? AND DataNascita<? ORDER BY Cognome,Nome", objConnection)
        ' The range is half-open. With 1980 and 1985 it runs from 1/1/1980 included to 1/1/1986
        ' excluded, so every day of 1985 counts.
        Comando.Parameters.AddWithValue("?", New Date(NumericUpDown1.Value, 1, 1))
        Comando.Parameters.AddWithValue("?", New Date(NumericUpDown2.Value + 1, 1, 1))
        Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
        While Lettore.Read()
            ' Grid columns take the reader fields in order: 0 to 4 from fields 0 to 4, 5 from 21,
            ' 6 from 24 (the phone the exports use), 7 from 17, 8 from 12, 9 from 32, 10 to 12
            ' from 13 to 15, and 13 from 18.
            DataGridView1.Rows.Add(Lettore(0), Lettore(1).ToString, Lettore(2).ToString, Lettore(3).ToString, Lettore(4).ToString, Lettore(21).ToString, Lettore(24).ToString,
                Lettore(17).ToString, Lettore(12).ToString, Lettore(32).ToString, Lettore(13).ToString, Lettore(14).ToString, Lettore(15).ToString, Lettore(18).ToString)
        End While
        Lettore.Close()
        ' The label text has singular and plural forms. With no rows, Button2, Button3 and Button5
        ' are disabled, and nothing here enables them again.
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
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        ' The normal path also falls through to L0. Err.Number is 0 there, so the message and the
        ' log line appear only after an error.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error adds one line to Error.log in the startup folder, with the day, month,
            ' year, hour and minute, the error number and the description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' The first year is never after the second.
        If NumericUpDown1.Value > NumericUpDown2.Value Then NumericUpDown1.Value = NumericUpDown2.Value
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        ' Mirrors the rule of NumericUpDown1: the second year is never before the first.
        If NumericUpDown2.Value < NumericUpDown1.Value Then NumericUpDown2.Value = NumericUpDown1.Value
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        ' The listed clients with a mobile number (column 6) become the cards of Rubrica.vcf.
        Dim ElencoVCF As String = ""
        For t As Integer = 0 To DataGridView1.RowCount - 1
            Dim Nome As String = DataGridView1.Item(1, t).Value
            ' Follows the same rule as the labels: the name comes from column 1, or else from
            ' columns 2 and 3.
            If Nome = "" Then Nome = DataGridView1.Item(2, t).Value & " " & DataGridView1.Item(3, t).Value
            ' Rows with an empty mobile number in column 6 produce no card.
            If DataGridView1.Item(6, t).Value <> "" Then
                ' Each card is vCard 2.1. The whole name goes into the first component of N and
                ' also into FN, and the number goes into a TEL;CELL line.
                ElencoVCF = ElencoVCF & "BEGIN:VCARD" & vbCrLf & "VERSION:2.1" & vbCrLf & "N:" & Nome & ";;;;" & vbCrLf & "FN:" & Nome & vbCrLf & "TEL;CELL:" & DataGridView1.Item(6, t).Value & vbCrLf & "END:VCARD" & vbCrLf
            End If
        Next
        ' Checks run in order: empty grid, then no mobile numbers, then the folder choice. If the
        ' folder dialog is cancelled, nothing is written.
        If DataGridView1.RowCount = 0 Then
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
        ElseIf ElencoVCF = "" Then
            MsgBox("Nessun contatto visualizzato ha un numero di cellulare!", MsgBoxStyle.Exclamation)
        ElseIf FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            ' WriteAllText replaces any Rubrica.vcf already in the chosen folder.
            IO.File.WriteAllText(FolderBrowserDialog1.SelectedPath & "\Rubrica.vcf", ElencoVCF)
            MsgBox("File creato.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        If MsgBox("Importando il contenuto di una rubrica telefonica si aggiungeranno i contatti della ribrica al Database" & vbNewLine & "Proseguire?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The list is rebuilt only after a Yes, through clearlista and riempilista, so
            ' imported contacts show up right away.
            ImportaVCF()
            clearlista()
            riempilista()
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress, ComboBox2.KeyPress, ComboBox3.KeyPress
        ' Swallowing every key press keeps the three lists from taking typed text, so their values
        ' come only from the items.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The values that the chosen detail (ComboBox2) takes on the lenses of the chosen side
    ''' (ComboBox1) fill ComboBox3, from which the Lenti search takes its value.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged
        ' The handler serves both ComboBox1 and ComboBox2, so it runs when either changes and
        ' waits until both have a value.
        If ComboBox1.Text = "" Or ComboBox2.Text = "" Then Exit Sub
        ComboBox3.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The detail's display text minus its spaces gives the column name, so "A B" becomes "AB".
        ' The side text is appended to DettaglioLente to form the table name.
        Dim Colonna As String = ComboBox2.Text.Replace(" ", "")
        Dim Lettore As OleDbDataReader = New OleDbCommand("SELECT DISTINCT " & Colonna & " FROM DettaglioLente" & ComboBox1.Text & " ORDER BY " & Colonna, objConnection).ExecuteReader()
        While Lettore.Read()
            ComboBox3.Items.Add(Lettore(0).ToString)
        End While
        Lettore.Close()
        ' This closes the shared connection, so a later Filtro2 call has to find it opened again
        ' first.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Choosing a value copies it into TextBox2.
        TextBox2.Text = ComboBox3.Text
    End Sub

    Private Sub RadioButton23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton23.CheckedChanged
        Principale.Audio("Select")
        ' Panel10 is visible exactly while RadioButton23 is checked.
        Panel10.Visible = RadioButton23.Checked
    End Sub
End Class
