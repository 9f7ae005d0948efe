' Builds the XML "precompilata" export of expense documents from the rows of DataGridView1 and
' writes it to a folder the user picks. StampaElencoXMLFattureElettroniche asks two yes/no
' questions and stores the answers in the shared fields FattSoloAD and FattAGGAD. It then calls
' EsportaFattureElettronicheXML. EsportaFattureXML follows the same steps for rows typed "Fattura"
' instead of "Fattura Elettronica". Each export writes a proprietario header from CodRegione,
' CodASL, CodSSA and CodFiscP, then one documentoSpesa per accepted row with PivaP as pIva and
' tipoSpesa AD, and saves the text under a timestamped name. FattSoloAD decides whether rows whose
' amount is not above zero are written.
Imports Standard.SingletonSDI


Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs only on a non-empty grid. Both flags are reset to 0 before asking, so answers from an
    ''' earlier run never carry over. Yes to the first question sets FattSoloAD to 1 and skips the
    ''' second question, which leaves FattAGGAD at 0.
    ''' </summary>
    Private Sub StampaElencoXMLFattureElettroniche()
        If DataGridView1.RowCount > 0 Then
            FattSoloAD = 0
            FattAGGAD = 0
            If MsgBox("Esportare solo le fatture con importi AD?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                FattSoloAD = 1
            Else
                FattSoloAD = 0
                If MsgBox("Considerare tutte le righe come AD?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    FattAGGAD = 1
                Else
                    FattAGGAD = 0
                End If

            End If
            ' The export reads FattSoloAD only when a row's amount is not above zero.
            EsportaFattureElettronicheXML()

        Else
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' The header is built into cell before the folder dialog opens, so cancelling the dialog
    ''' simply discards it. The row loop and the file write happen only after a valid folder is
    ''' chosen.
    ''' </summary>
    Private Sub EsportaFattureXML()
        Dim Cf As String
        Dim ImportoResiduo As String
        Dim NumRigheValide As Integer = 0

        Dim cell As String = "<precompilata>" & vbNewLine
        cell += vbTab & "<proprietario>" & vbNewLine
        cell += vbTab & vbTab & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbNewLine
        cell += vbTab & vbTab & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbNewLine
        cell += vbTab & vbTab & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbNewLine
        cell += vbTab & vbTab & "<cfProprietario>" & CodFiscP & "</cfProprietario>" & vbNewLine
        cell += vbTab & "</proprietario>" & vbNewLine

        NumRigheValide = 0

        Dim Data As String
        Dim PresenteAltro As Boolean
        Dim NFatt As String
        NFatt = ""
        Data = ""
        ImportoResiduo = ""
        Cf = ""
        Dim NumRata As String = ""
        PresenteAltro = True

        ' The export runs only when a folder is confirmed and SelectedPath names an existing
        ' folder.
        Dim EsitoCartella As System.Windows.Forms.DialogResult = FolderBrowserDialog1.ShowDialog()

        If EsitoCartella = System.Windows.Forms.DialogResult.OK AndAlso System.IO.Directory.Exists(FolderBrowserDialog1.SelectedPath) = True Then
            ' Any exception in the loop, such as a short date or an amount that cannot be
            ' converted, jumps to the catch. No file is written in that case, because the file is
            ' saved only after the loop ends.
            Try
                Dim i As Integer
                For i = 0 To DataGridView1.RowCount - 1 Step 1

                    ' A row is a candidate only if column 3 reads "Fattura" and column 7 reads
                    ' "Nessuna". The checks below can only clear PresenteAltro and never set it
                    ' back, so a row needs every one of them to pass. And does not short-circuit,
                    ' so both cells are always compared.
                    If DataGridView1.Item(3, i).Value = "Fattura" And DataGridView1.Item(7, i).Value = "Nessuna" Then
                        PresenteAltro = True
                    Else
                        PresenteAltro = False
                    End If

                    NFatt = DataGridView1.Item(4, i).Value
                    Data = DataGridView1.Item(5, i).Value
                    ' The total stays as text; importo is written with a point for its decimal comma.
                    ImportoResiduo = RicavaTotaleFattura(DataGridView1.Item(1, i).Value)
                    Cf = DataGridView1.Item(2, i).Value
                    ' The codice fiscale from column 2 must be present and exactly 16 characters
                    ' long. In VB, comparing a string to Nothing is also true for an empty string,
                    ' so Cf.Length is read only for non-empty values.
                    If Cf = Nothing Then
                        PresenteAltro = False
                    ElseIf Not Cf.Length = 16 Then
                        PresenteAltro = False
                    End If

                    ' Commas are stripped only for this check. For example, "1,234.50" is tested
                    ' as "1234.50".
                    If Not IsNumeric(ImportoResiduo.ToString.Replace(",", "")) Then
                        PresenteAltro = False
                    End If

                    Dim DataPag As Date
                    ' The date from column 5 is cut at fixed positions: characters 1-2 as day, 4-5
                    ' as month, 7-10 as year. Whatever sits at positions 3 and 6 is replaced by
                    ' "/" before the text is converted to Date under the current culture. This
                    ' runs for every row, rejected ones too, so a value shorter than 10 characters
                    ' throws and ends the whole export.
                    DataPag = Data.Substring(0, 2) & "/" & Data.Substring(3, 2) & "/" & Data.Substring(6, 4)

                    If PresenteAltro = True Then
                        ' ImportoResiduo is a string, so it is converted to a number for this
                        ' comparison. For example, "0" is not above zero and goes to the Else
                        ' branch.
                        If ImportoResiduo > 0 Then 'Se la differenza è maggiore di zero export con voce AD nel XML
                            Dim m, g As String
                            m = ""
                            g = ""
                            ' Month and day get a leading "0" when below 10, so month 3 and day 5
                            ' come out as "-03-05". The same date fills both dataEmissione and
                            ' dataPagamento.
                            If DataPag.Month < 10 Then
                                m = "0"
                            End If
                            If DataPag.Day < 10 Then
                                g = "0"
                            End If

                            ' Writes one documentoSpesa for the row, with dispositivo fixed at 1
                            ' and flagOperazione at I.
                            cell += "<documentoSpesa>" & vbNewLine
                            cell += vbTab & "<idSpesa>" & vbNewLine
                            cell += vbTab & vbTab & "<pIva>" & PivaP & "</pIva>" & vbNewLine
                            cell += vbTab & vbTab & "<dataEmissione>" & DataPag.Year & "-" & m & DataPag.Month & "-" & g & DataPag.Day & "</dataEmissione>" & vbNewLine

                            cell += vbTab & vbTab & "<numDocumentoFiscale>" & vbNewLine
                            cell += vbTab & vbTab & vbTab & "<dispositivo>1</dispositivo>" & vbNewLine
                            cell += vbTab & vbTab & vbTab & "<numDocumento>" & NFatt & "</numDocumento>" & vbNewLine
                            cell += vbTab & vbTab & "</numDocumentoFiscale>" & vbNewLine

                            cell += vbTab & "</idSpesa>" & vbNewLine
                            cell += vbTab & "<dataPagamento>" & DataPag.Year & "-" & m & DataPag.Month & "-" & g & DataPag.Day & "</dataPagamento>" & vbNewLine
                            cell += vbTab & "<flagOperazione>I</flagOperazione>" & vbNewLine
                            cell += vbTab & "<cfCittadino>" & Cf & "</cfCittadino>" & vbNewLine
                            cell += vbTab & "<voceSpesa>" & vbNewLine
                            cell += vbTab & vbTab & " <tipoSpesa>AD</tipoSpesa>" & vbNewLine
                            cell += vbTab & vbTab & " <importo>" & ImportoResiduo.Replace(",", ".") & "</importo>" & vbNewLine
                            cell += vbTab & "</voceSpesa>" & vbNewLine

                            cell += "</documentoSpesa>" & vbNewLine

                        Else
                            ' When FattSoloAD is 1, rows with an amount not above zero write
                            ' nothing. They are still counted in NumRigheValide below. The block
                            ' written here is the same as in the branch above.
                            If FattSoloAD = 0 Then
                                Dim m, g As String
                                m = ""
                                g = ""
                                If DataPag.Month < 10 Then
                                    m = "0"
                                End If
                                If DataPag.Day < 10 Then
                                    g = "0"
                                End If

                                cell += "<documentoSpesa>" & vbNewLine
                                cell += vbTab & "<idSpesa>" & vbNewLine
                                cell += vbTab & vbTab & "<pIva>" & PivaP & "</pIva>" & vbNewLine
                                cell += vbTab & vbTab & "<dataEmissione>" & DataPag.Year & "-" & m & DataPag.Month & "-" & g & DataPag.Day & "</dataEmissione>" & vbNewLine

                                cell += vbTab & vbTab & "<numDocumentoFiscale>" & vbNewLine
                                cell += vbTab & vbTab & vbTab & "<dispositivo>1</dispositivo>" & vbNewLine
                                cell += vbTab & vbTab & vbTab & "<numDocumento>" & NFatt & "</numDocumento>" & vbNewLine
                                cell += vbTab & vbTab & "</numDocumentoFiscale>" & vbNewLine

                                cell += vbTab & "</idSpesa>" & vbNewLine

                                cell += vbTab & "<dataPagamento>" & DataPag.Year & "-" & m & DataPag.Month & "-" & g & DataPag.Day & "</dataPagamento>" & vbNewLine

                                cell += vbTab & "<flagOperazione>I</flagOperazione>" & vbNewLine
                                cell += vbTab & "<cfCittadino>" & Cf & "</cfCittadino>" & vbNewLine
                                cell += vbTab & "<voceSpesa>" & vbNewLine
                                cell += vbTab & vbTab & " <tipoSpesa>AD</tipoSpesa>" & vbNewLine
                                cell += vbTab & vbTab & " <importo>" & ImportoResiduo.Replace(",", ".") & "</importo>" & vbNewLine
                                cell += vbTab & "</voceSpesa>" & vbNewLine

                                cell += "</documentoSpesa>" & vbNewLine
                            End If
                        End If
                        ' Counts every accepted row, whether or not a documentoSpesa was appended
                        ' for it.
                        NumRigheValide += 1
                    End If


                Next

                ' The root element is closed once, after the loop. If no row was accepted, the
                ' file holds only the proprietario header.
                cell += "</precompilata>"

                Dim ms As String
                Dim ds As String
                Dim hs As String
                Dim mms As String
                Dim sss As String
                ms = ""
                ds = ""
                hs = ""
                mms = ""
                sss = ""

                ' Each date and time part below 10 gets a leading "0", so the name follows
                ' FileXLS_yyyyMMdd_HHmmss.xml. At 9:05:07, for example, the time part is "090507".
                If Date.Today.Month < 10 Then ms = "0"
                If Date.Today.Day < 10 Then ds = "0"
                If Date.Now.Hour < 10 Then hs = "0"
                If Date.Now.Minute < 10 Then mms = "0"
                If Date.Now.Second < 10 Then sss = "0"

                Dim Bozza As String = FolderBrowserDialog1.SelectedPath & "\FileXLS_" & Date.Today.Year & ms & Date.Today.Month & ds & Date.Today.Day & "_" & hs & Date.Now.Hour & mms & Date.Now.Minute & sss & Date.Now.Second & ".xml"
                ' AppendAllText creates the file if it is missing. If a file with the same name
                ' already exists, such as one from another export in the same second, the text is
                ' added to its end.
                System.IO.File.AppendAllText(Bozza, cell)

                MsgBox("File Creato e pronto per essere importato!", MsgBoxStyle.Information)

            Catch ex As Exception
                ' Shows the full exception text, including the stack trace, and leaves the grid
                ' and the flags unchanged.
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Follows the same steps as EsportaFattureXML, but needs "Fattura Elettronica" in column 3 and
    ''' takes the total from RicavaTotaleFatturaElettronica. StampaElencoXMLFattureElettroniche
    ''' calls it after setting FattSoloAD.
    ''' </summary>
    Private Sub EsportaFattureElettronicheXML()
        Dim Cf As String
        Dim ImportoResiduo As String
        Dim NumRigheValide As Integer = 0

        Dim cell As String = "<precompilata>" & vbNewLine
        cell += vbTab & "<proprietario>" & vbNewLine
        cell += vbTab & vbTab & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbNewLine
        cell += vbTab & vbTab & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbNewLine
        cell += vbTab & vbTab & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbNewLine
        cell += vbTab & vbTab & "<cfProprietario>" & CodFiscP & "</cfProprietario>" & vbNewLine
        cell += vbTab & "</proprietario>" & vbNewLine

        NumRigheValide = 0

        Dim Data As String
        Dim PresenteAltro As Boolean
        Dim NFatt As String
        NFatt = ""
        Data = ""
        ImportoResiduo = ""
        Cf = ""
        Dim NumRata As String = ""
        PresenteAltro = True

        ' The export runs only when a folder is confirmed and SelectedPath names an existing
        ' folder.
        Dim EsitoCartella As System.Windows.Forms.DialogResult = FolderBrowserDialog1.ShowDialog()

        If EsitoCartella = System.Windows.Forms.DialogResult.OK AndAlso System.IO.Directory.Exists(FolderBrowserDialog1.SelectedPath) = True Then
            Try
                Dim i As Integer
                For i = 0 To DataGridView1.RowCount - 1 Step 1

                    ' A row is accepted only if the exact type text in column 3 and "Nessuna" in
                    ' column 7 match. Later checks can only reject it.
                    If DataGridView1.Item(3, i).Value = "Fattura Elettronica" And DataGridView1.Item(7, i).Value = "Nessuna" Then
                        PresenteAltro = True
                    Else
                        PresenteAltro = False
                    End If

                    NFatt = DataGridView1.Item(4, i).Value
                    Data = DataGridView1.Item(5, i).Value
                    ' Column 1 is passed to RicavaTotaleFatturaElettronica, and the returned total
                    ' is kept as text for the numeric check and for importo.
                    ImportoResiduo = RicavaTotaleFatturaElettronica(DataGridView1.Item(1, i).Value)
                    Cf = DataGridView1.Item(2, i).Value
                    ' A missing, empty or non-16-character codice fiscale rejects the row.
                    If Cf = Nothing Then
                        PresenteAltro = False
                    ElseIf Not Cf.Length = 16 Then
                        PresenteAltro = False
                    End If

                    ' The commas are removed only for this check.
                    If Not IsNumeric(ImportoResiduo.ToString.Replace(",", "")) Then
                        PresenteAltro = False
                    End If

                    Dim DataPag As Date
                    ' Day, month and year are taken from fixed positions of column 5 for every
                    ' row, so a short or unparsable date stops the export before any file is
                    ' written.
                    DataPag = Data.Substring(0, 2) & "/" & Data.Substring(3, 2) & "/" & Data.Substring(6, 4)

                    If PresenteAltro = True Then
                        ' The text amount is converted to a number for this test. A positive total
                        ' always produces a documentoSpesa, whatever FattSoloAD holds.
                        If ImportoResiduo > 0 Then 'Se la differenza è maggiore di zero export con voce AD nel XML
                            Dim m, g As String
                            m = ""
                            g = ""
                            ' Two-digit padding for month and day, as in EsportaFattureXML, gives
                            ' dates such as "-03-05".
                            If DataPag.Month < 10 Then
                                m = "0"
                            End If
                            If DataPag.Day < 10 Then
                                g = "0"
                            End If

                            cell += "<documentoSpesa>" & vbNewLine
                            cell += vbTab & "<idSpesa>" & vbNewLine
                            cell += vbTab & vbTab & "<pIva>" & PivaP & "</pIva>" & vbNewLine
                            cell += vbTab & vbTab & "<dataEmissione>" & DataPag.Year & "-" & m & DataPag.Month & "-" & g & DataPag.Day & "</dataEmissione>" & vbNewLine

                            cell += vbTab & vbTab & "<numDocumentoFiscale>" & vbNewLine
                            cell += vbTab & vbTab & vbTab & "<dispositivo>1</dispositivo>" & vbNewLine
                            cell += vbTab & vbTab & vbTab & "<numDocumento>" & NFatt & "</numDocumento>" & vbNewLine
                            cell += vbTab & vbTab & "</numDocumentoFiscale>" & vbNewLine

                            cell += vbTab & "</idSpesa>" & vbNewLine
                            cell += vbTab & "<dataPagamento>" & DataPag.Year & "-" & m & DataPag.Month & "-" & g & DataPag.Day & "</dataPagamento>" & vbNewLine
                            cell += vbTab & "<flagOperazione>I</flagOperazione>" & vbNewLine
                            cell += vbTab & "<cfCittadino>" & Cf & "</cfCittadino>" & vbNewLine
                            cell += vbTab & "<voceSpesa>" & vbNewLine
                            cell += vbTab & vbTab & " <tipoSpesa>AD</tipoSpesa>" & vbNewLine
                            cell += vbTab & vbTab & " <importo>" & ImportoResiduo.Replace(",", ".") & "</importo>" & vbNewLine
                            cell += vbTab & "</voceSpesa>" & vbNewLine

                            cell += "</documentoSpesa>" & vbNewLine

                        Else
                            ' When FattSoloAD is 0, non-positive amounts are still exported as AD
                            ' documents.
                            If FattSoloAD = 0 Then
                                Dim m, g As String
                                m = ""
                                g = ""
                                If DataPag.Month < 10 Then
                                    m = "0"
                                End If
                                If DataPag.Day < 10 Then
                                    g = "0"
                                End If

                                cell += "<documentoSpesa>" & vbNewLine
                                cell += vbTab & "<idSpesa>" & vbNewLine
                                cell += vbTab & vbTab & "<pIva>" & PivaP & "</pIva>" & vbNewLine
                                cell += vbTab & vbTab & "<dataEmissione>" & DataPag.Year & "-" & m & DataPag.Month & "-" & g & DataPag.Day & "</dataEmissione>" & vbNewLine

                                cell += vbTab & vbTab & "<numDocumentoFiscale>" & vbNewLine
                                cell += vbTab & vbTab & vbTab & "<dispositivo>1</dispositivo>" & vbNewLine
                                cell += vbTab & vbTab & vbTab & "<numDocumento>" & NFatt & "</numDocumento>" & vbNewLine
                                cell += vbTab & vbTab & "</numDocumentoFiscale>" & vbNewLine

                                cell += vbTab & "</idSpesa>" & vbNewLine

                                cell += vbTab & "<dataPagamento>" & DataPag.Year & "-" & m & DataPag.Month & "-" & g & DataPag.Day & "</dataPagamento>" & vbNewLine

                                cell += vbTab & "<flagOperazione>I</flagOperazione>" & vbNewLine
                                cell += vbTab & "<cfCittadino>" & Cf & "</cfCittadino>" & vbNewLine
                                cell += vbTab & "<voceSpesa>" & vbNewLine
                                cell += vbTab & vbTab & " <tipoSpesa>AD</tipoSpesa>" & vbNewLine
                                cell += vbTab & vbTab & " <importo>" & ImportoResiduo.Replace(",", ".") & "</importo>" & vbNewLine
                                cell += vbTab & "</voceSpesa>" & vbNewLine

                                cell += "</documentoSpesa>" & vbNewLine
                            End If
                        End If
                        ' Counts accepted rows, including those skipped because FattSoloAD is 1.
                        NumRigheValide += 1
                    End If


                Next

                cell += "</precompilata>"

                Dim ms As String
                Dim ds As String
                Dim hs As String
                Dim mms As String
                Dim sss As String
                ms = ""
                ds = ""
                hs = ""
                mms = ""
                sss = ""

                ' Builds the timestamp parts for the file name, each padded to two digits when
                ' below 10.
                If Date.Today.Month < 10 Then ms = "0"
                If Date.Today.Day < 10 Then ds = "0"
                If Date.Now.Hour < 10 Then hs = "0"
                If Date.Now.Minute < 10 Then mms = "0"
                If Date.Now.Second < 10 Then sss = "0"

                Dim Bozza As String = FolderBrowserDialog1.SelectedPath & "\FileXLS_" & Date.Today.Year & ms & Date.Today.Month & ds & Date.Today.Day & "_" & hs & Date.Now.Hour & mms & Date.Now.Minute & sss & Date.Now.Second & ".xml"
                ' The file goes straight into the chosen folder. Running again in the same second
                ' appends to the same file.
                System.IO.File.AppendAllText(Bozza, cell)

                MsgBox("File Creato e pronto per essere importato!", MsgBoxStyle.Information)

            Catch ex As Exception
                ' The message box shows the whole exception, and no file is written.
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
            End Try
        End If

    End Sub
End Class
