' Lets the user load a Sistema TS XML receipt file, check it against a local schema, and show it
' both as raw text and as a rebuilt printable receipt. Each file's region, ASL, SSA and VAT codes
' are compared with the workstation owner's data. The file is then sent zipped to the web service,
' and the outcome is recorded in the Access tables SistemaTSEsito and SistemaTSGestione. Other
' handlers list past sends, download PDF receipts and error details, and send a whole folder on
' BackgroundWorker4 while Timer5 polls the progress. The owner fields must be loaded by
' RiempiDatiPropietario before any comparison or send, and TextBox45 (path) and TextBox46 (text)
' feed the rendering methods.
Imports System.IO.File, System.Globalization, System.Math, System.Data.OleDb, System.IO, System.IO.Directory
Imports MySql.Data.MySqlClient
Partial Public Class SistemaTSXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is built,
    ''' so later changes to that box do not affect this connection; methods open it on demand and
    ''' close it when they finish.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Path of the file last loaded and validated through Button19; Button20 sends exactly this
    ''' file, not whatever TextBox45 shows later.
    ''' </summary>
    Dim InviaDaXML As String = ""

    ''' <summary>
    ''' Owner credentials and codes filled by RiempiDatiPropietario; they stay Nothing until then,
    ''' which the comparison code guards against with IsNot Nothing.
    ''' </summary>
    Dim UsernameP, PasswordP, PinCodeP As String, CodRegione, CodASL, CodSSA, CodFiscP, PivaP As String
    ''' <summary>
    ''' Header data for the rebuilt receipt, taken from the latest DatiFatture row;
    ''' ConvertiXMLinScontrino reads their Length, so a Nothing here makes rendering throw.
    ''' </summary>
    Dim RagSociale, Indirizzo, Nciv, CAP, Comune, Provincia, Telefono, RegMinSanITCA As String, Operazione As String
    ''' <summary>
    ''' Shared between ValidateXML and ValidationEventHandler: the handler can only report back
    ''' through these fields, so ValidateXML resets them before each validation.
    ''' </summary>
    Dim bReturn As Boolean, sErrori As String
    ''' <summary>
    ''' Compared with 5 by both send buttons; a value of 5 or less blocks sending.
    ''' </summary>
    Dim OSVersion As Integer

    Private Sub CaricaDatiProprietario()
        ' Unstructured error handling: any runtime error jumps to Fine, where Err.Number is
        ' non-zero, and is shown and logged instead of propagating.
        On Error GoTo Fine
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Carica dati Proprietario Postazione

        Dim Conta As Integer
        Dim SelTipo As [String] = "SELECT count(*) FROM SistemaTSdati"
        Dim cmdTipo As OleDbCommand = New OleDbCommand(SelTipo, objConnection)
        Dim RsTipo As OleDbDataReader = cmdTipo.ExecuteReader()
        RsTipo.Read()
        ' The count decides between asking the user to enter owner data and loading it; an empty
        ' table leaves every owner field Nothing.
        Conta = CInt(RsTipo.Item(0))
        RsTipo.Close()
        If Conta = 0 Then
            ' The connection is closed here because RiempiDatiPropietario, which otherwise closes
            ' it, is not called on this path.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS.")
            ' The data-entry form is reopened as an MDI child of Principale only when
            ' Principale.TextBoxiAccount holds "0"; otherwise only the message is shown.
            If Principale.TextBoxiAccount.Text = "0" Then
                SistemaTSdati.Close()
                SistemaTSdati.MdiParent = Principale
                SistemaTSdati.Show()
            End If
        Else
            RiempiDatiPropietario()
        End If
Fine:
        ' Err.Number is zero when the code reaches Fine by falling through normally, so only real
        ' errors produce the message and a line appended to Error.log in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrLogName = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(ErrLogName,
                                  DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub
    Private Sub RiempiDatiPropietario()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            ' Sorting by ID descending and reading once takes the newest owner row. Fields are
            ' read by ordinal 1 to 8, so the table's column order must match these assignments.
            Dim sSelect = "SELECT * FROM SistemaTSdati Order By ID Desc"
            Dim cmd0 As OleDbCommand = New OleDbCommand(sSelect, objConnection)
            Dim Rs0 As OleDbDataReader = cmd0.ExecuteReader()
            Rs0.Read()
            CodFiscP = Rs0.Item(1).ToString
            PivaP = Rs0.Item(2).ToString
            CodRegione = Rs0.Item(3).ToString
            CodASL = Rs0.Item(4).ToString
            CodSSA = Rs0.Item(5).ToString
            UsernameP = Rs0.Item(6).ToString
            PasswordP = Rs0.Item(7).ToString
            PinCodeP = Rs0.Item(8).ToString
            Rs0.Close()
        Catch ex As Exception

        End Try

        'Carica Dati Provider
        Dim Conta As Integer
        Dim sSelect0 = "SELECT count(*) FROM DatiFatture"
        Dim cmd As OleDbCommand = New OleDbCommand(sSelect0, objConnection)
        Dim Rs As OleDbDataReader = cmd.ExecuteReader()
        Rs.Read()
        Conta = CInt(Rs.Item(0))
        Rs.Close()
        ' Provider data is read only when DatiFatture has rows; otherwise the header fields keep
        ' their previous values or stay Nothing.
        If Conta > 0 Then
            Try
                sSelect0 = "SELECT * FROM DatiFatture Order By ID Desc"
                Dim cmd1 As OleDbCommand = New OleDbCommand(sSelect0, objConnection)
                Dim Rs1 As OleDbDataReader = cmd1.ExecuteReader()
                Rs1.Read()
                ' Each field is overwritten only by a non-empty value, so an empty column in the
                ' newest row keeps the value loaded earlier.
                If Rs1.Item(1).ToString <> "" Then
                    RagSociale = Rs1.Item(1).ToString
                End If
                If Rs1.Item(2).ToString <> "" Then
                    Indirizzo = Rs1.Item(2).ToString
                End If
                If Rs1.Item(3).ToString <> "" Then
                    Nciv = Rs1.Item(3).ToString
                End If
                If Rs1.Item(4).ToString <> "" Then
                    CAP = Rs1.Item(4).ToString
                End If
                If Rs1.Item(5).ToString <> "" Then
                    Comune = Rs1.Item(5).ToString
                End If
                If Rs1.Item(6).ToString <> "" Then
                    RegMinSanITCA = Rs1.Item(6).ToString
                End If
                If Rs1.Item(7).ToString <> "" Then
                    Telefono = Rs1.Item(7).ToString
                End If
                If Rs1.Item(8).ToString <> "" Then
                    Provincia = Rs1.Item(8).ToString
                End If
                Rs1.Close()
            Catch ex As Exception

            End Try
        End If

        ' Closing here ends the connection opened at the top; every reader above has already been
        ' closed, or was abandoned inside a Try.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub MostraXMLdaFile()
        ' Loads the whole file named in TextBox45; setting TextBox46 fires its TextChanged
        ' handler, which enables Button20 when the text is not empty.
        TextBox46.Text = ReadAllText(TextBox45.Text)
    End Sub

    Private Sub ConvertiXMLinScontrino()
        Dim Totalescontrino, CodFisc, Lrg As String, CostoSpesa As Double = 0.0, a, NumRighe, S, Spazi1, Spazi2, Spazi3, Spazi4, MetaRiga As Integer, testopre As String
        testopre = ""
        Totalescontrino = ""
        Lrg = ""
        ' Half of the receipt's line width. Each header line is centred by prefixing MetaRiga
        ' minus half its length in spaces. For example, an 11-character name gives CInt(22 - 5.5),
        ' which is 16 after banker's rounding, while a 10-character one gives 17.
        MetaRiga = 22
        TextBox47.Text = ""
        testopre = vbCrLf
        Spazi1 = RagSociale.Length
        Spazi2 = CInt(MetaRiga - (Spazi1 / 2))
        For S = 0 To Spazi2 - 1
            testopre = testopre & " "
        Next
        testopre = testopre & RagSociale & vbCrLf
        Spazi1 = (Indirizzo & " N°" & Nciv).Length
        Spazi2 = CInt(MetaRiga - (Spazi1 / 2))
        For S = 0 To Spazi2 - 1
            testopre = testopre & " "
        Next
        testopre = testopre & Indirizzo & " N°" & Nciv & vbCrLf
        Spazi1 = (CAP & " " & Comune & " " & Provincia).Length
        Spazi2 = CInt(MetaRiga - (Spazi1 / 2))
        For S = 0 To Spazi2 - 1
            testopre = testopre & " "
        Next
        testopre = testopre & CAP & " " & Comune & " " & Provincia & vbCrLf
        Spazi1 = ("P.IVA " & PivaP).Length
        Spazi2 = CInt(MetaRiga - (Spazi1 / 2))
        For S = 0 To Spazi2 - 1
            testopre = testopre & " "
        Next
        testopre = testopre & "P.IVA " & PivaP & vbCrLf
        Spazi1 = ("C.F. " & CodFiscP).Length
        Spazi2 = CInt(MetaRiga - (Spazi1 / 2))
        For S = 0 To Spazi2 - 1
            testopre = testopre & " "
        Next
        testopre = testopre & "C.F. " & CodFiscP & vbCrLf
        Spazi1 = ("Telefono " & Telefono).Length
        Spazi2 = CInt(MetaRiga - (Spazi1 / 2))
        For S = 0 To Spazi2 - 1
            testopre = testopre & " "
        Next
        testopre = testopre & "Telefono " & Telefono & vbCrLf
        Spazi1 = ("Reg. Min. San. ITCA-" & RegMinSanITCA).Length
        Spazi2 = CInt(MetaRiga - (Spazi1 / 2))
        For S = 0 To Spazi2 - 1
            testopre = testopre & " "
        Next
        testopre = testopre & "Reg. Min. San. ITCA-" & RegMinSanITCA & vbCrLf
        testopre = testopre & vbCrLf
        ' The citizen's tax code is stored encrypted in the file. DECrittografa turns it into
        ' text, or returns its masked placeholder when decryption fails in any way.
        CodFisc = DECrittografa(RecuperoStringa(TextBox46.Text, "<cfCittadino>", "</cfCittadino>"))
        testopre = testopre & "-------------------------------------------" & vbCrLf
        testopre = testopre & "          C. F. " & CodFisc & vbCrLf
        testopre = testopre & "-------------------------------------------" & vbCrLf
        testopre = testopre & vbCrLf
        testopre = testopre & "                                       EURO" & vbCrLf
        ' Rows are counted by scanning the file on disk again rather than TextBox46. Each Ricava
        ' call below reopens and rescans the file from the top, so one item costs several full
        ' reads.
        NumRighe = ContaRigheScontrino(TextBox45.Text)
        For a = 0 To NumRighe - 1
            testopre = testopre & " Q.tà 1      Tipo Spesa (" & RicavaTipoSpesa(TextBox45.Text, a) & ")" & vbCrLf
            ' Pads the amount to seven characters so the euro figures line up on the right:
            ' "12.50" (length 5) gets two spaces. A length outside 4 to 7 keeps the padding left
            ' from the previous item.
            Select Case RicavaCostoSpesa(TextBox45.Text, a).Length
                Case 7
                    Lrg = ""
                Case 6
                    Lrg = " "
                Case 5
                    Lrg = "  "
                Case 4
                    Lrg = "   "
            End Select
            testopre = testopre & " Articolo " & (a + 1) & "          €" & Lrg & RicavaCostoSpesa(TextBox45.Text, a) & vbCrLf
            ' The amount string is turned from "12.50" into "12,50" and converted by late binding
            ' with the current culture, which reads the comma as the decimal separator on an
            ' Italian system.
            CostoSpesa += RicavaCostoSpesa(TextBox45.Text, a).Replace(".", ",") * 1
        Next
        testopre = testopre & "-------------------------------------------" & vbCrLf
        ' The same right alignment as the item lines is applied to the total, measured on the
        ' string Principale.ControlloDecimali returns.
        Select Case Principale.ControlloDecimali(CostoSpesa).ToString.Length
            Case 7
                Lrg = ""
            Case 6
                Lrg = " "
            Case 5
                Lrg = "  "
            Case 4
                Lrg = "   "
        End Select
        testopre = testopre & " Totale                            €" & Lrg & Principale.ControlloDecimali(Math.Round(CostoSpesa, 2)) & vbCrLf
        testopre = testopre & vbCrLf
        testopre = testopre & vbCrLf
        ' The tags are searched in upper-cased text, so matching ignores case, and the returned
        ' date, number and device are upper case too.
        testopre = testopre & " Data " & RecuperoStringa(TextBox46.Text.ToUpper, "<DATAEMISSIONE>", "</DATAEMISSIONE>") & vbCrLf
        testopre = testopre & vbCrLf
        testopre = testopre & " Scontrino n° " & RecuperoStringa(TextBox46.Text.ToUpper, "<NUMDOCUMENTO>", "</NUMDOCUMENTO>") & vbCrLf
        testopre = testopre & " Cassa : " & RecuperoStringa(TextBox46.Text.ToUpper, "<DISPOSITIVO>", "</DISPOSITIVO>") & vbCrLf
        testopre = testopre & vbCrLf
        testopre = testopre & "           Grazie e arrivederci"
        TextBox47.Text = testopre
    End Sub

    ''' <summary>
    ''' Counts lines containing &lt;VOCESPESA&gt; in any case, which assumes each expense item opens
    ''' on its own line; a file with no such line gives 0 and an empty item list.
    ''' </summary>
    Private Function ContaRigheScontrino(ByVal file As String) As Integer
        Dim Righe, Conta As Integer
        Conta = 0
        Dim TestoLetto As StreamReader = New StreamReader(file)
        Dim strtemp As String = ""
        Dim arTemp As New ArrayList
        Do
            strtemp = TestoLetto.ReadLine()
            If strtemp Is Nothing = False Then

                arTemp.Add(strtemp)
                If strtemp.ToUpper.Contains("<VOCESPESA>") = True Then
                    Conta = Conta + 1
                End If
            End If
        Loop Until strtemp Is Nothing

        TestoLetto.Close()
        Return Conta
    End Function
    ''' <summary>
    ''' Returns the tipoSpesa of item ii (zero-based). It expects that tag on the line immediately
    ''' after the item's opening &lt;voceSpesa&gt; line, and returns "(AD)" when the item is not
    ''' found.
    ''' </summary>
    Private Function RicavaTipoSpesa(ByVal file As String, ByVal ii As Integer) As String
        Dim Righe, Conta As Integer
        Conta = 0
        Dim TestoLetto As StreamReader = New StreamReader(file)
        Dim strtemp As String = ""
        Dim arTemp As New ArrayList
        Do
            strtemp = TestoLetto.ReadLine()
            If strtemp Is Nothing = False Then

                arTemp.Add(strtemp)
                If strtemp.ToUpper.Contains("<VOCESPESA>") = True Then
                    Conta = Conta + 1
                End If
                ' The check runs on the same line that raised the counter, so for ii = 0 it fires
                ' on the first <VOCESPESA> line and the next ReadLine is that item's type line.
                If Conta = ii + 1 Then
                    strtemp = TestoLetto.ReadLine()
                    TestoLetto.Close()
                    Return RecuperoStringa(strtemp.ToUpper, "<TIPOSPESA>", "</TIPOSPESA>")
                End If
            End If
        Loop Until strtemp Is Nothing
        TestoLetto.Close()
        Return "(AD)"
    End Function
    ''' <summary>
    ''' Like RicavaTipoSpesa, but the importo is expected two lines after the opening tag. When the
    ''' item is missing, it returns four spaces, which the padding code treats as a four-character
    ''' amount.
    ''' </summary>
    Private Function RicavaCostoSpesa(ByVal file As String, ByVal ii As Integer)
        Dim Righe, Conta As Integer
        Conta = 0
        Dim TestoLetto As StreamReader = New StreamReader(file)
        Dim strtemp As String = ""
        Dim arTemp As New ArrayList
        Do
            strtemp = TestoLetto.ReadLine()
            If strtemp Is Nothing = False Then

                arTemp.Add(strtemp)
                If strtemp.ToUpper.Contains("<VOCESPESA>") = True Then
                    Conta = Conta + 1
                End If
                If Conta = ii + 1 Then
                    strtemp = TestoLetto.ReadLine()
                    ' The first ReadLine skips the tipoSpesa line, so the second one lands on the
                    ' importo line.
                    strtemp = TestoLetto.ReadLine()
                    TestoLetto.Close()
                    Return RecuperoStringa(strtemp.ToUpper, "<IMPORTO>", "</IMPORTO>")
                End If
            End If
        Loop Until strtemp Is Nothing
        TestoLetto.Close()
        Return "    "
    End Function
    ''' <summary>
    ''' Reads the key of SanitelCF.cer from the startup folder and decrypts the Base64 text with
    ''' OAEP padding. Any failure (missing file, bad Base64, key unable to decrypt) returns the
    ''' masked privacy string instead of throwing.
    ''' </summary>
    Public Function DECrittografa(ByVal testo As String) As String
        Try
            Dim file As String = Application.StartupPath & "\SanitelCF.cer"
            Dim fileCrt As New System.Security.Cryptography.X509Certificates.X509Certificate2(file)
            Dim chiave As System.Security.Cryptography.RSACryptoServiceProvider = CType(fileCrt.PublicKey.Key, System.Security.Cryptography.RSACryptoServiceProvider)
            Dim plainText As Byte() = chiave.Decrypt(Convert.FromBase64String(testo), True)
            Return System.Text.Encoding.UTF8.GetString(plainText)
        Catch ex As Exception
            Return "**************** (Privacy)"
        End Try
    End Function

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        ' A file name that is empty or names a missing file goes to the Else branch, which clears
        ' the boxes and marks all four checks red.
        OpenFileDialog2.Filter = "XML Files (*.xml)|*.xml"
        OpenFileDialog2.ShowDialog()
        If File.Exists(OpenFileDialog2.FileName) Then
            ' An invalid file stops here, before InviaDaXML is set, so Button20 keeps sending the
            ' last valid file.
            If ValidateXML(OpenFileDialog2.FileName) = False Then
                MsgBox("File XML non valido!", MsgBoxStyle.Exclamation)
                TextBox45.Text = ""
                Exit Sub
            End If
            TextBox45.Text = OpenFileDialog2.FileName
            InviaDaXML = TextBox45.Text
            MostraXMLdaFile()
            Dim Operazione As String
            ' Rendering errors, such as missing header data, only replace the receipt text; the
            ' checks below still run on the raw XML.
            Try
                ConvertiXMLinScontrino()
            Catch ex As Exception
                TextBox47.Text = "Documento Valido ma non riproducibile..."
            End Try
            CheckBox2.Text = "Codice Regione " & RecuperoStringa(TextBox46.Text.ToUpper, "<CODICEREGIONE>", "</CODICEREGIONE>")
            ' A check passes only when the owner value, upper-cased, equals the trimmed,
            ' upper-cased value of the file's tag. Button20 refuses to send unless all four pass.
            If CodRegione IsNot Nothing AndAlso CodRegione.ToUpper = RecuperoStringa(TextBox46.Text.ToUpper, "<CODICEREGIONE>", "</CODICEREGIONE>") Then
                CheckBox2.Checked = True
                CheckBox2.ForeColor = Color.Blue
            Else
                CheckBox2.Checked = False
                CheckBox2.ForeColor = Color.Red
            End If

            CheckBox3.Text = "Codice ASL " & RecuperoStringa(TextBox46.Text.ToUpper, "<CODICEASL>", "</CODICEASL>")
            If CodASL IsNot Nothing AndAlso CodASL.ToUpper = RecuperoStringa(TextBox46.Text.ToUpper, "<CODICEASL>", "</CODICEASL>") Then
                CheckBox3.Checked = True
                CheckBox3.ForeColor = Color.Blue
            Else
                CheckBox3.Checked = False
                CheckBox3.ForeColor = Color.Red
            End If

            CheckBox8.Text = "Codice SSA " & RecuperoStringa(TextBox46.Text.ToUpper, "<CODICESSA>", "</CODICESSA>")
            If CodSSA IsNot Nothing AndAlso CodSSA.ToUpper = RecuperoStringa(TextBox46.Text.ToUpper, "<CODICESSA>", "</CODICESSA>") Then
                CheckBox8.Checked = True
                CheckBox8.ForeColor = Color.Blue
            Else
                CheckBox8.Checked = False
                CheckBox8.ForeColor = Color.Red
            End If

            CheckBox10.Text = "P.Iva " & RecuperoStringa(TextBox46.Text.ToUpper, "<PIVA>", "</PIVA>")
            If PivaP IsNot Nothing AndAlso PivaP.ToUpper = RecuperoStringa(TextBox46.Text.ToUpper, "<PIVA>", "</PIVA>") Then
                CheckBox10.Checked = True
                CheckBox10.ForeColor = Color.Blue
            Else
                CheckBox10.Checked = False
                CheckBox10.ForeColor = Color.Red
            End If

            Operazione = ""
            ' Maps the single-letter operation flag to its label; any other value leaves the label
            ' as just "Operazione".
            Select Case RecuperoStringa(TextBox46.Text.ToUpper, "<FLAGOPERAZIONE>", "</FLAGOPERAZIONE>")
                Case "I"
                    Operazione = "Primo Invio"
                Case "V"
                    Operazione = "Variazione"
                Case "R"
                    Operazione = "Rimborso"
                Case "C"
                    Operazione = "Cancellazione"
            End Select
            Label54.Text = "Operazione " & Operazione

        Else
            TextBox45.Text = ""
            TextBox46.Text = ""
            TextBox47.Text = ""

            CheckBox2.Text = "Codice Regione " & CodRegione
            CheckBox3.Text = "Codice ASL " & CodASL
            CheckBox8.Text = "Codice SSA " & CodSSA
            CheckBox10.Text = "P.Iva " & PivaP

            CheckBox2.ForeColor = Color.Red
            CheckBox3.ForeColor = Color.Red
            CheckBox8.ForeColor = Color.Red
            CheckBox10.ForeColor = Color.Red
            Label54.Text = "Operazione"

        End If
    End Sub

    Private Function ValidateXML(ByVal FilePath As String) As Boolean
        ' Reset first because the handler only appends to sErrori and can only turn bReturn to
        ' False.
        sErrori = "" : bReturn = True
        Try
            Dim xDoc As New System.Xml.XmlDocument
            ' With no resolver, external DTDs and entities referenced by the file are not fetched
            ' while loading.
            xDoc.XmlResolver = Nothing
            xDoc.Load(FilePath)
            ' The schema is attached after loading and checked by Validate. A missing schema.xsd
            ' or an unreadable file lands in the Catch and returns False without a message.
            xDoc.Schemas.Add("", Application.StartupPath & "\schema.xsd")
            Dim eventHandler As New System.Xml.Schema.ValidationEventHandler(AddressOf ValidationEventHandler)
            xDoc.Validate(eventHandler)
            If Not bReturn Then MsgBox(sErrori & ".::Convalida File::.", MsgBoxStyle.Critical)
            Return bReturn
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub ValidationEventHandler(ByVal sender As Object, ByVal e As System.Xml.Schema.ValidationEventArgs)
        Select Case e.Severity
            ' Warnings fail validation just as errors do; each message is appended with a blank
            ' line so the final message box lists them all.
            Case Xml.Schema.XmlSeverityType.Error : sErrori &= "Errore: " & e.Message & vbNewLine & vbNewLine : bReturn = False
            Case Xml.Schema.XmlSeverityType.Warning : sErrori &= "Avviso: " & e.Message & vbNewLine & vbNewLine : bReturn = False
        End Select
    End Sub

    ''' <summary>
    ''' Returns the trimmed text between the first occurrence of Inizio and the following fine, or
    ''' "" on any failure. A missing start tag makes IndexOf return -1, and Chars(-1) throws.
    ''' </summary>
    Public Function RecuperoStringa(Testo As String, Inizio As String, fine As String) As String
        Dim ii, Iniziopos, Testodoppio, PrimaStringa As Object
        Dim iDepth As Integer

        Try
            Testodoppio = Testo
            PrimaStringa = Inizio
            Iniziopos = Testodoppio.IndexOf(PrimaStringa)
            ii = ""
            ' Copies characters one at a time from the start tag until the accumulated text
            ' contains the end tag, for at most 50001 characters. Running off the end of Testo
            ' throws and gives "".
            For iDepth = 0 To 50000
                ii &= Testo.Chars(Iniziopos + iDepth)
                If ii.Contains(fine) Then
                    Exit For
                End If
            Next
            ' Example: "<PIVA> 123 </PIVA>" loses both tags and its surrounding spaces, giving
            ' "123". Only spaces are trimmed, not tabs or line breaks.
            ii = ii.Replace(Inizio, "").Replace(fine, "").TrimEnd(" ").TrimStart(" ")
            Return ii
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        If OSVersion <= 5 Then
            MsgBox("Questa Funzione Non è supportata da Windows XP !!!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' All four owner checks from Button19 must be ticked; sending is refused if the file's
        ' codes differ from this workstation's.
        If CheckBox2.Checked = False Or CheckBox3.Checked = False Or CheckBox8.Checked = False Or CheckBox10.Checked = False Then
            MsgBox("I dati del file xml non corrispondono ai dati proprietario di questa postazione!" & vbCrLf & "Impossibile Inoltrare il documento.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Principale.TextBoxDEMO holding "1" blocks every send.
        If Principale.TextBoxDEMO.Text = "1" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere all'invio.", MsgBoxStyle.Information)
            Exit Sub
        End If
        RichiediDPFXML(InviaDaXML)
    End Sub

    Private Sub ZipSystem(ByVal FileXML As String)
        ' The staging folder holds only the copy named file.xml, so the archive always carries the
        ' XML under that name whatever the source file was called.
        If Not IO.Directory.Exists(Application.StartupPath & "\SistemaSTzip\") Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaSTzip\")
        End If
        If IO.File.Exists(Application.StartupPath & "\SistemaSTzip\file.xml") Then
            IO.File.Delete(Application.StartupPath & "\SistemaSTzip\file.xml")
        End If
        ' Copy throws when the target exists, so the old copy is deleted first.
        IO.File.Copy(FileXML, Application.StartupPath & "\SistemaSTzip\file.xml")
        Dim startPath As String = Application.StartupPath & "\SistemaSTzip\"
        Dim zipPath As String = Application.StartupPath & "\SistemaTS\scontrinoXML.zip"
        ' ZipFile.CreateFromDirectory throws if the archive already exists, so the previous one is
        ' deleted. The SistemaTS folder itself is not created here and must already exist.
        If IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
            IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
        End If
        ' Zips every file in the staging folder; the archive read back by RichiediDPFXML is this
        ' one.
        System.IO.Compression.ZipFile.CreateFromDirectory(startPath, zipPath)

    End Sub


    ''' <summary>
    ''' Sends the XML file given (zipped, with the owner's data and the encrypted PIN) to the Sistema
    ''' TS, records the outcome (SistemaTSEsito, the file as FileAllegato) and the operation
    ''' (SistemaTSGestione, document "File XML"), then requests its PDF receipt, saved as
    ''' SistemaTS\Ric_protocol.pdf and opened. Returns the protocol, "" when the sending failed.
    ''' </summary>
    Private Function RichiediDPFXML(ByVal FileXML As String) As String
        Try
            ZipSystem(FileXML)
            ' The zip is read back from disk as the request body, so ZipSystem must finish first.
            ' The PIN goes encrypted through CifraPinCode and is never sent in clear.
            Dim richiesta As New WsScontrino730.inviaFileMtomRequest With {.nomeFileAllegato = "scontrinoXML.zip", .opzionale1 = "", .opzionale2 = "", .opzionale3 = "",
                .datiProprietario = New WsScontrino730.proprietario With {.cfProprietario = CodFiscP, .codiceAsl = CodASL, .codiceRegione = CodRegione, .codiceSSA = CodSSA},
                .documento = ReadAllBytes(Application.StartupPath & "\SistemaTS\scontrinoXML.zip"), .pincodeInvianteCifrato = CifraPinCode(PinCodeP)}
            ' Uses the endpoint configuration named InvioTelematicoSS730pMtomPort with the address
            ' held by Principale.EndPointInvio; the owner's username and password are attached as
            ' basic authentication.
            Dim invio As New WsScontrino730.InvioTelematicoSS730pMtomClient("InvioTelematicoSS730pMtomPort", Principale.EndPointInvio)
            invio.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
            Dim ricevuta As WsScontrino730.ricevutaInvio = invio.inviaFileMtom(richiesta).return
            ' The outcome box appears only for single sends; during a batch BackgroundWorker4 is
            ' busy and the result is reported through the grid instead.
            If Not BackgroundWorker4.IsBusy Then MsgBox("ESITO:" & ricevuta.codiceEsito & " " & ricevuta.descrizioneEsito & " IDERR. " & ricevuta.idErrore & vbCrLf & "DATA ACC. " & ricevuta.dataAccoglienza & " PROT." & ricevuta.protocollo, MsgBoxStyle.Information)
            ' An empty protocol means the service did not accept the file, so nothing is written
            ' to the database.
            If ricevuta.protocollo = "" Then Return ""
            Dim testo As String = ReadAllText(FileXML).ToUpper
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim comando As New OleDbCommand("INSERT INTO SistemaTSEsito (Protocollo,Descrizione,DataEsito,CodiceEsito,CodiceErrore,FileAllegato,CodER,DesER) VALUES (?,?,?,?,?,?,'','')", objConnection)
            ' OLE DB parameters are positional, so this array's order must match the six
            ' placeholders in the column list.
            For Each valore As Object In {ricevuta.protocollo, ricevuta.descrizioneEsito, Now, ricevuta.codiceEsito, ricevuta.idErrore, FileXML}
                comando.Parameters.AddWithValue("?", valore)
            Next
            comando.ExecuteNonQuery()
            ' Links the new operation row to the outcome just inserted by taking max(ID) of
            ' SistemaTSEsito, which assumes IDs grow and no other insert comes in between.
            comando = New OleDbCommand("INSERT INTO SistemaTSGestione (TipoDiOperazione,DataOperazione,CodiceFiscale,TipoDocumento,IDDocumento,PagAnticipato,IDEsito,DataPagamento) SELECT ?,?,'','File XML',0,'NO',max(ID),? FROM SistemaTSEsito", objConnection)
            comando.Parameters.AddWithValue("?", RecuperoStringa(testo, "<FLAGOPERAZIONE>", "</FLAGOPERAZIONE>"))
            comando.Parameters.AddWithValue("?", Now)
            comando.Parameters.AddWithValue("?", Today)
            comando.ExecuteNonQuery()
            objConnection.Close()
            ' The PDF receipt is skipped during a batch. In a single send, it is saved under
            ' SistemaTS and opened with the default viewer only when the download succeeds.
            If Not BackgroundWorker4.IsBusy AndAlso RichiediPDF(ricevuta.protocollo, Application.StartupPath & "\SistemaTS\Ric_" & ricevuta.protocollo & ".pdf") Then
                Try
                    Process.Start(Application.StartupPath & "\SistemaTS\Ric_" & ricevuta.protocollo & ".pdf")
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
            Return ricevuta.protocollo
        Catch ex As Exception
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If Not BackgroundWorker4.IsBusy Then MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try
    End Function

    ''' <summary>The PIN (or a code) encrypted with the public key of SanitelCF.cer (RSA, PKCS#1 v1.5), in base64.</summary>
    Private Function CifraPinCode(ByVal PinCodeInChiaro As String) As String
        ' The certificate is read from disk on each call, and its public key encrypts the trimmed
        ' PIN as ASCII bytes.
        Dim chiave As Security.Cryptography.RSACryptoServiceProvider = New Security.Cryptography.X509Certificates.X509Certificate2(Application.StartupPath & "\SanitelCF.cer").PublicKey.Key
        Return Convert.ToBase64String(chiave.Encrypt(System.Text.Encoding.ASCII.GetBytes(PinCodeInChiaro.Trim), False))
    End Function

    ''' <summary>The PDF receipt of a protocol (RicevutaPdf730) saved as the file given; False, with a message, when it is not available.</summary>
    Private Function RichiediPDF(ByVal Protocollo As String, ByVal FilePdf As String) As Boolean
        ' Streamed MTOM transfer with a send timeout of one minute thirty seconds; Transport mode
        ' requires an HTTPS address in Principale.EndPointPDF.
        Dim binding As New ServiceModel.BasicHttpBinding With {.TransferMode = ServiceModel.TransferMode.Streamed, .MessageEncoding = ServiceModel.WSMessageEncoding.Mtom, .SendTimeout = New TimeSpan(0, 1, 30)}
        binding.Security.Mode = ServiceModel.BasicHttpSecurityMode.Transport
        Try
            Dim ws As New WsRicevutaPdf730.RicevutaPdf730Client(binding, New ServiceModel.EndpointAddress(Principale.EndPointPDF))
            ws.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
            Dim risposta As WsRicevutaPdf730.datiOutput = ws.RicevutaPdf(New WsRicevutaPdf730.datiInput With {.pinCode = CifraPinCode(PinCodeP), .protocollo = Protocollo})
            ' A non-zero call outcome means no PDF is available, and the caller gets False after
            ' the warning.
            If risposta.esitoChiamata <> 0 Then
                MsgBox("Errore durante lo scaricamento del file!", MsgBoxStyle.Exclamation)
                Return False
            End If
            ' Overwrites any file already at FilePdf.
            WriteAllBytes(FilePdf, risposta.esitiPositivi.dettagliEsito.pdf)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Private Sub TextBox46_TextChanged(sender As Object, e As EventArgs) Handles TextBox46.TextChanged
        ' There is something to send only once a valid file is shown.
        Button20.Enabled = TextBox46.Text <> ""
    End Sub

    ''' <summary>The XML file at the path given, shown (in TextBox46, as on the first page) in the boxes of the page that asks.</summary>
    Private Sub MostraFile(ByVal FileXML As String, ByVal Xml As TextBox, ByVal Scontrino As TextBox)
        ' TextBox45 is set because MostraXMLdaFile and ConvertiXMLinScontrino both read the path
        ' from it, so the first page's boxes change too.
        TextBox45.Text = FileXML
        MostraXMLdaFile()
        Try
            ConvertiXMLinScontrino()
        Catch ex As Exception
            TextBox47.Text = "Documento Valido ma non riproducibile..."
        End Try
        Xml.Text = TextBox46.Text
        Scontrino.Text = TextBox47.Text
    End Sub

    ' ---------------------------------------------------------------- Invio Multiplo File XML

    Dim FileMultipli As New List(Of String())
    ''' <summary>
    ''' Count of files handled so far, raised by the worker after each file and read by Timer5 to
    ''' fill the grid and the progress bar.
    ''' </summary>
    Dim InviatiMultipli As Integer

    Private Sub Button60_Click(sender As Object, e As EventArgs) Handles Button60.Click
        FolderBrowserDialog2.ShowDialog()
        If Not Directory.Exists(FolderBrowserDialog2.SelectedPath) Then Exit Sub
        TextBox79.Text = FolderBrowserDialog2.SelectedPath
        DataGridView7.Rows.Clear()
        For Each FileXML As String In GetFiles(TextBox79.Text, "*.xml")
            ' Grid columns are number, file name, full path, result and one spare; later code
            ' relies on index 2 for the path and 3 for the result.
            DataGridView7.Rows.Add(DataGridView7.RowCount + 1, Path.GetFileName(FileXML), FileXML, "", "")
        Next
    End Sub

    Private Sub DataGridView7_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView7.CellClick, DataGridView7.CellContentClick
        If DataGridView7.CurrentRow Is Nothing Then Exit Sub
        MostraFile(DataGridView7.CurrentRow.Cells(2).Value, TextBox80, TextBox81)
        Dim testo As String = TextBox80.Text.ToUpper
        ' Each entry holds a check box, its caption, the XML tag and the owner value to match.
        ' They are used by late binding, and the match is an exact upper-case comparison as on the
        ' first page.
        For Each Dato As Object() In {New Object() {CheckBox36, "Codice Regione", "CODICEREGIONE", CodRegione}, New Object() {CheckBox37, "Codice ASL", "CODICEASL", CodASL},
                                     New Object() {CheckBox38, "Codice SSA", "CODICESSA", CodSSA}, New Object() {CheckBox39, "P.Iva", "PIVA", PivaP}}
            Dim Valore As String = RecuperoStringa(testo, "<" & Dato(2) & ">", "</" & Dato(2) & ">")
            Dato(0).Text = Dato(1) & " " & Valore
            Dato(0).Checked = Dato(3) IsNot Nothing AndAlso Dato(3).ToUpper = Valore
            Dato(0).ForeColor = If(Dato(0).Checked, Color.Blue, Color.Red)
        Next
        ' Shows the raw flag letter, not the label Button19 uses.
        Label102.Text = "Operazione " & RecuperoStringa(testo, "<FLAGOPERAZIONE>", "</FLAGOPERAZIONE>")
    End Sub

    Private Sub Button61_Click(sender As Object, e As EventArgs) Handles Button61.Click
        If OSVersion <= 5 Then
            MsgBox("Questa Funzione Non è supportata da Windows XP !!!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Principale.TextBoxDEMO.Text = "1" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere all'invio.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' A second click while a batch is running does nothing, so FileMultipli is never rebuilt
        ' under the worker.
        If DataGridView7.RowCount = 0 Or BackgroundWorker4.IsBusy Then Exit Sub
        FileMultipli.Clear()
        For Each Riga As DataGridViewRow In DataGridView7.Rows
            ' The paths are copied out of the grid before the worker starts, because the worker
            ' thread must not read the grid.
            FileMultipli.Add({Riga.Cells(2).Value, ""})
        Next
        InviatiMultipli = 0
        ProgressBar6.Maximum = FileMultipli.Count
        BackgroundWorker4.RunWorkerAsync()
        Timer5.Start()
    End Sub

    Private Sub BackgroundWorker4_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        ' Each file that passes the schema is sent; its protocol, or why it was not sent, is kept
        ' for the list (Timer5 shows it).
        For Each FileXML As String() In FileMultipli
            ' Each file is validated again here, independently of what was shown when it was
            ' clicked in the grid.
            If Not ValidateXML(FileXML(0)) Then
                FileXML(1) = "File XML non valido"
            Else
                FileXML(1) = RichiediDPFXML(FileXML(0))
                ' RichiediDPFXML gives "" both when the service returns no protocol and on any
                ' exception.
                If FileXML(1) = "" Then FileXML(1) = "Non inviato"
            End If
            InviatiMultipli += 1
        Next
    End Sub

    Private Sub Timer5_Tick(sender As Object, e As EventArgs) Handles Timer5.Tick
        ProgressBar6.Value = InviatiMultipli
        ' Only rows already handled are filled. Math.Min keeps the index inside the grid if it has
        ' fewer rows than files.
        For i As Integer = 0 To Math.Min(InviatiMultipli, DataGridView7.RowCount) - 1
            DataGridView7.Item(3, i).Value = FileMultipli(i)(1)
        Next
        ' The timer stops itself once the worker has finished, after the last refresh above has
        ' written every result.
        If Not BackgroundWorker4.IsBusy Then
            Timer5.Stop()
            MsgBox("Invio completato: " & InviatiMultipli & " file.", MsgBoxStyle.Information)
        End If
    End Sub

    ' ---------------------------------------------------------------- Gestione Operazioni da File XML

    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        ' The operations sent from XML files, of the kinds ticked, in the period chosen.
        Dim Tipi As New List(Of String)
        ' The quoted letters are fixed constants joined into the SQL IN list; ticking none clears
        ' the grid and runs no query.
        For Each Tipo As Object() In {New Object() {CheckBox12, "'I'"}, New Object() {CheckBox13, "'V'"}, New Object() {CheckBox15, "'C'"}, New Object() {CheckBox16, "'R'"}}
            If Tipo(0).Checked Then Tipi.Add(Tipo(1))
        Next
        DataGridView4.Rows.Clear()
        If Tipi.Count = 0 Then Exit Sub
        ' Single-day mode searches that date up to, but not including, the next day. Year mode
        ' searches from 1 January of the chosen year up to, not including, 1 January of the next
        ' year. RadioButton19 widens it to every date.
        Dim Dal As Date = If(RadioButton17.Checked, DateTimePicker5.Value.Date, New Date(NumericUpDown5.Value, 1, 1))
        Dim Al As Date = If(RadioButton17.Checked, Dal.AddDays(1), Dal.AddYears(1))
        If RadioButton19.Checked Then Dal = Date.MinValue : Al = Date.MaxValue
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim comando As New OleDbCommand("SELECT G.ID,G.DataOperazione,E.Protocollo,G.TipoDiOperazione,E.FileAllegato,E.Descrizione FROM SistemaTSGestione G INNER JOIN SistemaTSEsito E ON E.ID=G.IDEsito WHERE G.TipoDocumento='File XML' AND G.TipoDiOperazione IN (" & String.Join(",", Tipi) & ") AND G.DataOperazione>=? AND G.DataOperazione<? ORDER BY G.ID", objConnection)
        comando.Parameters.AddWithValue("?", Dal)
        comando.Parameters.AddWithValue("?", Al)
        Dim lettore As OleDbDataReader = comando.ExecuteReader
        Do While lettore.Read
            ' InStr finds the flag in "IVRC" and Choose picks the label: "R" gives 3 and
            ' "Rimborso". A letter not in the string gives 0 and an empty cell, while an empty
            ' flag gives 1, "Primo Invio".
            DataGridView4.Rows.Add(lettore(0), lettore(1), lettore(2), Choose(InStr("IVRC", lettore(3).ToString), "Primo Invio", "Variazione", "Rimborso", "Cancellazione"), lettore(4), lettore(5), "")
        Loop
        lettore.Close()
        objConnection.Close()
    End Sub

    Private Sub DataGridView4_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellClick, DataGridView4.CellContentClick
        If DataGridView4.CurrentRow Is Nothing Then Exit Sub
        ' The error boxes are cleared so details from a previously selected protocol are not shown
        ' next to this one.
        TextBox59.Text = ""
        TextBox60.Text = ""
        ' The file is shown only if it still exists at the path recorded when it was sent.
        If File.Exists(DataGridView4.CurrentRow.Cells(4).Value) Then MostraFile(DataGridView4.CurrentRow.Cells(4).Value, TextBox49, TextBox48)
    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        If DataGridView4.CurrentRow Is Nothing Then Exit Sub
        ' Saved as Ric_<protocol>.pdf in SistemaTS, the same name RichiediDPFXML uses, so it
        ' overwrites a receipt already downloaded.
        Dim FilePdf As String = Application.StartupPath & "\SistemaTS\Ric_" & DataGridView4.CurrentRow.Cells(2).Value & ".pdf"
        If RichiediPDF(DataGridView4.CurrentRow.Cells(2).Value, FilePdf) Then
            Try
                Process.Start(FilePdf)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        ' The error details (DettaglioErrori730) of the selected protocol: the outcome, and the
        ' rows of its CSV.
        If DataGridView4.CurrentRow Is Nothing Then Exit Sub
        Dim Protocollo As String = DataGridView4.CurrentRow.Cells(2).Value
        Try
            Dim ws As New WsDettaglioErrori.DettaglioErrori730Client("DettaglioErrori730Port", Principale.EndPointDettaglioErrori)
            ws.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
            Dim richiesta As New WsDettaglioErrori.DettaglioErroriRequest With {.DatiInputRichiesta = New WsDettaglioErrori.datiInput With {.pinCode = CifraPinCode(PinCodeP), .protocollo = Protocollo}}
            Dim risposta As WsDettaglioErrori.datiOutput = ws.WsDettaglioErrori_DettaglioErrori730_DettaglioErrori(richiesta).DatiOutputRichiesta
            ' A non-zero outcome shows only the first negative result's code and description.
            If risposta.esitoChiamata <> 0 Then
                TextBox60.Text = risposta.esitiNegativi(0).codice
                TextBox59.Text = risposta.esitiNegativi(0).descrizione
                Exit Sub
            End If
            ' The CSV arrives zipped; only the first entry of the archive is read.
            Using zip As New Compression.ZipArchive(New MemoryStream(risposta.esitiPositivi.dettagliEsito.csv))
                Using lettore As New StreamReader(zip.Entries(0).Open())
                    Dim Righe As String() = lettore.ReadToEnd.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    ' The first line is the header and empty lines are dropped, so a CSV of four
                    ' non-empty lines reports "3 Errori".
                    TextBox60.Text = If(Righe.Length > 1, (Righe.Length - 1) & " Errori", "Nessun Errore")
                    TextBox59.Text = String.Join(vbCrLf, Righe.Skip(1))
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button67_Click(sender As Object, e As EventArgs) Handles Button67.Click
        If DataGridView4.RowCount = 0 Then
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        FolderBrowserDialog1.ShowDialog()
        If Not Directory.Exists(FolderBrowserDialog1.SelectedPath) Then Exit Sub
        ProgressBar7.Maximum = DataGridView4.RowCount
        ProgressBar7.Value = 0
        Dim Pronti As Integer = 0
        For Each Riga As DataGridViewRow In DataGridView4.Rows
            ' Every row is requested in turn on the UI thread. A failed one shows RichiediPDF's
            ' message box and is counted as not ready.
            If RichiediPDF(Riga.Cells(2).Value, FolderBrowserDialog1.SelectedPath & "\Esito_" & Riga.Cells(2).Value & ".pdf") Then Pronti += 1
            ProgressBar7.Value += 1
        Next
        MsgBox("Operazione completata! PDF pronti:" & Pronti & " - NON pronti:" & (DataGridView4.RowCount - Pronti), MsgBoxStyle.Information)
        ProgressBar7.Value = 0
    End Sub

    Private Sub Button70_Click(sender As Object, e As EventArgs) Handles Button70.Click
        ' The files of the folder with the protocol each got, as a text file.
        If DataGridView7.RowCount = 0 Then
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        FolderBrowserDialog3.ShowDialog()
        If Not Directory.Exists(FolderBrowserDialog3.SelectedPath) Then Exit Sub
        Dim Testo As String = "File" & vbTab & "Protocollo" & vbNewLine
        For Each Riga As DataGridViewRow In DataGridView7.Rows
            ' Writes one tab-separated line per row, with the file name and the result column the
            ' batch filled in; rows never sent have an empty result.
            Testo &= Riga.Cells(1).Value & vbTab & Riga.Cells(3).Value & vbNewLine
        Next
        ' The timestamp down to the second in the name keeps separate exports from overwriting
        ' each other.
        WriteAllText(FolderBrowserDialog3.SelectedPath & "\InvioMultiploXML_" & Now.ToString("yyyyMMdd_HHmmss") & ".txt", Testo)
        MsgBox("File Creato.", MsgBoxStyle.Information)
    End Sub
End Class
