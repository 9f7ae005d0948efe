' Four tools of the client register share objConnection: a filter by birth year taken from the tax
' code, a loader for a combo of distinct lens-detail values, a vCard export of the grid's contacts
' that have a mobile number, and a vCard import into the clients. Each database method opens the
' connection when it is closed and closes it when it finishes. The import starts from Button20,
' which sets one of three name-style radio buttons that ImportaVCF then reads line by line. At
' each END:VCARD line, a card that has both a name and a phone number goes to
' AnagraficaClienti.InsClienteDaRubrica, and the grid is rebuilt after the import.
Imports System.Data.OleDb
Partial Public Class AnagraficaOculista
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button19 uses this dialog to choose the folder that receives Rubrica.vcf.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

    ''' <summary>
    ''' The grid receives the rows whose tax-code birth year falls between the two spin values. This
    ''' method adds rows without clearing the grid first.
    ''' </summary>
    Private Sub riempilistaPerAnnoDiNascita()
        ' Any runtime error jumps to Erroreloaddati, which closes the reader and the connection
        ' and then reports and logs the error.
        On Error GoTo Erroreloaddati

        Dim CodiceFiscale As String = ""
        Dim AnnoInt As Integer = 0
        Dim VoceSelDiffEta As Integer
        Dim objDataReader As OleDbDataReader
        Dim objUsersCmd As OleDbCommand
        Dim StringaSql

        ' The two spin values must be four-digit years, since both Substring calls need four
        ' characters. The century difference lifts the upper bound: 1950 to 1985 gives 0, so the
        ' range is 50..85; 1950 to 2005 gives 1, so the range is 50..105.
        VoceSelDiffEta = NumericUpDown2.Value.ToString.Substring(0, 2) - NumericUpDown1.Value.ToString.Substring(0, 2)

        If objConnection.State = ConnectionState.Closed Then
            'If the connection is closed, open it
            objConnection.Open()
        End If
        ' The count covers the whole Anagrafica table, so the label shows the total number of rows
        ' and not the number that pass the year filter.
        StringaSql = "SELECT Count(*) FROM Anagrafica"
        objUsersCmd = New OleDbCommand(StringaSql, objConnection)
        objDataReader = objUsersCmd.ExecuteReader
        objDataReader.Read()
        Dim Numitem As Integer
        Numitem = CInt(objDataReader.Item(0))
        objDataReader.Close()
        If Numitem > 1 Then
            Label3.Text = Numitem & " elementi trovati"
        ElseIf Numitem = 1 Then
            Label3.Text = Numitem & " elemento trovato"
        Else
            Label3.Text = "Nessun elemento trovato"
            ' With no rows both buttons are disabled, and nothing in this method enables them
            ' again.
            Button2.Enabled = False
            Button3.Enabled = False
        End If

        If Numitem > 0 Then
            ' SELECT * is ordered by Cognome and Nome, so the rows that match appear in that
            ' order.
            StringaSql = "SELECT * FROM Anagrafica ORDER BY Cognome,Nome"
            objUsersCmd = New OleDbCommand(StringaSql, objConnection)
            objDataReader = objUsersCmd.ExecuteReader

            ' The loop runs exactly Numitem reads rather than testing Read(), so it relies on the
            ' count taken just before still matching the rows returned.
            For t As Integer = 0 To Numitem - 1
                objDataReader.Read()
                ' Only 16-character codes are examined, which is the length of a personal tax
                ' code. Rows with any other length are skipped.
                If (objDataReader.Item(4).ToString.Length = 16) Then
                    CodiceFiscale = objDataReader.Item(4)
                    ' Characters 6 and 7 of an Italian tax code hold the last two digits of the
                    ' birth year. If they are not digits, the conversion raises an error, the
                    ' handler takes over, and the remaining rows are not read.
                    AnnoInt = CStr(CodiceFiscale.Chars(6) & CodiceFiscale.Chars(7))
                    ' Two-digit years below the lower bound move into the next century. With
                    ' bounds 1950 and 2005, code year 03 becomes 103, which falls within 50..105
                    ' and is kept.
                    If AnnoInt < Int(NumericUpDown1.Value.ToString.Substring(2, 2)) Then AnnoInt = AnnoInt + 100
                    ' AnnoInt is compared with the last two digits of the lower year and with the
                    ' century-adjusted upper bound worked out above.
                    If (AnnoInt >= Int(NumericUpDown1.Value.ToString.Substring(2, 2)) And AnnoInt <= (VoceSelDiffEta * 100 + Int(NumericUpDown2.Value.ToString.Substring(2, 2)))) Then
                        ' Rows.Add(1) appends one empty row, and the lines below fill it through
                        ' the last row index.
                        DataGridView1.Rows.Add(1)
                        ' Grid cells are filled from column ordinals of SELECT *, so changing the
                        ' column order of Anagrafica changes what lands in each grid column.
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = objDataReader.Item(0)
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = objDataReader.Item(1).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).Value = objDataReader.Item(2).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = objDataReader.Item(3).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(4).Value = objDataReader.Item(4).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(5).Value = objDataReader.Item(21).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(6).Value = objDataReader.Item(24).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(7).Value = objDataReader.Item(17).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Value = objDataReader.Item(12).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(9).Value = objDataReader.Item(32).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(10).Value = objDataReader.Item(13).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(11).Value = objDataReader.Item(14).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(12).Value = objDataReader.Item(15).ToString
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(13).Value = objDataReader.Item(18).ToString
                    End If
                End If
            Next

            ' The reader is closed before the connection below, since the connection closes only
            ' after its reader is done.
            objDataReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' This label is also reached on the normal path, where Err.Number is 0 and nothing is reported.
