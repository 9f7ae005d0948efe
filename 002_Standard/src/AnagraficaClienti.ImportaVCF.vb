' Imports contacts from a vCard (.vcf) address book into the Anagrafica table over the form's OLE
' DB connection, and exports the grid to a tab-separated file. ImportaVCF checks the chosen file
' for vCard markers and a version, then copies it to VCFTemp.txt in the startup folder and reads
' that copy line by line. For each card it collects a name and up to three phone numbers. When it
' reaches the END:VCARD line with enough data, it calls InsClienteDaRubrica, which skips any
' number already stored and returns 1 or 0 so the import can count insertions. objConnection is
' opened before the read loop and closed after it. Button22_Click is independent and writes the
' grid rows to a timestamped file in a chosen folder.
Imports System.Data.OleDb
Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nome, Cognome, NomeCompleto, TelCell, TelHome, TelWork and RiempitoIN describe one card at a
    ''' time. They are reset at each BEGIN:VCARD and after each insert. RiempitoIN records that a
    ''' name has already been taken for the current card, so later N: or FN: lines in that card do
    ''' not overwrite it.
    ''' </summary>
    Private Sub ImportaVCF()
        OpenFileDialog1.Filter = "File rubrica (vcf)|*.vcf"
        Dim VersioneVCF As String = ""
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim Cognome As String
            Dim Nome As String
            Dim vcfFile As String = OpenFileDialog1.FileName
            Dim NomeCompleto As String
            Dim TelCell As String
            Dim TelHome As String
            Dim TelWork As String
            Dim RiempitoIN As Boolean
            Dim FileLetto As String
            ' The whole file is read once here, only for the format and version checks below; the
            ' parsing itself reads the temporary copy.
            FileLetto = System.IO.File.ReadAllText(vcfFile)
            ' The tests look anywhere in the file, not per card, and "N:" also matches inside
            ' "FN:". A file with one BEGIN/END pair, any N: text and any TEL text passes.
            If FileLetto.Contains("BEGIN:VCARD") And FileLetto.Contains("END:VCARD") And FileLetto.Contains("N:") And (FileLetto.Contains("CELLULARE") Or FileLetto.Contains("TEL")) Then
                'VERIFICHIAMO LA VERSIONE
                If FileLetto.Contains("VERSION:2.1") Then VersioneVCF = "2.1"
                ' This test runs after the 2.1 test, so a file containing both version strings is
                ' parsed as 3.0.
                If FileLetto.Contains("VERSION:3.0") Then VersioneVCF = "3.0"
                ' For an unrecognised version, Yes continues with the 2.1 phone parsing and No
                ' leaves before anything is written.
                If VersioneVCF = "" Then
                    If MsgBox("La versione del file vCard non è tra quelle importabili." + vbCrLf + "Provare comunque ad importare i dati?" + vbCrLf + vbCrLf + "Si consiglia di esportare il Database prima di procedere perchè l'operazione non è reversibile.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                    VersioneVCF = "2.1"
                End If
            Else
                MsgBox("File non conforme!", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Sums the 1/0 results of InsClienteDaRubrica, so duplicates skipped there are not
            ' counted.
            Dim ContatoreClientiAggiunti As Integer = 0
            'SE ESISTE ELIMINIAMO IL FILE TEMP CHE POTREBBE ESSERE BLOCCATO DA OPERAZIONI PRECENTI E RIMASTO APERTO
            If System.IO.File.Exists(Application.StartupPath + "\VCFTemp.txt") Then System.IO.File.Delete(Application.StartupPath + "\VCFTemp.txt")
            'LEGGIAMO E SCRIVIAMO IL FILE IN UN NUOVO IN RAMO
            System.IO.File.AppendAllText(Application.StartupPath + "\VCFTemp.txt", FileLetto)
            ' The temporary file is deleted and rewritten above, so this reader sees exactly the
            ' selected file's text.
            Dim objReader As New System.IO.StreamReader(Application.StartupPath + "\VCFTemp.txt")
            Dim sLine As String = ""
            Nome = ""
            Cognome = ""
            NomeCompleto = ""
            TelCell = ""
            TelHome = ""
            TelWork = ""
            RiempitoIN = False
            'SE NON SONO IN CONNESSIONE APRO LA CONNESSIONE CON IL DATABASE
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' ReadLine returns Nothing at end of file, which both skips the body and ends the
            ' loop.
            Do
                sLine = objReader.ReadLine()
                If Not sLine Is Nothing Then
                    'COMINCIA IL CONTATTO
                    If sLine.Contains("BEGIN:VCARD") Then
                        ' A new card starts clean even if the previous card never reached an
                        ' insert because it lacked a name or a phone.
                        Nome = ""
                        Cognome = ""
                        TelCell = ""
                        TelHome = ""
                        TelWork = ""
                        NomeCompleto = ""
                        RiempitoIN = False
                    Else


                        'LEGGIAMO I NOMI E IL COGNOME #########################################################################
                        If RadioButton27.Checked = True Then
                            ' Example: "N:Rossi;Mario;Luigi;;" gives Cognome "Rossi" and Nome
                            ' "Mario Luigi". Field 0 is the surname, and every later non-empty
                            ' field is appended with a space.
                            If sLine.Contains("N:") And sLine.Contains(";") And RiempitoIN = False Then
                                Dim ValSuCognome As String = sLine.Replace("N:", "")
                                Cognome = ValSuCognome.Split(";")(0)
                                ' When field 0 is one of these particles, compared
                                ' case-insensitively, field 1 joins the surname.
                                ' "N:Di;Rossi;Mario;;" gives Cognome "Di Rossi" and Nome "Mario".
                                ' Index 1 always exists because the line contains ";".
                                If Cognome.ToUpper = "DI" Or Cognome.ToUpper = "DE" Or Cognome.ToUpper = "DEL" Or Cognome.ToUpper = "LA" Or Cognome.ToUpper = "LE" Or Cognome.ToUpper = "DA" Or Cognome.ToUpper = "DAL" Then
                                    Cognome = Cognome + " " + sLine.Replace("N:", "").Split(";")(1)
                                    For I = 0 To sLine.Replace("N:", "").Split(";").Length - 1
                                        If I <> 0 And I <> 1 Then
                                            If sLine.Replace("N:", "").Split(";")(I) <> "" Then Nome = Nome + sLine.Replace("N:", "").Split(";")(I) + " "
                                        End If
                                    Next I
                                Else
                                    For I = 0 To sLine.Replace("N:", "").Split(";").Length - 1
                                        If I <> 0 Then
                                            If sLine.Replace("N:", "").Split(";")(I) <> "" Then Nome = Nome + sLine.Replace("N:", "").Split(";")(I) + " "
                                        End If
                                    Next I
                                End If
                                ' Removes the trailing space left by the last appended field.
                                Nome = Nome.TrimEnd(" ")
                                If Nome <> "" Then
                                    RiempitoIN = True
                                Else
                                    ' With no given name, a surname holding spaces is split
                                    ' instead. "Rossi Mario" becomes Cognome "Rossi", Nome
                                    ' "Mario". "Di Rossi Mario" becomes Cognome "Di Rossi", Nome
                                    ' "Mario", and any fourth word is dropped.
                                    If Cognome <> "" Then
                                        If Cognome.Contains(" ") Then
                                            If Cognome.Split(" ").Length > 2 Then
                                                Nome = Cognome.Split(" ")(2)
                                                Cognome = Cognome.Split(" ")(0) + " " + Cognome.Split(" ")(1)
                                            Else
                                                Nome = Cognome.Split(" ")(1)
                                                Cognome = Cognome.Split(" ")(0)
                                            End If
                                            RiempitoIN = True
                                        Else
                                            RiempitoIN = True
                                        End If
                                        ' Every path with a non-empty Cognome marks the name as
                                        ' taken, even a single-word surname with Nome still empty.
                                        RiempitoIN = True
                                    Else
                                        ' Left False so a later FN: line in the same card can
                                        ' still supply the name.
                                        RiempitoIN = False
                                    End If
                                End If
                            End If
                        End If
                        ' Same parsing as the branch above, followed by a swap so that field 0
                        ' ends up as the first name.
                        If RadioButton26.Checked = True Then
                            If sLine.Contains("N:") And sLine.Contains(";") And RiempitoIN = False Then
                                Dim ValSuCognome As String = sLine.Replace("N:", "")
                                Cognome = ValSuCognome.Split(";")(0)
                                If Cognome.ToUpper = "DI" Or Cognome.ToUpper = "DE" Or Cognome.ToUpper = "DEL" Or Cognome.ToUpper = "LA" Or Cognome.ToUpper = "LE" Or Cognome.ToUpper = "DA" Or Cognome.ToUpper = "DAL" Then
                                    Cognome = Cognome + " " + sLine.Replace("N:", "").Split(";")(1)
                                    For I = 0 To sLine.Replace("N:", "").Split(";").Length - 1
                                        If I <> 0 And I <> 1 Then
                                            If sLine.Replace("N:", "").Split(";")(I) <> "" Then Nome = Nome + sLine.Replace("N:", "").Split(";")(I) + " "
                                        End If
                                    Next I
                                Else
                                    For I = 0 To sLine.Replace("N:", "").Split(";").Length - 1
                                        If I <> 0 Then
                                            If sLine.Replace("N:", "").Split(";")(I) <> "" Then Nome = Nome + sLine.Replace("N:", "").Split(";")(I) + " "
                                        End If
                                    Next I
                                End If
                                Nome = Nome.TrimEnd(" ")
                                If Nome <> "" Then
                                    RiempitoIN = True
                                Else
                                    If Cognome <> "" Then
                                        If Cognome.Contains(" ") Then
                                            If Cognome.Split(" ").Length > 2 Then
                                                Nome = Cognome.Split(" ")(2)
                                                Cognome = Cognome.Split(" ")(0) + " " + Cognome.Split(" ")(1)
                                            Else
                                                Nome = Cognome.Split(" ")(1)
                                                Cognome = Cognome.Split(" ")(0)
                                            End If
                                            RiempitoIN = True
                                        Else
                                            RiempitoIN = True
                                        End If
                                        RiempitoIN = True
                                    Else
                                        RiempitoIN = False
                                    End If
                                End If
                                ' Example: "N:Mario;Rossi;;;" parses to Cognome "Mario", Nome
                                ' "Rossi", and after the swap Nome is "Mario" and Cognome is
                                ' "Rossi".
                                Dim temp As String = Nome
                                Nome = Cognome
                                Cognome = temp
                            End If
                        End If

                        'IMPOSTIAMO LA VARIABILE NOME COMPLETO
                        If RadioButton25.Checked = True Then
                            ' With RadioButton25 checked, any FN: line without ";" wins regardless
                            ' of RiempitoIN. It clears the parsed name parts, so the card is
                            ' stored under NomeCompleto (RagioneSociale) only, and the last such
                            ' line in a card prevails.
                            If sLine.Contains("FN:") And sLine.Contains(";") = False Then
                                NomeCompleto = sLine.Replace("FN:", "")
                                Cognome = ""
                                Nome = ""
                                RiempitoIN = True
                            End If
                        Else
                            ' Otherwise FN: is a fallback used only when no N: line has already
                            ' filled the name.
                            If sLine.Contains("FN:") And sLine.Contains(";") = False And RiempitoIN = False Then
                                NomeCompleto = sLine.Replace("FN:", "")
                                RiempitoIN = True
                            End If
                        End If

                        'LEGGIAMO I NUMERI TELEFONICI
                        'versione 2.1 #########################################################################################
                        If VersioneVCF = "2.1" Then
                            ' Version 2.1 phones: the label between "TEL;" and ":" picks the
                            ' field, and the rest of the line is kept as the number text.
                            If sLine.Contains("TEL;") Then
                                ' Removing "VOICE;" turns "TEL;VOICE;CELL:333" into "TEL;CELL:333"
                                ' so the labelled tests below match.
                                sLine = sLine.Replace("VOICE;", "")
                                If sLine.Contains("TEL;CELLULARE:") Then TelCell = sLine.Replace("TEL;CELLULARE:", "")
                                If sLine.Contains("TEL;CELL:") Then TelCell = sLine.Replace("TEL;CELL:", "")
                                If sLine.Contains("TEL;HOME:") Then TelHome = sLine.Replace("TEL;HOME:", "")
                                If sLine.Contains("TEL;WORK:") Then TelWork = sLine.Replace("TEL;WORK:", "")
                                ' For any other TEL label, every digit on the line is kept in
                                ' order and the same number goes to both TelCell and TelHome.
                                ' "TEL;PREF:+39 333 1234" gives "393331234", and the plus sign and
                                ' spaces are dropped.
                                If sLine.Contains("TEL;") And sLine.Contains(":") And sLine.Contains("WORK:") = False And sLine.Contains("HOME:") = False And sLine.Contains("CELL:") = False And sLine.Contains("CELLULARE:") = False Then
                                    Dim StrNumero As String = ""
                                    For I = 0 To sLine.Length - 1
                                        If IsNumeric(sLine.Chars(I)) Then
                                            StrNumero = StrNumero + sLine.Chars(I)
                                        End If
                                    Next I
                                    TelCell = StrNumero
                                    TelHome = StrNumero
                                End If
                            End If
                        End If
                        'versione 3.0 ########################################################################################
                        If VersioneVCF = "3.0" Then
                            If sLine.Contains("TEL;") Then
                                sLine = sLine.Replace("type=", "").Replace(";waid=", ":")
                                sLine = sLine.Replace("VOICE;", "")
                                ' Only the all-caps and the capitalised spellings of each label
                                ' are recognised; other casings fall to the generic branch.
                                If sLine.Contains("TEL;CELLULARE:") Or sLine.Contains("TEL;Cellulare:") Then TelCell = sLine.Replace("TEL;CELLULARE:", "").Replace("TEL;Cellulare:", "")
                                If sLine.Contains("TEL;CELL:") Or sLine.Contains("TEL;Cell:") Then TelCell = sLine.Replace("TEL;CELL:", "").Replace("TEL;Cell:", "")
                                If sLine.Contains("TEL;HOME:") Or sLine.Contains("TEL;Home:") Then TelHome = sLine.Replace("TEL;HOME:", "").Replace("TEL;Home:", "")
                                If sLine.Contains("TEL;WORK:") Or sLine.Contains("TEL;Work:") Then TelWork = sLine.Replace("TEL;WORK:", "").Replace("TEL;Work:", "")
                                If sLine.Contains("TEL;") And sLine.Contains(":") And sLine.Contains("WORK:") = False And sLine.Contains("HOME:") = False And sLine.Contains("CELL:") = False And sLine.Contains("CELLULARE:") = False Then
                                    ' A generic TEL line is ignored once any labelled or earlier
                                    ' number exists for the card, so the first number found is
                                    ' kept.
                                    If TelCell <> "" Or TelHome <> "" Or TelWork <> "" Then GoTo esci_qua
                                    Dim StrNumero As String = ""
                                    For I = 0 To sLine.Length - 1
                                        ' Digits are collected up to the first colon that follows
                                        ' some digits. "TEL;pref:39333:+39 333" therefore yields
                                        ' "39333", not the digits after the second colon.
                                        If sLine.Chars(I) = ":" And StrNumero <> "" Then Exit For
                                        If IsNumeric(sLine.Chars(I)) Then
                                            StrNumero = StrNumero + sLine.Chars(I)
                                        End If
                                    Next I
                                    TelCell = StrNumero
                                    TelHome = StrNumero
                                End If
' For every TEL line in version 3.0, a value containing ":+39" keeps only the text before its
' first colon, dropping the formatted copy that follows.
esci_qua:                       If TelCell <> "" Then If TelCell.Contains(":+39") Then TelCell = TelCell.Split(":")(0)
                                If TelHome <> "" Then If TelHome.Contains(":+39") Then TelHome = TelHome.Split(":")(0)
                                If TelWork <> "" Then If TelWork.Contains(":+39") Then TelWork = TelWork.Split(":")(0)
                            End If
                        End If


                        ' A card is stored only on its END:VCARD line, and only with either both
                        ' name parts or a full name, plus at least one phone. Otherwise its data
                        ' is discarded at the next BEGIN:VCARD.
                        If (((Cognome <> "" And Nome <> "") Or NomeCompleto <> "") And (TelCell <> "" Or TelHome <> "" Or TelWork <> "")) And sLine.Contains("END:VCARD") Then
                            ' Returns 0 when any of the card's numbers already exists in
                            ' Anagrafica, so duplicates leave the counter unchanged.
                            ContatoreClientiAggiunti += InsClienteDaRubrica(NomeCompleto, Nome, Cognome, TelCell, TelHome, TelWork)
                            Nome = ""
                            Cognome = ""
                            TelCell = ""
                            TelHome = ""
                            TelWork = ""
                            NomeCompleto = ""
                            RiempitoIN = False
                        End If

                    End If
                End If
            Loop Until sLine Is Nothing
            ' Disposing the reader releases VCFTemp.txt before the next import deletes and
            ' recreates it.
            objReader.Dispose()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Importati " & ContatoreClientiAggiunti & " contatti dalla rubrica.", MsgBoxStyle.Information)
            ' These three calls run after the summary message, once the connection is closed.
            clearlista()
            riempilista()
            EvidenziaLinea()
        Else
            ' Cancelling the file dialog leaves the database untouched.
            MsgBox("Operazione annullata dall'utente.", MsgBoxStyle.Information)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 after inserting and 0 when a duplicate is found, so the caller can sum the
    ''' results. At least one phone must be non-empty, or the WHERE clause is left empty. The
    ''' connection is opened when closed (the patients' register calls it on this form's).
    ''' </summary>
    Public Function InsClienteDaRubrica(ByVal RagCli As String, ByVal NomeCli As String, ByVal CognomeCli As String, ByVal TelCell As String, ByVal TelHome As String, ByVal TelWork As String)
        Dim StrSqlRubrica As String = ""
        Dim SqlQueTelHome As String = ""
        Dim SqlQueTelWork As String = ""
        Dim SqlQueTelCell As String = ""
        'RICOSTRUIAMO LA QUERY
        If TelHome <> "" Then SqlQueTelHome = "( Tel1=? or  Tel2=? or Cell1=? or Cell2=? )"
        If TelWork <> "" Then SqlQueTelWork = "( Tel1=? or  Tel2=? or Cell1=? or Cell2=? )"
        If TelCell <> "" Then SqlQueTelCell = "( Tel1=? or  Tel2=? or Cell1=? or Cell2=? )"
        ' The groups are joined with OR in the order Home, Work, Cell. With Home and Cell set, the
        ' clause is "(…) OR (…)" with eight placeholders.
        If SqlQueTelHome <> "" Then
            StrSqlRubrica = StrSqlRubrica + SqlQueTelHome
            If SqlQueTelWork <> "" Then
                StrSqlRubrica = StrSqlRubrica + " OR " + SqlQueTelWork
                If SqlQueTelCell <> "" Then StrSqlRubrica = StrSqlRubrica + " OR " + SqlQueTelCell
            Else
                If SqlQueTelCell <> "" Then StrSqlRubrica = StrSqlRubrica + " OR " + SqlQueTelCell
            End If
        Else
            If SqlQueTelWork <> "" Then
                StrSqlRubrica = StrSqlRubrica + SqlQueTelWork
                If SqlQueTelCell <> "" Then StrSqlRubrica = StrSqlRubrica + " OR " + SqlQueTelCell
            Else
                If SqlQueTelCell <> "" Then StrSqlRubrica = StrSqlRubrica + SqlQueTelCell
            End If
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim query As System.Data.OleDb.OleDbCommand
        Dim sql = "SELECT Count(*) FROM Anagrafica WHERE " & StrSqlRubrica
        query = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        ' Parameters are added in that same Home, Work, Cell order, four per number. OleDb binds
        ' "?" by position, so this order must match the WHERE clause.
        For Each TelRubrica As String In New String() {TelHome, TelWork, TelCell}
            If TelRubrica <> "" Then
                For P As Integer = 1 To 4
                    query.Parameters.AddWithValue("?", TelRubrica)
                Next P
            End If
        Next
        Dim Dr2 As System.Data.OleDb.OleDbDataReader
        Dr2 = query.ExecuteReader
        ' Count(*) always yields exactly one row, so Read followed by Item(0) gets the count.
        Dr2.Read()
        Dim Cont As Integer
        Cont = Dr2.Item(0)
        Dr2.Close()
        ' A match on any single number is treated as a duplicate, even if the name differs.
        If Cont > 0 Then
            Return 0
        End If
        ' The INSERT lists 32 columns but only 7 placeholders: RagioneSociale, Cognome, Nome,
        ' Tel1, Tel2, Cell1 and Cell2. All other columns receive literals.
        sql = "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,"
        sql = sql + "CodiceFiscale,DataNascita,Sesso,ResCitta,ResVia,ResN,ResCap,"
        sql = sql + "ResStato,DomCitta,DomVia,DomN,DomCap,DomStato,Piva,Mail1,Mail2,"
        sql = sql + "Tel1,Tel2,Fax1,Fax2,Cell1,Cell2,"
        sql = sql + "Nota1,Nota2,Nota3,Nota4,Data,ResProvincia,DomProvincia)"
        sql = sql + " VALUES (?,?,?,"
        ' The date literal is built with the invariant culture in month/day/year order inside #…#,
        ' so the system locale does not change how it is read. DataNascita receives today's date.
        sql = sql + "'',#" + Date.Today.ToString("MM'/'dd'/'yyyy", System.Globalization.CultureInfo.InvariantCulture) + "#,'','','','','',"
        sql = sql + "'','','','','','','','','',"
        ' TelHome goes to Tel1, TelWork to Tel2, and TelCell fills both Cell1 and Cell2. That is
        ' why TelCell is added twice below.
        sql = sql + "?,?,'','',?,?,"
        ' Nota1 holds a fixed import note and Data is set to today in the same #MM/dd/yyyy# form.
        sql = sql + "'Contantto importato da rubrica telefonica.','','','',#" + Date.Now.Date.ToString("MM'/'dd'/'yyyy", System.Globalization.CultureInfo.InvariantCulture) + "#,'','')"
        query = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        ' These seven values must follow the placeholder order of the INSERT text above.
        query.Parameters.AddWithValue("?", RagCli)
        query.Parameters.AddWithValue("?", CognomeCli)
        query.Parameters.AddWithValue("?", NomeCli)
        query.Parameters.AddWithValue("?", TelHome)
        query.Parameters.AddWithValue("?", TelWork)
        query.Parameters.AddWithValue("?", TelCell)
        query.Parameters.AddWithValue("?", TelCell)
        Dim dr As System.Data.OleDb.OleDbDataAdapter
        dr = query.ExecuteScalar 'NON RESTITUISCE NULLA MA E NECESSARIO IN QUANTO SENZA NON EFFET
        ' 1 is returned once the INSERT has run, so the caller's sum counts this contact.
        Return 1
    End Function

    ''' <summary>
    ''' Writes the grid as tab-separated text with an .xls extension and a fixed 12-column header.
    ''' Grid columns 3, 2, 6, 10, 8, 9, 5, 10 and 11 fill the header fields in order. Sesso,
    ''' DataNascita, Email and SMSCompleanno are always written empty.
    ''' </summary>
    Private Sub Button22_Click(sender As System.Object, e As System.EventArgs) Handles Button22.Click
        ' An empty grid exits before the folder dialog is shown.
        If DataGridView1.RowCount > 0 Then
            Dim stringocompleto As String = "Nome" & vbTab & "Cognome" & vbTab & "Cellulare" & vbTab & "Sesso" & vbTab & "Indirizzo" & vbTab & "Citta" & vbTab & "Provincia" & vbTab & "DataNascita" & vbTab & "Telefono" & vbTab & "Email" & vbTab & "Note" & vbTab & "SMSCompleanno" & vbCrLf
            Dim CeCliente As Integer = 0
            Dim Nome As String = ""
            Dim Cognome As String = ""
            Dim Cellulare As String = ""
            Dim Datanascita As String = ""
            Dim Sesso As String = ""
            Dim Email As String = ""
            Dim Indirizzo As String = ""
            Dim Citta As String = ""
            Dim Provincia As String = ""
            Dim Tel As String = ""
            Dim Note As String = ""
            Dim SMSCompleanno As String = ""
            Dim bolcont As Boolean = True
            ' The export runs only when the dialog is confirmed and SelectedPath names an
            ' existing folder.
            If FolderBrowserDialog2.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            If System.IO.Directory.Exists(FolderBrowserDialog2.SelectedPath) Then
                For I = 0 To DataGridView1.RowCount - 1
                    ' Each cell Value is assigned straight to a String, so the row's cells are
                    ' expected to hold text.
                    Nome = DataGridView1.Item(3, I).Value
                    Cognome = DataGridView1.Item(2, I).Value
                    Citta = DataGridView1.Item(8, I).Value
                    Datanascita = ""
                    ' Note joins columns 10 and 11 with ", " when both are non-empty, uses column
                    ' 10 alone when only it has text, and is empty otherwise.
                    If DataGridView1.Item(10, I).Value <> "" Then
                        If DataGridView1.Item(11, I).Value <> "" Then
                            Note = DataGridView1.Item(10, I).Value & ", " & DataGridView1.Item(11, I).Value
                        Else
                            Note = DataGridView1.Item(10, I).Value
                        End If
                    Else
                        Note = ""
                    End If
                    Tel = DataGridView1.Item(5, I).Value
                    Cellulare = DataGridView1.Item(6, I).Value
                    Email = ""
                    Indirizzo = DataGridView1.Item(10, I).Value
                    Provincia = DataGridView1.Item(9, I).Value
                    SMSCompleanno = ""
                    Sesso = ""
                    ' Each row becomes one tab-separated line ending in CRLF, in the same field
                    ' order as the header.
                    stringocompleto = stringocompleto & Nome & vbTab & Cognome & vbTab & Cellulare & vbTab & Sesso & vbTab & Indirizzo & vbTab & Citta & vbTab & Provincia & vbTab & Datanascita & vbTab & Tel & vbTab & Email & vbTab & Note & vbTab & SMSCompleanno & vbCrLf
                Next
                Dim Mese As String = ""
                Dim Giorno As String = ""
                Dim Ora As String = ""
                Dim Minuti As String = ""
                Dim Secondi As String = ""
                ' Each part below 10 gets a leading "0", so month 3 gives "03" and minute 45 stays
                ' "45". The name thus becomes Rubrica_ followed by year, month, day, hour, minute
                ' and second with two digits each after the year.
                If Date.Today.Month < 10 Then Mese = "0"
                If Date.Today.Day < 10 Then Giorno = "0"
                If Date.Now.Hour < 10 Then Ora = "0"
                If Date.Now.Minute < 10 Then Minuti = "0"
                If Date.Now.Second < 10 Then Secondi = "0"
                ' Date.Today and Date.Now are read separately for each part, so the parts come
                ' from successive clock reads.
                Dim percorso As String = FolderBrowserDialog2.SelectedPath + "\Rubrica_" & Date.Today.Year & Mese & Date.Today.Month & Giorno & Date.Today.Day & Ora & Date.Now.Hour & Minuti & Date.Now.Minute & Secondi & Date.Now.Second & ".xls"

                ' AppendAllText creates the file. If a file with the same name exists, as with two
                ' exports in the same second, the new rows are appended to it.
                System.IO.File.AppendAllText(percorso, stringocompleto)
                MsgBox("File Creato!", MsgBoxStyle.Information)
            End If
        End If
    End Sub


End Class
