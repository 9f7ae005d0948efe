' Exports rows from the first worksheet of a chosen Excel workbook into a timestamped text file
' with an .xls extension. Button41 puts the source workbook's path in TextBox68, and
' TextBox70–TextBox74 hold column letters that CalcolaColonna turns into column numbers. ComboBox1
' names the layout of the date text. Button42 checks the four required letters, asks for
' confirmation and runs CreaFileXLS, which drives Excel through late-bound COM, drops rows that
' fail its checks and writes a header plus the accepted rows into a folder the user picks.
' Button43 applies the same checks and also stops when Principale.TextBoxDEMO holds "1" before it
' calls CreaFileXML.
Imports System
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Standard.Conducente
Imports Standard.My.Resources
Imports System.Runtime.InteropServices
Imports IMAPI_CDBurner


Partial Public Class SistemaTSUtility
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox78 As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox79 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton56 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton55 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel51 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton54 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton53 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel55 As System.Windows.Forms.Panel
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Button71 As System.Windows.Forms.Button

#Region " Esportatore XLS "
    ''' <summary>
    ''' The dialog's result is not checked: if the user cancels, the box keeps any earlier FileName
    ''' that still exists on disk, and otherwise it is cleared, which makes CreaFileXLS stop with
    ''' "Nessun File Selezionato".
    ''' </summary>
    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click

        OpenFileDialog1.ShowDialog()
        If System.IO.File.Exists(OpenFileDialog1.FileName) = True Then
            TextBox68.Text = OpenFileDialog1.FileName
        Else
            TextBox68.Text = ""
        End If

    End Sub

    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click

        ' Only spaces are stripped before the emptiness test; TextBox74 is optional and is not
        ' checked here.
        If TextBox70.Text.Replace(" ", "") = "" Or TextBox71.Text.Replace(" ", "") = "" Or TextBox72.Text.Replace(" ", "") = "" Or TextBox73.Text.Replace(" ", "") = "" Then
            MsgBox("Dati mancanti", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Creare il file XLS secondo i dati indicati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' No device is passed, so the header and the fourth field of every row follow the
            ' empty-device case.
            CreaFileXLS()
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Dispositivo "" makes the invoices' file (header Nominativo, "---" in that column); a device
    ''' number makes the receipts' file, with that device in every row.
    ''' </summary>
    Private Sub CreaFileXLS(Optional ByVal Dispositivo As String = "")

        Dim Data As DateTime
        Dim NumeroDurante As String = ""
        Dim ImportoDurante As String = ""
        Dim Riga As Integer
        Dim TotaleRighe As Integer

        ' The header is chosen by whether a device was passed; accepted rows are appended to this
        ' one string, which is written to disk only after the whole sheet is read.
        Dim Estratto_Riga As String = IntestazioneXLS(Dispositivo <> "")
        Dim Esportazione As String

        Riga = 0
        Dim Documento As String = ""

        Dim Numero As String = ""
        Dim Nominativo As String = ""

        Dim ColonnaDocumento As Integer = 0
        Dim ColonnaData As Integer = 0
        Dim ColonnaImporto As Integer = 0
        Dim ColonnaNominativo As Integer = 0
        Dim ColonnaCodiceFiscale As Integer = 0

        Dim RigaOK As Boolean = True

        If TextBox68.Text = "" Then
            MsgBox("Nessun File Selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The dialog's result is ignored; the export goes on only if SelectedPath names an
        ' existing folder, so a cancel with no earlier choice ends here.
        FolderBrowserDialog1.ShowDialog()

        If System.IO.Directory.Exists(FolderBrowserDialog1.SelectedPath) = True Then
        Else
            Exit Sub
        End If

        Dim excel As Object = Nothing
        Try

            ColonnaDocumento = CalcolaColonna(TextBox70.Text)
            ColonnaData = CalcolaColonna(TextBox71.Text)
            ColonnaImporto = CalcolaColonna(TextBox72.Text)
            ColonnaCodiceFiscale = CalcolaColonna(TextBox73.Text)

            If TextBox74.Text.Replace(" ", "") <> "" Then
                ColonnaNominativo = CalcolaColonna(TextBox74.Text)
            End If

            ' CreateObject starts Excel through COM, so Excel must be installed, and every call on
            ' excel, libro and foglio is resolved at run time.
            excel = CreateObject("Excel.Application")
            Dim libro As Object = excel.Workbooks.Open(TextBox68.Text)
            Dim foglio As Object = libro.Worksheets(1)
            foglio.activate()

            ' The rows are counted on TextBox72's column and stop at the first empty cell: with
            ' rows 1–3 filled the loop ends at 4, and x then runs 1 to 3.
            TotaleRighe = 1
            Do While foglio.Cells(TotaleRighe, ColonnaImporto).Value IsNot Nothing
                TotaleRighe = TotaleRighe + 1
            Loop

            ' The maximum is one more than the number of rows read, and only accepted rows advance
            ' the bar, so it never reaches the maximum.
            ProgressBar4.Maximum = TotaleRighe

            ProgressBar4.Value = 0

            For x As Integer = 1 To TotaleRighe - 1

                RigaOK = True

                ' The text from TextBox71's column is passed unchecked as the first field of
                ' RigaXLS.
                Numero = foglio.Cells(x, ColonnaData).Value

                ' The text from TextBox72's column is parsed as the date; anything past its tenth
                ' character, such as a time part, is cut off.
                NumeroDurante = foglio.Cells(x, ColonnaImporto).Value
                If NumeroDurante.Length > 10 Then
                    NumeroDurante = NumeroDurante.Substring(0, 10)
                End If


                ' The amount comes from TextBox73's column with "." turned into ","; an empty cell
                ' here has no value to convert, and the exception goes to the Catch, which ends
                ' the whole export.
                ImportoDurante = foglio.Cells(x, ColonnaCodiceFiscale).Value.ToString.Replace(".", ",")


                Documento = foglio.Cells(x, ColonnaDocumento).Value
                If TextBox74.Text.Replace(" ", "") <> "" Then

                    Nominativo = foglio.Cells(x, ColonnaNominativo).Value.ToString.Replace(".", ",")


                    If IsNumeric(ImportoDurante) = True And IsNumeric(Nominativo) = True Then
                        ' With the optional column the two values are added, for example "10,5"
                        ' and "2" give 12.5 when the current culture reads a comma as the decimal
                        ' separator; if either is not numeric, the row is dropped.
                        ImportoDurante = CStr(CDbl(ImportoDurante) * 1 + CDbl(Nominativo) * 1 * 1)
                    Else
                        RigaOK = False
                    End If

                End If

                ' An empty or missing document value compares equal to Nothing in VB, so it is
                ' rejected just like any length other than 16 characters.
                If Documento = Nothing Then
                    RigaOK = False
                Else
                    If Documento.Length <> 16 Then
                        RigaOK = False
                    End If
                End If

                ' Commas are removed only for this test, so "12,5" is checked as "125" and the
                ' comma stays in the value that is written.
                If IsNumeric(ImportoDurante.ToString.Replace(",", "")) = False Then
                    RigaOK = False
                End If

                ' Once "/" and "-" are removed the text must be all digits, and it must be 6 to 10
                ' characters long, covering the shortest layout (GGMMAA) and the longest (GGMMAAAA
                ' with separators).
                If IsNumeric(NumeroDurante.Replace("/", "").Replace("-", "")) = True And NumeroDurante.Length > 5 And NumeroDurante.Length < 11 Then
                    Select Case ComboBox1.Text
                        Case "GG/MM/AAAA"
                            ' Each layout is rebuilt as day/month/year by character positions and
                            ' then read by CDate: for GG/MM/AAAA the day is characters 1–2, the
                            ' month 4–5 and the year 7–10.
                            Data = CDate(NumeroDurante.Substring(0, 2) & "/" & NumeroDurante.Substring(3, 2) & "/" & NumeroDurante.Substring(6, 4))
                        Case "GG/MM/AA"
                            Data = CDate(NumeroDurante.Substring(0, 2) & "/" & NumeroDurante.Substring(3, 2) & "/" & NumeroDurante.Substring(6, 2))
                        Case "AAAA/MM/GG"
                            ' For year-first layouts with separators the year is characters 1–4,
                            ' the month 6–7 and the day 9–10.
                            Data = CDate(NumeroDurante.Substring(8, 2) & "/" & NumeroDurante.Substring(5, 2) & "/" & NumeroDurante.Substring(0, 4))
                        Case "GG-MM-AAAA"
                            Data = CDate(NumeroDurante.Substring(0, 2) & "/" & NumeroDurante.Substring(3, 2) & "/" & NumeroDurante.Substring(6, 4))
                        Case "GG-MM-AA"
                            Data = CDate(NumeroDurante.Substring(0, 2) & "/" & NumeroDurante.Substring(3, 2) & "/" & NumeroDurante.Substring(6, 2))
                        Case "AAAA-MM-GG"
                            Data = CDate(NumeroDurante.Substring(8, 2) & "/" & NumeroDurante.Substring(5, 2) & "/" & NumeroDurante.Substring(0, 4))
                        Case "GGMMAAAA"
                            ' Layouts without separators take adjacent pairs: for GGMMAAAA the day
                            ' is characters 1–2, the month 3–4 and the year 5–8.
                            Data = CDate(NumeroDurante.Substring(0, 2) & "/" & NumeroDurante.Substring(2, 2) & "/" & NumeroDurante.Substring(4, 4))
                        Case "GGMMAA"
                            Data = CDate(NumeroDurante.Substring(0, 2) & "/" & NumeroDurante.Substring(2, 2) & "/" & NumeroDurante.Substring(4, 2))
                        Case "AAAAMMGG"
                            Data = CDate(NumeroDurante.Substring(6, 2) & "/" & NumeroDurante.Substring(4, 2) & "/" & NumeroDurante.Substring(0, 4))
                        Case "AAMMGG"
                            Data = CDate(NumeroDurante.Substring(4, 2) & "/" & NumeroDurante.Substring(2, 2) & "/" & NumeroDurante.Substring(0, 2))
                    End Select
                Else
                    RigaOK = False
                End If

                ' Rows that fail any check are skipped without a message; only accepted rows reach
                ' the output and the progress bar.
                If RigaOK = True Then

                    ' The fourth field is "---" in the invoices' file, the device in the receipts'.
                    Estratto_Riga = Estratto_Riga & RigaXLS(Numero, Data, ImportoDurante, If(Dispositivo = "", "---", Dispositivo), Documento)
                    Riga = Riga + 1
                    ProgressBar4.Value = ProgressBar4.Value + 1

                End If

            Next

            ' Excel is closed before the file is written, and excel is set to Nothing so that a
            ' later failure does not make the Catch close it a second time.
            libro.close()
            excel.quit()
            excel = Nothing

            Dim Mesemod As String = ""
            Dim Giornomod As String = ""
            Dim Orasmod As String = ""
            Dim Minutimod As String = ""
            Dim Secondimod As String = ""

            ' Each part below 10 gets a leading "0", so month 3, day 7 and hour 9 become "03",
            ' "07" and "09", which keeps the name at a fixed 14-digit timestamp.
            If Date.Today.Month < 10 Then
                Mesemod = "0"
            End If
            If Date.Today.Day < 10 Then
                Giornomod = "0"
            End If
            If Date.Now.Hour < 10 Then
                Orasmod = "0"
            End If
            If Date.Now.Minute < 10 Then
                Minutimod = "0"
            End If
            If Date.Now.Second < 10 Then
                Secondimod = "0"
            End If


            Esportazione = FolderBrowserDialog1.SelectedPath & "\FileXLS_" & Date.Today.Year & Mesemod & Date.Today.Month & Giornomod & Date.Today.Day & Orasmod & Date.Now.Hour & Minutimod & Date.Now.Minute & Secondimod & Date.Now.Second & ".xls"

            ' AppendAllText creates the file, or appends to it if a file with the same
            ' second-resolution name already exists.
            System.IO.File.AppendAllText(Esportazione, Estratto_Riga)
            MsgBox("File Creato e pronto per essere importato!", MsgBoxStyle.Information)

            ProgressBar4.Value = 0

        Catch ex As Exception
            ' If Excel was still open, every workbook is closed and the application quits, so no
            ' Excel process is left behind; the full exception text is then shown.
            If excel IsNot Nothing Then
                excel.Workbooks.Close()
                excel.quit()
            End If
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a column letter into a 1-based column number: one letter maps A=1 through Z=26. For
    ''' two letters, 26 is added and only the second letter is read, so "AC" gives 26 + 3 = 29 and
    ''' the first letter does not change the result.
    ''' </summary>
    Private Function CalcolaColonna(ByVal Testo As String) As Integer
        Dim Risultato As Integer = 0
        Dim i As Integer = 0
        If Testo.Length = 1 Then
            Risultato = Risultato + 0
            i = 0
        End If

        If Testo.Length = 2 Then
            Risultato = Risultato + 26
            i = 1
        End If


        ' Only uppercase A–Z match; any other character adds nothing, so a single lowercase letter
        ' returns 0.
        Select Case Testo(i)
            Case "A"
                Risultato = Risultato + 1
            Case "B"
                Risultato = Risultato + 2
            Case "C"
                Risultato = Risultato + 3
            Case "D"
                Risultato = Risultato + 4
            Case "E"
                Risultato = Risultato + 5
            Case "F"
                Risultato = Risultato + 6
            Case "G"
                Risultato = Risultato + 7
            Case "H"
                Risultato = Risultato + 8
            Case "I"
                Risultato = Risultato + 9
            Case "J"
                Risultato = Risultato + 10
            Case "K"
                Risultato = Risultato + 11
            Case "L"
                Risultato = Risultato + 12
            Case "M"
                Risultato = Risultato + 13
            Case "N"
                Risultato = Risultato + 14
            Case "O"
                Risultato = Risultato + 15
            Case "P"
                Risultato = Risultato + 16
            Case "Q"
                Risultato = Risultato + 17
            Case "R"
                Risultato = Risultato + 18
            Case "S"
                Risultato = Risultato + 19
            Case "T"
                Risultato = Risultato + 20
            Case "U"
                Risultato = Risultato + 21
            Case "V"
                Risultato = Risultato + 22
            Case "W"
                Risultato = Risultato + 23
            Case "X"
                Risultato = Risultato + 24
            Case "Y"
                Risultato = Risultato + 25
            Case "Z"
                Risultato = Risultato + 26
        End Select

        Return Risultato

    End Function

#End Region

#Region " Esportatore XML "
    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button43.Click

        If TextBox70.Text.Replace(" ", "") = "" Or TextBox71.Text.Replace(" ", "") = "" Or TextBox72.Text.Replace(" ", "") = "" Or TextBox73.Text.Replace(" ", "") = "" Then
            MsgBox("Dati mancanti", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The demo flag is read from the Principale form's text box, and the value "1" blocks
        ' creation of the XML file before any confirmation is asked.
        If Principale.TextBoxDEMO.Text = "1" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere alla creazione di questo file.", MsgBoxStyle.Information)
            Exit Sub
        Else

            If MsgBox("Creare il file <XML> secondo i dati indicati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                CreaFileXML()
            Else
                Exit Sub
            End If

        End If

    End Sub

#End Region

End Class
