Imports System.IO.File, System.Globalization, System.Math, System.Data.OleDb, System.IO, System.IO.Directory
Imports MySql.Data.MySqlClient
Partial Public Class SistemaTSXML
    Inherits System.Windows.Forms.Form

    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim InviaDaXML As String = ""

    Dim UsernameP, PasswordP, PinCodeP As String, CodRegione, CodASL, CodSSA, CodFiscP, PivaP As String
    Dim RagSociale, Indirizzo, Nciv, CAP, Comune, Provincia, Telefono, RegMinSanITCA As String, Operazione As String
    Dim bReturn As Boolean, sErrori As String
    Dim OSVersion As Integer

    ''' <summary>
    ''' If the owner table is empty, the connection is closed, the user is prompted, and the owner
    ''' data form opens only when TextBoxiAccount is "0". Any runtime error is shown and appended to
    ''' Error.log in the startup folder.
    ''' </summary>
    Private Sub CaricaDatiProprietario()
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
        Conta = CInt(RsTipo.Item(0))
        RsTipo.Close()
        If Conta = 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS.")
            If Principale.TextBoxiAccount.Text = "0" Then
                ' Closing first discards any open default instance, so the form reopens fresh as
                ' an MDI child.
                SistemaTSdati.Close()
                SistemaTSdati.MdiParent = Me
                SistemaTSdati.Show()
            End If
        Else
            RiempiDatiPropietario()
        End If
Fine:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrLogName = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(ErrLogName,
                                  DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub
    ''' <summary>
    ''' Takes the row with the highest ID from each table. Columns are read by position, so the
    ''' table column order must match. In SistemaTSdati, columns 1 to 8 are fiscal code, VAT,
    ''' region, ASL, SSA, username, password and PIN.
    ''' </summary>
    Private Sub RiempiDatiPropietario()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim sSelect = "SELECT * FROM SistemaTSdati Order By ID Desc"
            Dim cmd0 As OleDbCommand = New OleDbCommand(sSelect, objConnection)
            Dim Rs0 As OleDbDataReader = cmd0.ExecuteReader()
            ' The Read result is not checked. An empty table makes Item throw, the error is
            ' caught, and the fields keep their earlier values.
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
        If Conta > 0 Then
            Try
                sSelect0 = "SELECT * FROM DatiFatture Order By ID Desc"
                Dim cmd1 As OleDbCommand = New OleDbCommand(sSelect0, objConnection)
                Dim Rs1 As OleDbDataReader = cmd1.ExecuteReader()
                Rs1.Read()
                ' Empty provider columns do not overwrite values already held.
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

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub MostraXMLdaFile()
        ' Keeps the raw text. Tag lookups elsewhere work on upper-cased copies of it.
        TextBox46.Text = ReadAllText(TextBox45.Text)
    End Sub

    Private Sub ConvertiXMLinScontrino()
        Dim Totalescontrino, CodFisc, Lrg As String, CostoSpesa As Double = 0.0, a, NumRighe, S, Spazi1, Spazi2, Spazi3, Spazi4, MetaRiga As Integer, testopre As String
        testopre = ""
        Totalescontrino = ""
        Lrg = ""
        MetaRiga = 22
        TextBox47.Text = ""
        testopre = vbCrLf
        Spazi1 = RagSociale.Length
        ' Centres the line on column 22 by padding with spaces. A 10-character text gets 22 - 5 =
        ' 17 spaces. Text longer than 44 characters gets no padding.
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
        ' The citizen code is read from the original-case text, so the tag must be written exactly
        ' as cfCittadino.
        CodFisc = DECrittografa(RecuperoStringa(TextBox46.Text, "<cfCittadino>", "</cfCittadino>"))
        testopre = testopre & "-------------------------------------------" & vbCrLf
        testopre = testopre & "          C. F. " & CodFisc & vbCrLf
        testopre = testopre & "-------------------------------------------" & vbCrLf
        testopre = testopre & vbCrLf
        testopre = testopre & "                                       EURO" & vbCrLf
        ' Each item is found by re-reading the whole file from disk, once per call. A line holding
        ' two voceSpesa tags counts as one item.
        NumRighe = ContaRigheScontrino(TextBox45.Text)
        For a = 0 To NumRighe - 1
            testopre = testopre & " Q.tà 1      Tipo Spesa (" & RicavaTipoSpesa(TextBox45.Text, a) & ")" & vbCrLf
            ' Pads amounts to a 7-character column so they line up under EURO. For example,
            ' "12.50" has 5 characters and gets two leading spaces.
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
            ' The dot is swapped for a comma before the late-bound conversion to Double. That
            ' conversion reads the comma as a decimal point only under a culture that uses one,
            ' such as Italian. For example, "12.50" becomes "12,50", which becomes 12.5.
            CostoSpesa += RicavaCostoSpesa(TextBox45.Text, a).Replace(".", ",") * 1
        Next
        testopre = testopre & "-------------------------------------------" & vbCrLf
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
        testopre = testopre & " Data " & RecuperoStringa(TextBox46.Text.ToUpper, "<DATAEMISSIONE>", "</DATAEMISSIONE>") & vbCrLf
        testopre = testopre & vbCrLf
        testopre = testopre & " Scontrino n° " & RecuperoStringa(TextBox46.Text.ToUpper, "<NUMDOCUMENTO>", "</NUMDOCUMENTO>") & vbCrLf
        testopre = testopre & " Cassa : " & RecuperoStringa(TextBox46.Text.ToUpper, "<DISPOSITIVO>", "</DISPOSITIVO>") & vbCrLf
        testopre = testopre & vbCrLf
        testopre = testopre & "           Grazie e arrivederci"
        TextBox47.Text = testopre
    End Sub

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
    ''' Reads the file line by line and assumes one element per line. The tipoSpesa line must come
    ''' right after the line holding the (ii+1)-th voceSpesa. ii is zero-based. The function returns
    ''' "(AD)" when the file has fewer items.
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
    ''' Same layout rule as RicavaTipoSpesa, but the importo line is two lines after voceSpesa.
    ''' There is no return type, so the result is an Object and callers use it late-bound. A missing
    ''' item returns four spaces.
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
    ''' Reads the key from SanitelCF.cer in the startup folder and decrypts Base64 text using OAEP
    ''' padding. Any exception returns the privacy placeholder, so the receipt still builds.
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
        OpenFileDialog2.Filter = "XML Files (*.xml)|*.xml"
        OpenFileDialog2.ShowDialog()
        If File.Exists(OpenFileDialog2.FileName) Then
            ' Schema validation comes before anything is displayed. An invalid file clears the
            ' path and leaves the preview and checks unchanged.
            If ValidateXML(OpenFileDialog2.FileName) = False Then
                MsgBox("File XML non valido!", MsgBoxStyle.Exclamation)
                TextBox45.Text = ""
                Exit Sub
            End If
            TextBox45.Text = OpenFileDialog2.FileName
            MostraXMLdaFile()
            Dim Operazione As String
            ' Any failure while building the preview, such as provider fields never loaded and
            ' still Nothing, shows a fallback text. The code checks below still run after it.
            Try
                ConvertiXMLinScontrino()
            Catch ex As Exception
                TextBox47.Text = "Documento Valido ma non riproducibile..."
            End Try
            CheckBox2.Text = "Codice Regione " & RecuperoStringa(TextBox46.Text.ToUpper, "<CODICEREGIONE>", "</CODICEREGIONE>")
            ' The stored code is upper-cased because the extracted value comes from upper-cased
            ' text.
            If CodRegione.ToUpper = RecuperoStringa(TextBox46.Text.ToUpper, "<CODICEREGIONE>", "</CODICEREGIONE>") Then
                CheckBox2.Checked = True
                CheckBox2.ForeColor = Color.Blue
            Else
                CheckBox2.Checked = False
                CheckBox2.ForeColor = Color.Red
            End If

            CheckBox3.Text = "Codice ASL " & RecuperoStringa(TextBox46.Text.ToUpper, "<CODICEASL>", "</CODICEASL>")
            If CodASL.ToUpper = RecuperoStringa(TextBox46.Text.ToUpper, "<CODICEASL>", "</CODICEASL>") Then
                CheckBox3.Checked = True
                CheckBox3.ForeColor = Color.Blue
            Else
                CheckBox3.Checked = False
                CheckBox3.ForeColor = Color.Red
            End If

            CheckBox8.Text = "Codice SSA " & RecuperoStringa(TextBox46.Text.ToUpper, "<CODICESSA>", "</CODICESSA>")
            If CodSSA.ToUpper = RecuperoStringa(TextBox46.Text.ToUpper, "<CODICESSA>", "</CODICESSA>") Then
                CheckBox8.Checked = True
                CheckBox8.ForeColor = Color.Blue
            Else
                CheckBox8.Checked = False
                CheckBox8.ForeColor = Color.Red
            End If

            CheckBox10.Text = "P.Iva " & RecuperoStringa(TextBox46.Text.ToUpper, "<PIVA>", "</PIVA>")
            If PivaP.ToUpper = RecuperoStringa(TextBox46.Text.ToUpper, "<PIVA>", "</PIVA>") Then
                CheckBox10.Checked = True
                CheckBox10.ForeColor = Color.Blue
            Else
                CheckBox10.Checked = False
                CheckBox10.ForeColor = Color.Red
            End If

            Operazione = ""
            ' Flags other than I, V, R and C leave the operation label blank.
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

    ''' <summary>
    ''' bReturn and sErrori are form fields filled by ValidationEventHandler, so they must be reset
    ''' before each run. If loading the file or the schema throws, the function returns False with
    ''' no message.
    ''' </summary>
    Private Function ValidateXML(ByVal FilePath As String) As Boolean
        sErrori = "" : bReturn = True
        Try
            Dim xDoc As New System.Xml.XmlDocument
            ' With no resolver, external DTDs and entities referenced by the file are not fetched.
            xDoc.XmlResolver = Nothing
            xDoc.Load(FilePath)
            ' An empty namespace means the schema applies to elements with no namespace.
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
            ' Warnings fail validation as well as errors. Messages pile up, separated by blank
            ' lines.
            Case Xml.Schema.XmlSeverityType.Error : sErrori &= "Errore: " & e.Message & vbNewLine & vbNewLine : bReturn = False
            Case Xml.Schema.XmlSeverityType.Warning : sErrori &= "Avviso: " & e.Message & vbNewLine & vbNewLine : bReturn = False
        End Select
    End Sub

    ''' <summary>
    ''' Returns the text between the first occurrence of Inizio and the next occurrence of fine,
    ''' trimmed of spaces. The match is case sensitive, so callers pass upper-cased text with
    ''' upper-cased tags. If Inizio is missing, IndexOf gives -1 and Chars throws; if the text ends
    ''' before fine, Chars also throws. Both cases return "".
    ''' </summary>
    Public Function RecuperoStringa(Testo As String, Inizio As String, fine As String) As String
        Dim ii, Iniziopos, Testodoppio, PrimaStringa As Object
        Dim iDepth As Integer

        Try
            Testodoppio = Testo
            PrimaStringa = Inizio
            Iniziopos = Testodoppio.IndexOf(PrimaStringa)
            ii = ""
            ' The scan adds one character at a time and stops when the built string contains fine.
            ' It gives up after 50001 characters from the start tag.
            For iDepth = 0 To 50000
                ii &= Testo.Chars(Iniziopos + iDepth)
                If ii.Contains(fine) Then
                    Exit For
                End If
            Next
            ' Only spaces are trimmed, so tabs and line breaks inside the element stay in the
            ' result.
            ii = ii.Replace(Inizio, "").Replace(fine, "").TrimEnd(" ").TrimStart(" ")
            Return ii
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        ' Major version 5 and below, which covers Windows XP and earlier, is refused.
        If OSVersion <= 5 Then
            MsgBox("Questa Funzione Non è supportata da Windows XP !!!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Sending needs all four codes to match. The Checked states are set when a file is loaded
        ' in Button19_Click.
        If CheckBox2.Checked = False Or CheckBox3.Checked = False Or CheckBox8.Checked = False Or CheckBox10.Checked = False Then
            MsgBox("I dati del file xml non corrispondono ai dati proprietario di questa postazione!" & vbCrLf & "Impossibile Inoltrare il documento.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Principale.TextBoxDEMO.Text = "1" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere all'invio.", MsgBoxStyle.Information)
            Exit Sub
        End If
        RichiediDPFXML(InviaDaXML)
    End Sub

    ''' <summary>
    ''' Copies the chosen XML to a fixed name in a staging folder, then zips the whole folder. Any
    ''' other file left in SistemaSTzip ends up in the archive too.
    ''' </summary>
    Private Sub ZipSystem(ByVal FileXML As String)
        If Not IO.Directory.Exists(Application.StartupPath & "\SistemaSTzip\") Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaSTzip\")
        End If
        If IO.File.Exists(Application.StartupPath & "\SistemaSTzip\file.xml") Then
            IO.File.Delete(Application.StartupPath & "\SistemaSTzip\file.xml")
        End If
        IO.File.Copy(FileXML, Application.StartupPath & "\SistemaSTzip\file.xml")
        Dim startPath As String = Application.StartupPath & "\SistemaSTzip\"
        Dim zipPath As String = Application.StartupPath & "\SistemaTS\scontrinoXML.zip"
        ' CreateFromDirectory throws if the zip already exists, so the old one is deleted first.
        ' The SistemaTS folder is not created here.
        If IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
            IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
        End If
        System.IO.Compression.ZipFile.CreateFromDirectory(startPath, zipPath)

    End Sub


    Private Sub RichiediDPFXML(ByVal FileXML As String)
    End Sub
End Class
