' Builds an XML file of expense documents from an Excel sheet, and loads the owner's Sistema TS
' data for this form. When the form is shown, it reads the newest SistemaTSdati record from the
' Access database named in Principale into private fields, or asks for that data when the table is
' empty, and then fills the date-format list. CreaFileXML opens the chosen workbook through Excel
' automation and reads each row from the column letters typed in the text boxes. It checks the tax
' code, amount and date, converts the date using the format picked in ComboBox1, and appends one
' DocumentoSpesaXML fragment per accepted row after the IntestazioneXML header. The text is
' written to a timestamped file in a folder the user picks.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class SistemaTSUtility
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built when the form instance is created, from Principale.TextBox5
    ''' as the Jet data source, so later edits to that box do not reach this connection. Both
    ''' loaders open it only when it is closed.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Owner data, filled from the newest SistemaTSdati row by RiempiDatiPropietario.
    ''' </summary>
    Dim UsernameP As String
    Dim PasswordP As String
    Dim PinCodeP As String
    Dim CodRegione As String
    Dim CodASL As String
    Dim CodSSA As String
    Dim CodFiscP As String
    Dim PivaP As String


    ''' <summary>
    ''' Excel is opened only after a workbook path and an existing output folder are given. Any
    ''' exception ends the whole run in the Catch, so no file is written and Excel is shut down.
    ''' </summary>
    Private Sub CreaFileXML()

        Dim strHtml As String = IntestazioneXML()


        Dim Contatore As Integer = 0
        Dim DataRicevuta As Date

        Dim NumeroDocumento As String = ""
        Dim DataDocumento As String = ""
        Dim Importo As String = ""
        Dim CodFiscC As String = ""
        Dim ImportoE As String = ""



        Dim ColDataRicevuta As Integer
        Dim ColCodFiscP As Integer
        Dim ColCodFiscC As Integer
        Dim ColImporto As Integer
        Dim ColImportoExtra As Integer


        ' Reset for each row and cleared by any failed check. A cleared row is dropped without a
        ' message and is not counted.
        Dim esprimiSiNo As Boolean = True


        Dim NomeFileXML As String
        Dim xlBook As Object

        If TextBox68.Text = "" Then
            MsgBox("Nessun File Selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        FolderBrowserDialog1.ShowDialog()

        ' If the dialog is cancelled before any folder was ever chosen, SelectedPath is empty and
        ' nothing happens.
        If Directory.Exists(FolderBrowserDialog1.SelectedPath) Then


            Try


                ' The Col variable names do not match what is read through them. TextBox70 gives
                ' the tax code, TextBox71 the document number, TextBox72 the date, TextBox73 the
                ' amount and the optional TextBox74 an extra amount.
                ColCodFiscC = CalcolaColonna(TextBox70.Text)
                ColDataRicevuta = CalcolaColonna(TextBox71.Text)
                ColImporto = CalcolaColonna(TextBox72.Text)
                ColCodFiscP = CalcolaColonna(TextBox73.Text)

                ' When TextBox74 holds only spaces, ColImportoExtra stays 0 and is never read,
                ' because every read checks the same condition.
                If TextBox74.Text.Replace(" ", "") <> "" Then
                    ColImportoExtra = CalcolaColonna(TextBox74.Text)
                End If

                xlBook = CreateObject("Excel.Application")


                Dim xlWorkBook As Object = xlBook.Workbooks.Open(TextBox68.Text)
                ' Only the first worksheet is read.
                Dim xlSheet As Object = xlWorkBook.Worksheets(1)

                xlSheet.activate()

                Dim Riga1 As Integer = 1

                ' Counts rows by scanning the date column (TextBox72, held in ColImporto) down
                ' from row 1 to its first empty cell, so a blank there ends the data even if rows
                ' follow. Row 1 is processed too, so a header row is dropped only by failing the
                ' checks.
                Do While xlSheet.Cells(Riga1, ColImporto).Value IsNot Nothing

                    Riga1 += 1

                Loop

                ' The maximum is the row count plus one, but the value advances only for accepted
                ' rows.
                ProgressBar4.Maximum = Riga1
                ProgressBar4.Value = 0

                For Riga As Integer = 1 To Riga1 - 1

                    esprimiSiNo = True


                    NumeroDocumento = xlSheet.Cells(Riga, ColDataRicevuta).Value

                    ' Only the first 10 characters are kept, so a trailing time such as "
                    ' 00:00:00" after a 10-character date is dropped.
                    DataDocumento = xlSheet.Cells(Riga, ColImporto).Value
                    If DataDocumento.Length > 10 Then
                        DataDocumento = DataDocumento.Substring(0, 10)
                    End If

                    ' Dots become commas so that the text converts with a comma as the decimal
                    ' separator. For example, 12.5 is read as "12,5".
                    Importo = xlSheet.Cells(Riga, ColCodFiscP).Value.ToString.Replace(".", ",")

                    CodFiscC = xlSheet.Cells(Riga, ColCodFiscC).Value

                    If TextBox74.Text.Replace(" ", "") <> "" Then
                        ' When both values are numeric, the multiplications force numeric
                        ' conversion and the sum is stored back as text. For example, "12,5" and
                        ' "3" give "15,5" under a comma-decimal culture. A non-numeric value in
                        ' either column drops the row.
                        ImportoE = xlSheet.Cells(Riga, ColImportoExtra).Value.ToString.Replace(".", ",")
                        If IsNumeric(Importo) And IsNumeric(ImportoE) Then
                            Importo = Importo * 1 + ImportoE * 1 * 1
                        Else
                            esprimiSiNo = False
                        End If
                    End If


                    ' VB string equality treats Nothing and "" alike, so an empty cell fails here.
                    ' The tax code must be exactly 16 characters long, and its content is not
                    ' checked further.
                    If CodFiscC = Nothing Then
                        esprimiSiNo = False
                    ElseIf CodFiscC.Length <> 16 Then
                        esprimiSiNo = False
                    End If

                    ' Commas are removed before the check, so "15,5" is tested as "155".
                    If Not IsNumeric(Importo.ToString.Replace(",", "")) Then
                        esprimiSiNo = False
                    End If

                    ' A date is accepted only if it is 6 to 10 characters long and all digits once
                    ' "/" and "-" are removed. The layout is taken from ComboBox1, whose text can
                    ' come only from its list or from code.
                    If IsNumeric(DataDocumento.Replace("/", "").Replace("-", "")) And DataDocumento.Length > 5 And DataDocumento.Length < 11 Then

                        ' Each case picks day, month and year by fixed positions and rebuilds them
                        ' as day/month/year, which is then converted to Date. For AAAAMMGG,
                        ' characters 6–7 become the day, 4–5 the month and 0–3 the year. Text
                        ' shorter than the chosen layout expects makes Substring throw, which ends
                        ' the run in the Catch.
                        Select Case ComboBox1.Text

                            Case "GG/MM/AAAA"
                                DataRicevuta = DataDocumento.Substring(0, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(3, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(6, 4)

                            Case "GG/MM/AA"

                                DataRicevuta = DataDocumento.Substring(0, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(3, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(6, 2)


                            Case "AAAA/MM/GG"
                                DataRicevuta = DataDocumento.Substring(8, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(5, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(0, 4)


                            Case "GG-MM-AAAA"
                                DataRicevuta = DataDocumento.Substring(0, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(3, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(6, 4)


                            Case "GG-MM-AA"

                                DataRicevuta = DataDocumento.Substring(0, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(3, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(6, 2)

                            Case "AAAA-MM-GG"
                                DataRicevuta = DataDocumento.Substring(8, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(5, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(0, 4)

                            Case "GGMMAAAA"
                                DataRicevuta = DataDocumento.Substring(0, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(2, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(4, 4)

                            Case "GGMMAA"
                                DataRicevuta = DataDocumento.Substring(0, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(2, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(4, 2)

                            Case "AAAAMMGG"
                                DataRicevuta = DataDocumento.Substring(6, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(4, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(0, 4)

                            Case "AAMMGG"
                                DataRicevuta = DataDocumento.Substring(4, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(2, 2) _
                                    & "/" _
                                    & DataDocumento.Substring(0, 2)

                        End Select
                    Else
                        esprimiSiNo = False
                    End If


                    If esprimiSiNo Then

                        ' The second argument is the constant "1" for every document.
                        strHtml += DocumentoSpesaXML(DataRicevuta, "1", NumeroDocumento, CodFiscC, Importo)
                        Contatore += 1
                        ProgressBar4.Value += 1
                    End If
                Next
                ' The closing tag follows the last row, and the IntestazioneXML header text comes
                ' first.
                strHtml += "</precompilata>"

                ' Excel is closed before the file is written, so it does not keep running.
                xlWorkBook.close()
                xlBook.quit()
                xlBook = Nothing

                Dim D As String = ""
                Dim AD As String = ""
                Dim ARS As String = ""


                Dim Mes As String = ""
                Dim Sec As String = ""


                ' Each padding string holds "0" when its component has one digit, giving a
                ' yyyyMMddHHmmss stamp in the file name.
                If Date.Today.Month < 10 Then
                    D = "0"
                End If
                If Date.Today.Day < 10 Then
                    AD = "0"
                End If

                If Date.Now.Hour < 10 Then
                    ARS = "0"
                End If
                If Date.Now.Minute < 10 Then
                    Mes = "0"
                End If

                If Date.Now.Second < 10 Then
                    Sec = "0"
                End If

                NomeFileXML = FolderBrowserDialog1.SelectedPath & "\FileXML_" & Date.Today.Year & D & Date.Today.Month & AD & Date.Today.Day _
                   & ARS & Date.Now.Hour & Mes & Date.Now.Minute & Sec & Date.Now.Second & ".xml"
                ' AppendAllText adds to a file that already exists, which can happen only when two
                ' runs fall in the same second.
                File.AppendAllText(NomeFileXML, (strHtml))
                MsgBox("File Creato e pronto per essere importato!", MsgBoxStyle.Information)

                ProgressBar4.Value = 0

            Catch ex As Exception
                ' xlBook is still Nothing if the failure came before CreateObject, and then there
                ' is no Excel to close.
                If xlBook IsNot Nothing Then
                    xlBook.Workbooks.Close()
                    xlBook.quit()
                    xlBook = Nothing
                End If
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Blocks typing, so ComboBox1 only takes a list item or a value set by code, and its text
    ''' matches a Select Case label in CreaFileXML.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Presets the column letters and the GGMMAAAA date format for one sheet layout.
    ''' </summary>
    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        TextBox70.Text = "H"
        TextBox71.Text = "AD"
        TextBox72.Text = "AB"
        TextBox73.Text = "AE"
        TextBox74.Text = "AF"
        ComboBox1.Text = "GGMMAAAA"
    End Sub

    ''' <summary>
    ''' Rejects text that is not numeric and values whose Int part is 0 or 1, and clears the box.
    ''' Int truncates, so a fraction below 2 is also rejected.
    ''' </summary>
    Private Sub TextBox69_Leave(sender As Object, e As EventArgs) Handles TextBox69.Leave
        If Not IsNumeric(TextBox69.Text) Then
            MsgBox("Valore Dispositivo non Ammesso!", MsgBoxStyle.Exclamation)
            TextBox69.Text = ""
            Exit Sub
        ElseIf Int(TextBox69.Text) = 0 Then
            MsgBox("Valore Dispositivo non Ammesso!", MsgBoxStyle.Exclamation)
            TextBox69.Text = ""
            Exit Sub
        ElseIf Int(TextBox69.Text) = 1 Then
            MsgBox("Valore Dispositivo non Ammesso ('1' indica Fattura o Ricevuta Fiscale)!", MsgBoxStyle.Exclamation)
            TextBox69.Text = ""
            Exit Sub
        End If
    End Sub

    Private Sub TextBox69_TextChanged(sender As Object, e As EventArgs) Handles TextBox69.TextChanged

    End Sub

    Private Sub SistemaTSUtility_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The year selector defaults to the current year.
        NumericUpDown8.Value = Date.Today.Year
        ' Both modules print on the program's printer, until SCEGLI STAMPANTE picks another.
        If Principale.TextBox8.Text <> "" Then PrintDocument1.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintDocument2.PrinterSettings = PrintDocument1.PrinterSettings
    End Sub

    Private Sub SistemaTSUtility_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        PictureBox55.Image = ArcImg.PictureBoxMod2A.Image
        PictureBox56.Image = ArcImg.PictureBoxMod1A.Image
        ' Owner data is loaded before the date list is filled. Either step may show a message
        ' first.
        CaricaDatiProprietario()
        RiempoFormatoData()

    End Sub
    ''' <summary>
    ''' Each item must equal a Case label in CreaFileXML, or no conversion runs for that format.
    ''' </summary>
    Private Sub RiempoFormatoData()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("GG/MM/AAAA")
        ComboBox1.Items.Add("GG/MM/AA")
        ComboBox1.Items.Add("AAAA/MM/GG")
        ComboBox1.Items.Add("GG-MM-AAAA")
        ComboBox1.Items.Add("GG-MM-AA")
        ComboBox1.Items.Add("AAAA-MM-GG")
        ComboBox1.Items.Add("GGMMAAAA")
        ComboBox1.Items.Add("GGMMAA")
        ComboBox1.Items.Add("AAAAMMGG")
        ComboBox1.Items.Add("AAMMGG")

        ComboBox1.SelectedIndex = ComboBox1.SelectionStart

    End Sub

    Private Sub CaricaDatiProprietario()

        ' Any failure jumps to ErrorHandler, which shows the error number and appends a line to
        ' Error.log in the startup folder. This also covers errors raised inside
        ' RiempiDatiPropietario.
        On Error GoTo ErrorHandler

        Dim objCommand As OleDbCommand
        Dim strCommand As String
        Dim reader As OleDbDataReader

        Dim esiste As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strCommand = "SELECT count(*) FROM SistemaTSdati"
        objCommand = New OleDbCommand(strCommand, objConnection)
        reader = objCommand.ExecuteReader()

        reader.Read()

        esiste = reader(0)

        reader.Close()

        ' When the table is empty, the connection is closed and the user is asked to enter the
        ' data. The data form opens only when Principale.TextBoxiAccount is "0".
        If esiste = 0 Then


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            MsgBox("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS.", MsgBoxStyle.OkOnly)
            If Principale.TextBoxiAccount.Text = "0" Then
                ' The default instance is closed first, then shown again as an MDI child of
                ' Principale.
                SistemaTSdati.Close()
                SistemaTSdati.MdiParent = Principale
                SistemaTSdati.Show()
            End If

        Else

            ' RiempiDatiPropietario reuses the open connection and closes it when done.
            RiempiDatiPropietario()

        End If


' The normal flow also reaches this label, but then Err.Number is 0 and nothing happens.
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub


    ''' <summary>
    ''' Called only after the count is above zero, so the single Read finds a row. ORDER BY ID Desc
    ''' makes that row the one with the highest ID. Fields are taken by ordinals 1 to 8, so they
    ''' rely on the table's column order.
    ''' </summary>
    Private Sub RiempiDatiPropietario()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim strCommand As Object = "SELECT * FROM SistemaTSdati Order By ID Desc"
        Dim objCommand As OleDbCommand = New OleDbCommand(strCommand, objConnection)
        Dim reader As OleDbDataReader


        reader = objCommand.ExecuteReader()

        reader.Read()

        CodFiscP = reader(1).ToString
        PivaP = reader(2).ToString
        CodRegione = reader(3).ToString
        CodASL = reader(4).ToString
        CodSSA = reader(5).ToString
        UsernameP = reader(6).ToString
        PasswordP = reader(7).ToString
        PinCodeP = reader(8).ToString

        reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
End Class