Erroreloaddati:
        If Err.Number <> 0 Then
            ' The reader may be Nothing or already closed, depending on where the error happened.
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & (Str$(Err.Number)) & _
               " in Form " & Me.Name.ToString + ControlChars.NewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error is appended to Error.log in the startup folder, so the file keeps growing
            ' across runs.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' ComboBoxRicVO is filled with the distinct values of one column of the lens-detail table
    ''' chosen in ComboBoxRicEO. The values are counted first and then exactly that many rows are
    ''' read.
    ''' </summary>
    Private Sub CaricaValoriComboDettagli(ByVal Colonna As String)
        ' Display labels containing a space are mapped to their column names. Any other label is
        ' used as the column name unchanged.
        If Colonna = "Tipo Indice" Then Colonna = "TipoIndice"
        If Colonna = "Tipo Lente" Then Colonna = "TipoLente"
        ComboBoxRicVO.Items.Clear()
        ComboBoxRicVO.Text = ""
        If objConnection.State = ConnectionState.Closed Then
            'If the connection is closed, open it
            objConnection.Open()
        End If

        Dim objUsersCmd As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim Numitem As Integer
        Dim StringaSql As String

        ' The table name is the DettaglioLente prefix plus the selected ComboBoxRicEO text. Its
        ' KeyPress handler blocks typing, so the text comes from the list items.
        StringaSql = "SELECT count(*) FROM (SELECT Distinct(" + Colonna + ") FROM DettaglioLente" + ComboBoxRicEO.Text + " ORDER BY " + Colonna + ")"
        ' The outer COUNT wraps the DISTINCT subquery, so it counts distinct values, not rows.
        objUsersCmd = New OleDbCommand(StringaSql, objConnection)
        objDataReader = objUsersCmd.ExecuteReader
        objDataReader.Read()
        Numitem = CInt(objDataReader.Item(0))
        objDataReader.Close()
        If Numitem > 0 Then
            StringaSql = "SELECT Distinct(" + Colonna + ") FROM DettaglioLente" + ComboBoxRicEO.Text + " ORDER BY " + Colonna + ""
            objUsersCmd = New OleDbCommand(StringaSql, objConnection)
            objDataReader = objUsersCmd.ExecuteReader

            ' As in the birth-year loop, the number of reads comes from the count and not from
            ' testing Read().
            For t As Integer = 0 To Numitem - 1
                objDataReader.Read()
                Try
                    ' An item that fails to add is skipped, and the rest are still loaded.
                    ComboBoxRicVO.Items.Add(objDataReader.Item(0))
                Catch ex As Exception
                End Try
            Next

            objDataReader.Close()
        End If


        ' This method has no error handler, so the close is reached only when every step above
        ' succeeds.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' One vCard 2.1 block is built for each grid row that has a mobile number. All blocks are
    ''' joined in one string and then written to a single file.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Dim Nome As String = ""
        Dim Telefono As String = ""
        Dim ElencoVCF As String = ""
        Dim Flag As Integer = 0
        If DataGridView1.RowCount > 0 Then
            For t As Integer = 0 To DataGridView1.RowCount - 1
                Nome = ""
                Telefono = ""
                ' Column 1 is used as the name when it is non-empty. Otherwise the name is built
                ' from columns 2 and 3.
                If (DataGridView1.Item(1, t).Value <> "") Then
                    Nome = DataGridView1.Item(1, t).Value
                Else
                    Nome = DataGridView1.Item(2, t).Value & " " & DataGridView1.Item(3, t).Value
                End If
                ' Column 6 holds field 24 of the record, which is the mobile number exported.
                Telefono = DataGridView1.Item(6, t).Value
                If Telefono <> "" Then
                    ElencoVCF = ElencoVCF & "BEGIN:VCARD" & ControlChars.CrLf
                    ElencoVCF = ElencoVCF & "VERSION:2.1" & ControlChars.CrLf
                    ' The whole name goes in the first N component, and the four semicolons leave
                    ' the other components empty.
                    ElencoVCF = ElencoVCF & "N:" & Nome & ";;;;" & ControlChars.CrLf
                    ElencoVCF = ElencoVCF & "FN:" & Nome & "" & ControlChars.CrLf
                    ElencoVCF = ElencoVCF & "TEL;CELL:" & Telefono & "" & ControlChars.CrLf
                    ElencoVCF = ElencoVCF & "END:VCARD" & ControlChars.CrLf

                    ' Flag records that at least one card was written, so the file is never
                    ' created empty.
                    Flag = 1
                End If
            Next

            ' The folder dialog is shown only if at least one row had a phone number.
            If Flag = 1 Then
                If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                    ' The file name is joined to the chosen folder with a backslash.
                    Dim pExportedFile As String = FolderBrowserDialog1.SelectedPath
                    ' WriteAllText replaces an existing Rubrica.vcf instead of adding to it.
                    IO.File.WriteAllText(pExportedFile & "\Rubrica.vcf", ElencoVCF)
                    MsgBox("File creato.", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Nessun contatto visualizzato ha un numero di cellulare!", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Setting Handled discards typed characters, so these combos accept values only by choosing an
    ''' item. This matters most for ComboBoxRicEO, whose text becomes part of a table name.
    ''' </summary>
    Private Sub ComboBoxRicEO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxRicEO.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBoxRicAEO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxRicAE.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBoxRicVO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxRicVO.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBoxRicPrescrizione_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxRicPrescrizione.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBoxRicEO_Occhio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxRicEO_Occhio.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBoxRicAE_Occhio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxRicAE_Occhio.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBoxRicEO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxRicEO.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' The user confirms, chooses the layout of the names in the source file, and then the import
    ''' runs.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        If MsgBox("Importando il contenuto di una rubrica telefonica si aggiungeranno i contatti della ribrica al Database" & vbNewLine & "Proseguire?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Any answer other than 1, 2 or 3, including Cancel, which returns an empty string,
            ' leaves the radio buttons as they are, and the import still runs.
            Dim scelta As String = InputBox("'1' - Cogome Nome" & vbNewLine & "'2' - Nome Cognome" & vbNewLine & "'3' - Ragione Sociale", "Seleziona lo stile dell'origine dei dati", "1")
            ' Choice "1" selects RadioButton6 (surname first), "2" selects RadioButton7 (name
            ' first, swapped after parsing) and "3" selects RadioButton8 (business name taken from
            ' FN).
            If scelta = "1" Then
                RadioButton6.Checked = True
            ElseIf scelta = "2" Then
                RadioButton7.Checked = True
            ElseIf scelta = "3" Then
                RadioButton8.Checked = True
            End If
            ImportaVCF()
        End If
    End Sub

    ''' <summary>
    ''' The import picks a file, checks it for vCard markers, settles the version, then parses a
    ''' copy line by line. Per-card fields build up until END:VCARD, where a complete card is
    ''' inserted and counted.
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
            FileLetto = System.IO.File.ReadAllText(vcfFile)
            ' The check applies to the whole file text, not to each card. "N:" is also found
            ' inside "FN:", so a file with only FN lines passes.
            If FileLetto.Contains("BEGIN:VCARD") And FileLetto.Contains("END:VCARD") And FileLetto.Contains("N:") And (FileLetto.Contains("CELLULARE") Or FileLetto.Contains("TEL")) Then
                If FileLetto.Contains("VERSION:2.1") Then VersioneVCF = "2.1"
                If FileLetto.Contains("VERSION:3.0") Then VersioneVCF = "3.0"
                ' A file with no recognised version can still be imported after confirmation, and
                ' its phone lines are then parsed with the 2.1 rules.
                If VersioneVCF = "" Then
                    ' A Yes here lets the import go ahead, and each card inserted is added to the
                    ' database.
                    If MsgBox("La versione del file vCard non è tra quelle importabili." + vbCrLf + "Provare comunque ad importare i dati?" + vbCrLf + vbCrLf + "Si consiglia di esportare il Database prima di procedere perchè l'operazione non è reversibile.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                    VersioneVCF = "2.1"
                End If
            Else
                MsgBox("File non conforme!", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Dim ContatoreClientiAggiunti As Integer = 0
            ' The old copy is deleted first, so after the append VCFTemp.txt holds only this
            ' file's text.
            If System.IO.File.Exists(Application.StartupPath + "\VCFTemp.txt") Then System.IO.File.Delete(Application.StartupPath + "\VCFTemp.txt")
            System.IO.File.AppendAllText(Application.StartupPath + "\VCFTemp.txt", FileLetto)
            Dim objReader As New System.IO.StreamReader(Application.StartupPath + "\VCFTemp.txt")
            Dim sLine As String = ""
            Nome = ""
            Cognome = ""
            NomeCompleto = ""
            TelCell = ""
            TelHome = ""
            TelWork = ""
            RiempitoIN = False
            ' The connection is opened once for the whole import and closed after the loop.
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Do
                sLine = objReader.ReadLine()
                If Not sLine Is Nothing Then
                    ' BEGIN:VCARD clears every per-card field, so values from a card that was
                    ' never inserted do not reach the next card.
                    If sLine.Contains("BEGIN:VCARD") Then
                        Nome = ""
                        Cognome = ""
                        TelCell = ""
                        TelHome = ""
                        TelWork = ""
                        NomeCompleto = ""
                        RiempitoIN = False
                    Else


                        If RadioButton6.Checked = True Then
                            ' RiempitoIN stops a later N or FN line from overwriting a name
                            ' already set. FN lines usually have no ";", so this test passes them
                            ' by.
                            If sLine.Contains("N:") And sLine.Contains(";") And RiempitoIN = False Then
                                Dim ValSuCognome As String = sLine.Replace("N:", "")
                                Cognome = ValSuCognome.Split(";")(0)
                                ' A leading particle joins the second component.
                                ' "N:Di;Rossi;Mario;;" gives Cognome "Di Rossi" and Nome "Mario".
                                If Cognome.ToUpper = "DI" Or Cognome.ToUpper = "DE" Or Cognome.ToUpper = "DEL" Or Cognome.ToUpper = "LA" Or Cognome.ToUpper = "LE" Or Cognome.ToUpper = "DA" Or Cognome.ToUpper = "DAL" Then
                                    Cognome = Cognome + " " + sLine.Replace("N:", "").Split(";")(1)
                                    For I = 0 To sLine.Replace("N:", "").Split(";").Length - 1
                                        If I <> 0 And I <> 1 Then
                                            If sLine.Replace("N:", "").Split(";")(I) <> "" Then Nome = Nome + sLine.Replace("N:", "").Split(";")(I) + " "
                                        End If
                                    Next I
                                Else
                                    ' In the normal case the first component is the surname and
                                    ' the non-empty rest make up the name. "N:Rossi;Mario;;;"
                                    ' gives Cognome "Rossi" and Nome "Mario".
                                    For I = 0 To sLine.Replace("N:", "").Split(";").Length - 1
                                        If I <> 0 Then
                                            If sLine.Replace("N:", "").Split(";")(I) <> "" Then Nome = Nome + sLine.Replace("N:", "").Split(";")(I) + " "
                                        End If
                                    Next I
                                End If
                                ' Each part was added with a trailing space, and the last one is
                                ' removed here.
                                Nome = Nome.TrimEnd(" ")
                                If Nome <> "" Then
                                    RiempitoIN = True
                                Else
                                    ' With no name component, the surname is split on spaces.
                                    ' "Rossi Mario" gives Cognome "Rossi" and Nome "Mario". "De
                                    ' Luca Anna" gives Cognome "De Luca" and Nome "Anna", and
                                    ' words after the third are dropped.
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
                                        ' An N line with neither surname nor name leaves the flag
                                        ' clear, so a later FN line can still supply the name.
                                        RiempitoIN = False
                                    End If
                                End If
                            End If
                        End If
                        ' The same parsing as the surname-first style runs here, and the two
                        ' results are swapped at the end.
                        If RadioButton7.Checked = True Then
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
                                ' "N:Mario;Rossi;;;" first parses as Cognome "Mario" and Nome
                                ' "Rossi", and after the swap Nome is "Mario" and Cognome "Rossi".
                                Dim temp As String = Nome
                                Nome = Cognome
                                Cognome = temp
                            End If
                        End If

                        If RadioButton8.Checked = True Then
                            ' For the business-name style, every FN line without ";" sets
                            ' NomeCompleto, whatever the flag says, and empties Nome and Cognome,
                            ' so the insert relies on NomeCompleto alone.
                            If sLine.Contains("FN:") And sLine.Contains(";") = False Then
                                NomeCompleto = sLine.Replace("FN:", "")
                                Cognome = ""
                                Nome = ""
                                RiempitoIN = True
                            End If
                        Else
                            ' For the other styles, FN fills NomeCompleto only when no N line has
                            ' set a name yet. Whichever of the two comes first fixes the name for
                            ' the card.
                            If sLine.Contains("FN:") And sLine.Contains(";") = False And RiempitoIN = False Then
                                NomeCompleto = sLine.Replace("FN:", "")
                                RiempitoIN = True
                            End If
                        End If

                        If VersioneVCF = "2.1" Then
                            ' Removing "VOICE;" turns "TEL;VOICE;CELL:333..." into
                            ' "TEL;CELL:333...", which the prefix tests below can then recognise.
                            ' A later line of the same type overwrites the earlier value.
                            If sLine.Contains("TEL;") Then
                                sLine = sLine.Replace("VOICE;", "")
                                If sLine.Contains("TEL;CELLULARE:") Then TelCell = sLine.Replace("TEL;CELLULARE:", "")
                                If sLine.Contains("TEL;CELL:") Then TelCell = sLine.Replace("TEL;CELL:", "")
                                If sLine.Contains("TEL;HOME:") Then TelHome = sLine.Replace("TEL;HOME:", "")
                                If sLine.Contains("TEL;WORK:") Then TelWork = sLine.Replace("TEL;WORK:", "")
                                ' A TEL line of any other type keeps every digit in the line,
                                ' parameters included. "TEL;PREF:3331234567" gives "3331234567",
                                ' stored as both mobile and home number.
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
                        If VersioneVCF = "3.0" Then
                            If sLine.Contains("TEL;") Then
                                ' Version 3.0 parameters such as "TEL;type=CELL:..." are reduced
                                ' to the 2.1 form "TEL;CELL:...", and ";waid=" turns into a second
                                ' colon.
                                sLine = sLine.Replace("type=", "").Replace(";waid=", ":")
                                sLine = sLine.Replace("VOICE;", "")
                                If sLine.Contains("TEL;CELLULARE:") Or sLine.Contains("TEL;Cellulare:") Then TelCell = sLine.Replace("TEL;CELLULARE:", "").Replace("TEL;Cellulare:", "")
                                If sLine.Contains("TEL;CELL:") Or sLine.Contains("TEL;Cell:") Then TelCell = sLine.Replace("TEL;CELL:", "").Replace("TEL;Cell:", "")
                                If sLine.Contains("TEL;HOME:") Or sLine.Contains("TEL;Home:") Then TelHome = sLine.Replace("TEL;HOME:", "").Replace("TEL;Home:", "")
                                If sLine.Contains("TEL;WORK:") Or sLine.Contains("TEL;Work:") Then TelWork = sLine.Replace("TEL;WORK:", "").Replace("TEL;Work:", "")
                                If sLine.Contains("TEL;") And sLine.Contains(":") And sLine.Contains("WORK:") = False And sLine.Contains("HOME:") = False And sLine.Contains("CELL:") = False And sLine.Contains("CELLULARE:") = False Then
                                    ' Once a typed number has been found, other TEL lines skip
                                    ' digit extraction and go straight to the trimming below.
                                    If TelCell <> "" Or TelHome <> "" Or TelWork <> "" Then GoTo esci_qua
                                    Dim StrNumero As String = ""
                                    For I = 0 To sLine.Length - 1
                                        ' Collection stops at the first colon that follows some
                                        ' digits. "TEL;MAIN:3331234567:3331234567" yields
                                        ' "3331234567".
                                        If sLine.Chars(I) = ":" And StrNumero <> "" Then Exit For
                                        If IsNumeric(sLine.Chars(I)) Then
                                            StrNumero = StrNumero + sLine.Chars(I)
                                        End If
                                    Next I
                                    TelCell = StrNumero
                                    TelHome = StrNumero
                                End If
' A value such as "3331234567:+393331234567" is cut at its first colon and becomes "3331234567".
esci_qua:                       If TelCell <> "" Then If TelCell.Contains(":+39") Then TelCell = TelCell.Split(":")(0)
                                If TelHome <> "" Then If TelHome.Contains(":+39") Then TelHome = TelHome.Split(":")(0)
                                If TelWork <> "" Then If TelWork.Contains(":+39") Then TelWork = TelWork.Split(":")(0)
                            End If
                        End If


                        ' A card is inserted only on its END:VCARD line, and only when it has a
                        ' surname and name or a full name plus at least one phone number. The
                        ' counter adds the value that InsClienteDaRubrica returns.
                        If (((Cognome <> "" And Nome <> "") Or NomeCompleto <> "") And (TelCell <> "" Or TelHome <> "" Or TelWork <> "")) And sLine.Contains("END:VCARD") Then
                            ContatoreClientiAggiunti += AnagraficaClienti.InsClienteDaRubrica(NomeCompleto, Nome, Cognome, TelCell, TelHome, TelWork)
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
            ' The reader is released, but VCFTemp.txt stays in the startup folder until the next
            ' import deletes it.
            objReader.Dispose()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Importati " & ContatoreClientiAggiunti & " contatti dalla rubrica.", MsgBoxStyle.Information)
            ' After the import the list is cleared, filled again and its line highlighting
            ' applied, so the new clients appear.
            clearlista()
            riempilista()
            EvidenziaLinea()
        Else
            MsgBox("Operazione annullata dall'utente.", MsgBoxStyle.Information)
            Exit Sub
        End If
    End Sub
End Class
