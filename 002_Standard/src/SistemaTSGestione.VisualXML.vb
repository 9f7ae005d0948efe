' Builds two previews from the document loaded on the form: the Sistema TS XML in TextBox27 and a
' printed-style receipt in TextBox10. It also lists a year's documents with their last Sistema TS
' operation and loads the chosen one into the fields and the detail grid. On Shown, the year list
' is filled, which leads to RiempiLista. Picking a row runs SelezionaDaLista, which fills the text
' boxes, date pickers and DataGridView2 that VisualXML and VisualScontrino then read. Each
' database method opens objConnection only if it is closed and closes it before returning.
' PrimaApertura is held at 0 while fields are loaded.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Web.HttpUtility
Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Rebuilds the shared TestoXML field from nothing on every call, one element per line. Field
    ''' values are concatenated in as they stand, so the result depends on the selection fields and
    ''' owner fields already being filled.
    ''' </summary>
    Private Sub VisualXML() 'CREO XML
        Dim Ora As String = ""
        Dim Min As String = ""
        ' The preview is emptied first and only refilled at the end with the complete document.
        TextBox27.Text = ""
        ' One tab per nesting level. Each element's indent is riga repeated once for every open
        ' parent.
        Dim riga As String = vbTab
        TestoXML = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbNewLine
        TestoXML = TestoXML & "<precompilata xsi:noNamespaceSchemaLocation=""730_precompilata.xsd"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & vbNewLine
        TestoXML = TestoXML & riga & "<opzionale1>" & opzionale1 & "</opzionale1>" & vbNewLine
        TestoXML = TestoXML & riga & "<opzionale2>" & opzionale2 & "</opzionale2>" & vbNewLine
        TestoXML = TestoXML & riga & "<opzionale3>" & opzionale3 & "</opzionale3>" & vbNewLine
        TestoXML = TestoXML & riga & "<proprietario>" & vbNewLine
        TestoXML = TestoXML & riga & riga + "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbNewLine
        TestoXML = TestoXML & riga & riga + "<codiceAsl>" & CodASL & "</codiceAsl>" & vbNewLine
        TestoXML = TestoXML & riga & riga + "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbNewLine
        ' The owner's fiscal code goes through Crittografa, so the plain value from SistemaTSdati
        ' never appears in the XML.
        TestoXML = TestoXML & riga & riga + "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & vbNewLine
        TestoXML = TestoXML & riga & "</proprietario>" & vbNewLine
        TestoXML = TestoXML & riga & "<documentoSpesa>" & vbNewLine
        TestoXML = TestoXML & riga & riga & "<idSpesa>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga + "<pIva>" & PivaP & "</pIva>" & vbNewLine
        ' Ora and Min hold the leading zero for month and day, so month 3 and day 5 give "-03-05".
        ' Values of 10 or more get no padding.
        If DateTimePicker1.Value.Month < 10 Then
            Ora = "0"
        Else
            Ora = ""
        End If
        If DateTimePicker1.Value.Day < 10 Then
            Min = "0"
        Else
            Min = ""
        End If
        TestoXML = TestoXML & riga & riga & riga + "<dataEmissione>" & DateTimePicker1.Value.Year & "-" & Ora & DateTimePicker1.Value.Month & "-" & Min & DateTimePicker1.Value.Day & "</dataEmissione>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga + "<numDocumentoFiscale>" & vbNewLine
        ' dispositivo is the cash register in TextBox21 and numDocumento is the receipt number in
        ' TextBox23, the grid columns 8 and 6 that SelezionaDaLista copies there.
        TestoXML = TestoXML & riga & riga & riga & riga + "<dispositivo>" & TextBox21.Text & "</dispositivo>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga & riga + "<numDocumento>" & TextBox23.Text & "</numDocumento>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga + "</numDocumentoFiscale>" & vbNewLine
        TestoXML = TestoXML & riga & riga + "</idSpesa>" & vbNewLine
        ' The idRimborso block is written only for operation R. It points to the original receipt
        ' in TextBox12, TextBox14 and TextBox13, and TextBox12 goes in as typed, without the date
        ' formatting used for dataEmissione.
        If Operazione = "R" Then
            TestoXML = TestoXML & riga & riga + "<idRimborso>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga + "<pIva>" & PivaP & "</pIva>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga + "<dataEmissione>" & TextBox12.Text & "</dataEmissione>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga + "<numDocumentoFiscale>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga & riga + "<dispositivo>" & TextBox14.Text & "</dispositivo>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga & riga + "<numDocumento>" & TextBox13.Text & "</numDocumento>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga + "</numDocumentoFiscale>" & vbNewLine
            TestoXML = TestoXML & riga & riga + "</idRimborso>" & vbNewLine
        End If
        ' The same padding as dataEmissione, reused for the payment date. With a month of 11 and a
        ' day of 4, the result ends in "-11-04".
        If DateTimePicker2.Value.Month < 10 Then
            Ora = "0"
        Else
            Ora = ""
        End If
        If DateTimePicker2.Value.Day < 10 Then
            Min = "0"
        Else
            Min = ""
        End If
        TestoXML = TestoXML & riga & riga + "<dataPagamento>" & DateTimePicker2.Value.Year & "-" & Ora & DateTimePicker2.Value.Month & "-" & Min & DateTimePicker2.Value.Day & "</dataPagamento>" & vbNewLine
        ' The flag element is left out entirely when the box is unchecked, rather than written as
        ' 0.
        If CheckBox9.Checked = True Then
            TestoXML = TestoXML & riga & riga & "<flagPagamentoAnticipato>1</flagPagamentoAnticipato>" & vbNewLine
        End If
        ' Operazione is written unchanged, so its single-letter code is what the receiver gets as
        ' the operation type.
        TestoXML = TestoXML & riga & riga + "<flagOperazione>" & Operazione & "</flagOperazione>" & vbNewLine
        ' The patient's fiscal code is also passed through Crittografa before it is written.
        TestoXML = TestoXML & riga & riga + "<cfCittadino>" & Crittografa(TextBox20.Text) & "</cfCittadino>" & vbNewLine
        ' Walks the detail grid. It reads column 2 as the quantity, column 3 as the amount and
        ' column 4 as the expense type.
        For r As Integer = 0 To DataGridView2.RowCount - 1
            ' Each grid row is written once per unit in column 2, and every copy carries the
            ' column 3 amount. A quantity of 3 gives three identical voceSpesa blocks, and a
            ' quantity of 0 gives none.
            For y As Integer = 0 To DataGridView2(2, r).Value - 1
                TestoXML = TestoXML & riga & riga & "<voceSpesa>" & vbNewLine
                ' A null cell makes ToString throw, so the Try falls back to type AA, as it does
                ' when the cell is blank after removing doubled spaces.
                Try
                    If DataGridView2(4, r).Value.ToString.Replace("  ", "") <> "" Then
                        TestoXML = TestoXML & riga & riga & riga + "<tipoSpesa>" & DataGridView2(4, r).Value & "</tipoSpesa>" & vbNewLine
                    Else
                        TestoXML = TestoXML & riga & riga & riga + "<tipoSpesa>AA</tipoSpesa>" & vbNewLine
                    End If
                Catch ex As Exception
                    TestoXML = TestoXML & riga & riga & riga + "<tipoSpesa>AA</tipoSpesa>" & vbNewLine
                End Try
                ' Only TK and SR get a flagTipoSpesa: 1 for TK and 2 for SR. Other types have no
                ' flag element.
                If DataGridView2(4, r).Value = "TK" Or DataGridView2(4, r).Value = "SR" Then
                    If DataGridView2(4, r).Value = "TK" Then
                        TestoXML = TestoXML & riga & riga & riga + "<flagTipoSpesa>1</flagTipoSpesa>" & vbNewLine
                    Else
                        TestoXML = TestoXML & riga & riga & riga + "<flagTipoSpesa>2</flagTipoSpesa>" & vbNewLine
                    End If
                End If
                ' The XML needs a point as the decimal separator, so "12,50" from the grid becomes
                ' "12.50".
                TestoXML = TestoXML & riga & riga & riga + "<importo>" & DataGridView2(3, r).Value.ToString.Replace(",", ".") & "</importo>" & vbNewLine
                TestoXML = TestoXML & riga & riga & "</voceSpesa>" & vbNewLine
            Next
        Next
        TestoXML = TestoXML & riga & "</documentoSpesa>" & vbNewLine
        TestoXML = TestoXML & "</precompilata>"
        TextBox27.Text = TestoXML
    End Sub

    ''' <summary>
    ''' Lays out a receipt as text in TextBox10 from the owner fields, the patient's code in
    ''' TextBox20 and the lines in DataGridView2. Each header line is centred on a width of about 44
    ''' characters by putting 22 minus half its length in spaces in front of it. For example, a
    ''' 15-character name gives 22 - 7.5 = 14.5, and CInt rounds that to the even 14. A line longer
    ''' than 44 gives a count below zero, so the loop runs no times and the line starts at the
    ''' margin.
    ''' </summary>
    Private Sub VisualScontrino()
        Dim f As Double = 0
        Dim Spazi As String = ""
        Dim Spazi1 As String = ""
        Dim Carattere As String = ""
        Dim NumMaxCaratteri As Integer = 22
        Dim Differenza As Integer = 0
        Dim sPariDispari As Integer = 0
        TextBox10.Text = ""
        ' Spazi1 accumulates the whole receipt and starts with a line break, so the text opens
        ' with an empty line.
        Spazi1 = Chr(13) & Chr(10)
        Differenza = RagSociale.Length
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))

        ' i1, i2 and i3 are only loop counters for the padding. Reusing one of them across blocks
        ' has no effect on the result.
        Dim i1, i2, i3 As Integer
        For i1 = 0 To sPariDispari - 1
            Spazi1 = Spazi1 & " "
        Next i1
        Spazi1 = Spazi1 & RagSociale & Chr(13) & Chr(10)

        Differenza = ((Indirizzo & " N°" & Nciv).Length)
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))
        For i1 = 0 To sPariDispari - 1
            Spazi1 = Spazi1 & " "
        Next i1
        Spazi1 = Spazi1 & Indirizzo & " N°" & Nciv & Chr(13) & Chr(10)

        Differenza = (CAP & " " & Comune & " " & Provincia).Length
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))
        For i2 = 0 To sPariDispari - 1
            Spazi1 = Spazi1 & " "
        Next i2
        Spazi1 = Spazi1 & CAP & " " & Comune & " " & Provincia & Chr(13) & Chr(10)

        Differenza = ("P.IVA " & PivaP).Length
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))
        For i3 = 0 To sPariDispari - 1
            Spazi1 = Spazi1 & " "
        Next i3
        Spazi1 = Spazi1 & "P.IVA " & PivaP & Chr(13) & Chr(10)

        Differenza = ("C.F. " & CodFiscP).Length
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))
        For i3 = 0 To sPariDispari - 1
            Spazi1 = Spazi1 & " "
        Next i3
        Spazi1 = Spazi1 & "C.F. " & CodFiscP & Chr(13) & Chr(10)

        Differenza = ("Telefono " & Telefono).Length
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))
        For i3 = 0 To sPariDispari - 1
            Spazi1 = Spazi1 & " "
        Next i3
        Spazi1 = Spazi1 & "Telefono " & Telefono & Chr(13) & Chr(10)

        Differenza = ("Reg. Min. San. ITCA-" & RegMinSanITCA).Length
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))
        For i3 = 0 To sPariDispari - 1
            Spazi1 = Spazi1 & " "
        Next i3
        Spazi1 = Spazi1 & "Reg. Min. San. ITCA-" & RegMinSanITCA & Chr(13) & Chr(10)

        Spazi1 = Spazi1 & Chr(13) & Chr(10)

        ' The separators are 43 dashes wide, and "EURO" is pushed to the right so that it sits
        ' over the amount column.
        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & "          C. F. " & TextBox20.Text & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & "                                       EURO" & Chr(13) & Chr(10)

        Dim i4 As Integer
        For i4 = 0 To DataGridView2.RowCount - 1
            ' Pads after the quantity so that "Tipo Spesa" lines up. A 1-digit quantity gets five
            ' spaces and a 4-digit quantity gets two. A length outside 1 to 4 matches no case, so
            ' Carattere keeps whatever it held from the last assignment.
            Select Case DataGridView2.Item(2, i4).Value.ToString.Length
                Case 4
                    Carattere = "  "
                Case 3
                    Carattere = "   "
                Case 2
                    Carattere = "    "
                Case 1
                    Carattere = "     "
            End Select
            Spazi1 = Spazi1 & " Q.tà " & DataGridView2.Item(2, i4).Value & Carattere & " Tipo Spesa (" & DataGridView2.Item(4, i4).Value & ")" & Chr(13) & Chr(10)
            ' Right-aligns the amount in a 7-character field. For example, "12,50" has length 5
            ' and gets two spaces in front.
            Select Case DataGridView2.Item(3, i4).Value.ToString.Length
                Case 7
                    Carattere = ""
                Case 6
                    Carattere = " "
                Case 5
                    Carattere = "  "
                Case 4
                    Carattere = "   "
            End Select
            Spazi1 = Spazi1 & " " & DataGridView2.Item(1, i4).Value & " €" & Carattere & DataGridView2.Item(3, i4).Value & Chr(13) & Chr(10)
            ' Each grid amount is treated as a unit price and multiplied by the quantity. A
            ' quantity of 2 at 12,50 adds 25 to f.
            f = f + (DataGridView2.Item(2, i4).Value * DataGridView2.Item(3, i4).Value)
        Next i4

        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)

        ' The total takes its padding from the same length table as the line amounts, so it lines
        ' up under them.
        Select Case My.Forms.Principale.ControlloDecimali(f).ToString.Length
            Case 7
                Carattere = ""
            Case 6
                Carattere = " "
            Case 5
                Carattere = "  "
            Case 4
                Carattere = "   "
        End Select

        Spazi1 = Spazi1 & " Totale                            €" & Carattere & My.Forms.Principale.ControlloDecimali(Math.Round(f, 2)) & Chr(13) & Chr(10)


        ' Keeps the first 10 characters of the document date's culture-formatted text, which drops
        ' the time part. It relies on the short date being 10 characters long, as in dd/MM/yyyy,
        ' and a shorter string makes Substring throw.
        Spazi1 = Spazi1 & Chr(13) & Chr(10) & Chr(13) & Chr(10) & " Data " & (DateTimePicker1.Value.ToString).Substring(0, 10) & Chr(13) & Chr(10) & Chr(13) & Chr(10)

        ' Register "1" is the value RiempiLista gives invoices, fiscal receipts and e-invoices, so
        ' those print as "Fattura n°". Any other register prints as a receipt with its register
        ' number and the closing greeting.
        If TextBox21.Text <> "1" Then
            Spazi1 = Spazi1 & " Scontrino n° " & TextBox23.Text & Chr(13) & Chr(10)
            Spazi1 = Spazi1 & " Cassa : " & TextBox21.Text & Chr(13) & Chr(10)
            Spazi1 = Spazi1 & Chr(13) & Chr(10)
            Spazi1 = Spazi1 & "           Grazie e arrivederci"
        Else
            Spazi1 = Spazi1 & " Fattura n° " & TextBox23.Text & Chr(13) & Chr(10)
        End If

        TextBox10.Text = Spazi1
    End Sub

    ''' <summary>
    ''' Loads SanitelCF.cer from the program folder on every call and encrypts the ASCII bytes of
    ''' testo with the certificate's RSA public key. The False argument selects PKCS#1 v1.5 padding,
    ''' which is randomised, so the same input gives different Base64 output each time. Characters
    ''' outside ASCII become "?" before encryption. Any failure, such as a missing file or text too
    ''' long for the key, returns "", which leaves the XML element empty.
    ''' </summary>
    Public Function Crittografa(ByVal testo As String) As String
        Try
            Dim CertFileName As String
            Dim objX509 As System.Security.Cryptography.X509Certificates.X509Certificate2
            CertFileName = Application.StartupPath & "\SanitelCF.cer"
            objX509 = New System.Security.Cryptography.X509Certificates.X509Certificate2(CertFileName)

            Dim crypt As String
            Dim Pubkey As System.Security.Cryptography.RSACryptoServiceProvider
            Dim SecretUTF As Byte()
            Dim SecretCrypted As Byte()
            Pubkey = objX509.PublicKey.Key
            SecretUTF = System.Text.Encoding.ASCII.GetBytes(testo)
            SecretCrypted = Pubkey.Encrypt(SecretUTF, False)
            crypt = Convert.ToBase64String(SecretCrypted)
            Return crypt
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Svuota i campi del documento selezionato prima di caricarne un altro.
    ''' </summary>
    Private Sub ResetSelezione()
        TextBox2.Text = "" : TextBox3.Text = "" : TextBox5.Text = "" : TextBox6.Text = "" : TextBox8.Text = ""
        TextBox15.Text = "" : TextBox16.Text = "" : TextBox17.Text = "" : TextBox18.Text = ""
        TextBox20.Text = "" : TextBox21.Text = "" : TextBox23.Text = ""
        TextBox28.Text = "" : TextBox29.Text = "" : TextBox30.Text = "" : TextBox31.Text = "" : TextBox32.Text = "" : TextBox33.Text = ""
        ' Both callers set PrimaApertura to 0 before calling, so unchecking CheckBox9 here does
        ' not set the change flags.
        CheckBox9.Checked = False
        ' The detail grid is emptied here and refilled by the detail loader that runs at the end
        ' of each selection.
        DataGridView2.Rows.Clear()
    End Sub

    Private Sub SistemaTSGestione_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stores the major version number of the operating system in the OSVersion field.
        OSVersion = Environment.OSVersion.Version.Major
        ' Creates the SistemaTS folder in the program folder the first time the form loads. Later
        ' loads find it and skip this step.
        If Not Directory.Exists(Application.StartupPath & "\SistemaTS\") Then
            Directory.CreateDirectory(Application.StartupPath & "\SistemaTS\")
        End If
    End Sub

    Private Sub SistemaTSGestione_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Lists the years from the current one down to 2015, newest first. Selecting index 0
        ' therefore selects the current year.
        For Anno As Integer = Date.Today.Year To 2015 Step -1
            ComboBox1.Items.Add(Anno)
        Next
        ComboBox1.SelectedIndex = 0
        ' The owner data is loaded before Resetstart runs, in that order.
        CaricaDatiProprietario()
        Resetstart()
    End Sub

    ''' <summary>
    ''' Lists the documents of the year in ComboBox1, of the types ticked (CheckBox1 receipts,
    ''' CheckBox2 invoices, CheckBox3 fiscal receipts, CheckBox10 e-invoices), each with its last
    ''' Sistema TS operation. Columns: 0 N°, 1 document ID, 2 health card, 3 type, 4 number, 5 date
    ''' (dd/MM/yyyy), 6 receipt number, 7 last operation (Nessuna, Invio, Variazione, Cancellazione,
    ''' Rimborso), 8 cash register, 9 operation ID, 10 protocol.
    ''' </summary>
    Private Sub RiempiLista()
        DataGridView1.Rows.Clear()
        ' The year comes from ComboBox1's text through implicit conversion. The range from 1
        ' January of Anno up to, but not including, 1 January of Anno+1 covers the whole year,
        ' including any time on 31 December.
        Dim Anno As Integer = ComboBox1.Text
        Dim Documenti As New List(Of Object())
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Groups sale lines by IDLista so that each sale gives one row, with max and min picking
        ' one value from its lines. NumScontrino is read twice because it fills both the number
        ' column and the receipt-number column.
        Dim comando As New OleDbCommand("SELECT IDLista,max(TesseraSanitaria),max(NumScontrino),min(DataLista),max(NumScontrino),max(NumeroCassa) FROM StoricoListaVendite WHERE DataLista>=? AND DataLista<? GROUP BY IDLista ORDER BY IDLista", objConnection)
        comando.Parameters.AddWithValue("?", New Date(Anno, 1, 1))
        comando.Parameters.AddWithValue("?", New Date(Anno + 1, 1, 1))
        Dim lettore As OleDbDataReader = comando.ExecuteReader
        ' The query runs even when CheckBox1 is unticked. AndAlso tests the box before Read, so no
        ' receipt is read or added in that case.
        Do While CheckBox1.Checked AndAlso lettore.Read
            ' Each entry holds type, ID, card, number, date, receipt number and register. The list
            ' below puts these into the grid columns 3, 1, 2, 4, 5, 6 and 8.
            Documenti.Add({"Scontrino", lettore(0), lettore(1), lettore(2), CDate(lettore(3)), lettore(4), lettore(5)})
        Loop
        lettore.Close()
        ' Invoices and fiscal receipts: the card is the customer's fiscal code, the receipt number is
        ' the one saved for them in Table01, the register is always 1.
        For Each Tipo As String() In {New String() {"Fattura", "Fatture F LEFT JOIN ClienteFattura C ON C.Fattura=F.ID", "CampoA2", "CampoA1"},
                                      New String() {"Ricevuta Fiscale", "RicevuteFiscali F LEFT JOIN ClienteRicevutaFiscale C ON C.Fattura=F.ID", "CampoA8", "CampoA7"},
                                      New String() {"Fattura Elettronica", "FattureElettronichePR12 F", "", ""}}
            ' Finds the checkbox at the same position as the type name: Fattura maps to CheckBox2,
            ' Ricevuta Fiscale to CheckBox3 and Fattura Elettronica to CheckBox10. An unticked
            ' type is skipped before any query runs.
            If Not {CheckBox2, CheckBox3, CheckBox10}(Array.IndexOf({"Fattura", "Ricevuta Fiscale", "Fattura Elettronica"}, Tipo(0))).Checked Then Continue For
            ' E-invoices have no join table, so their fiscal-code column is the literal '' and
            ' their card cell stays empty. Documents are filtered on their own Anno column.
            comando = New OleDbCommand("SELECT F.ID," & If(Tipo(2) = "", "''", "C.CF") & ",F.Numero,F.Giorno,F.Mese,F.Anno FROM " & Tipo(1) & " WHERE F.Anno=? ORDER BY F.ID", objConnection)
            comando.Parameters.AddWithValue("?", Anno)
            lettore = comando.ExecuteReader
            Do While lettore.Read
                Dim Scontrino As String = ""
                If Tipo(2) <> "" Then
                    ' Looks up each document's receipt number in Table01, with the document ID
                    ' passed as text. When no row is found, ExecuteScalar returns Nothing, and "&
                    ' """ turns that into an empty string.
                    Dim cerca As New OleDbCommand("SELECT " & Tipo(2) & " FROM Table01 WHERE " & Tipo(3) & "=?", objConnection)
                    cerca.Parameters.AddWithValue("?", lettore(0).ToString)
                    Scontrino = cerca.ExecuteScalar & ""
                End If
                ' The date is built from the separate year, month and day columns. The register is
                ' fixed at "1", which VisualScontrino uses to print these as invoices.
                Documenti.Add({Tipo(0), lettore(0), lettore(1), lettore(2), New Date(lettore(5), lettore(4), lettore(3)), Scontrino, "1"})
            Loop
            lettore.Close()
        Next
        For Each Documento As Object() In Documenti
            Dim Stato As String = "Nessuna"
            Dim IDOperazione As String = ""
            Dim Protocollo As String = ""
            ' Sorting by ID in descending order and reading only the first row gives the
            ' document's most recent operation. A document with no row keeps "Nessuna" and an
            ' empty ID and protocol.
            comando = New OleDbCommand("SELECT TipoDiOperazione,ID,IDEsito FROM SistemaTSGestione WHERE TipoDocumento=? AND IDDocumento=? ORDER BY ID DESC", objConnection)
            comando.Parameters.AddWithValue("?", Documento(0))
            comando.Parameters.AddWithValue("?", Documento(1))
            lettore = comando.ExecuteReader
            If lettore.Read Then
                ' InStr gives the 1-based position of the stored code in "IVCR", and Choose maps
                ' that position to a name. For example, "C" is at 3 and gives Cancellazione. A
                ' code that is not found gives 0, for which Choose returns Nothing, and the cell
                ' is left empty.
                Stato = Choose(InStr("IVCR", lettore(0).ToString), "Invio", "Variazione", "Cancellazione", "Rimborso")
                IDOperazione = lettore(1).ToString
                ' The protocol comes from the outcome row linked by IDEsito. When there is no
                ' outcome, "& """ leaves Protocollo as an empty string.
                Dim esito As New OleDbCommand("SELECT Protocollo FROM SistemaTSEsito WHERE ID=?", objConnection)
                esito.Parameters.AddWithValue("?", lettore(2))
                Protocollo = esito.ExecuteScalar & ""
            End If
            lettore.Close()
            ' The date is written as dd/MM/yyyy, and SelezionaDaLista converts it back with CDate.
            DataGridView1.Rows.Add(DataGridView1.RowCount + 1, Documento(1), Documento(2).ToString, Documento(0), Documento(3).ToString, CDate(Documento(4)).ToString("dd/MM/yyyy"), Documento(5).ToString, Stato, Documento(6).ToString, IDOperazione, Protocollo)
        Next
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Mends the sales saved without the Sistema TS columns (card, receipt number, register, expense
    ''' type left empty): they get the values the start-up upgrade gives the existing rows.
    ''' </summary>
    Private Sub FixLista()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Each pair is a column and the value that replaces its NULLs. The first three columns get
        ' an empty string and TipoSpesa gets AD.
        For Each Campo As String() In {New String() {"TesseraSanitaria", ""}, New String() {"NumScontrino", ""}, New String() {"NumeroCassa", ""}, New String() {"TipoSpesa", "AD"}}
            ' The column name comes from the fixed list above, and only the value is a parameter.
            ' Rows that already have a value are not touched, so running this again changes
            ' nothing.
            Dim comando As New OleDbCommand("UPDATE StoricoListaVendite SET " & Campo(0) & "=? WHERE " & Campo(0) & " IS NULL", objConnection)
            comando.Parameters.AddWithValue("?", Campo(1))
            comando.ExecuteNonQuery()
        Next
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Loads into the fields the document of the row chosen in DataGridView1 (columns as in
    ''' RiempiLista), the advance payment of its last operation and the outcome of its sending.
    ''' </summary>
    Private Sub SelezionaDaLista()
        PrimaApertura = 0
        ResetSelezione()
        Dim Riga As DataGridViewRow = DataGridView1.CurrentRow
        TextBox6.Text = Riga.Cells(1).Value
        TextBox20.Text = Riga.Cells(2).Value
        TextBox2.Text = Riga.Cells(3).Value
        TextBox3.Text = "N° " & Riga.Cells(4).Value & " Del " & Riga.Cells(5).Value
        TextBox23.Text = Riga.Cells(6).Value
        ' TextBox4 receives the name of the last operation, which decides which detail loader runs
        ' at the end of this method.
        TextBox4.Text = Riga.Cells(7).Value
        TextBox21.Text = Riga.Cells(8).Value
        ' The date goes in before PrimaApertura is restored, so this does not count as a user
        ' change.
        DateTimePicker1.Value = CDate(Riga.Cells(5).Value)
        DateTimePicker2.Value = DateTimePicker1.Value
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim comando As New OleDbCommand("SELECT PagAnticipato,DataPagamento FROM SistemaTSGestione WHERE ID=?", objConnection)
        ' Val turns an empty operation ID into 0 instead of letting the conversion fail.
        comando.Parameters.AddWithValue("?", Val(Riga.Cells(9).Value))
        Dim lettore As OleDbDataReader = comando.ExecuteReader
        ' With no row, or with any value other than "SI", the checkbox stays unchecked and the
        ' payment date stays equal to the document date.
        If lettore.Read AndAlso lettore(0).ToString = "SI" Then
            CheckBox9.Checked = True
            DateTimePicker2.Value = lettore(1)
        End If
        lettore.Close()
        comando = New OleDbCommand("SELECT * FROM SistemaTSEsito WHERE Protocollo=?", objConnection)
        ' The outcome is looked up by the protocol text in column 10. A document that has never
        ' been sent carries an empty protocol there.
        comando.Parameters.AddWithValue("?", Riga.Cells(10).Value.ToString)
        lettore = comando.ExecuteReader
        If lettore.Read Then
            TextBox28.Text = lettore(1).ToString
            TextBox30.Text = lettore(2).ToString
            TextBox31.Text = lettore(3).ToString
            TextBox29.Text = lettore(4).ToString
            ' The code comes from column 7 when that column has a value and from column 5
            ' otherwise. The description is always taken from column 8.
            TextBox32.Text = If(lettore(7).ToString <> "", lettore(7).ToString, lettore(5).ToString)
            TextBox33.Text = lettore(8).ToString
            EsplicitaErrore()
        End If
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Restored before the detail grid is filled. From here on, edits to the dates and to the
        ' prepayment box set the change flags.
        PrimaApertura = 1
        ' A variation shows the lines saved with that variation. Every other state shows the
        ' document's own lines.
        If TextBox4.Text = "Variazione" Then
            RiempiListaDettaglioDocumentoVariazione()
        Else
            RiempiListaDettaglioDocumento()
        End If
    End Sub

    ''' <summary>
    ''' The lines saved with the variation (StoricoListaVenditeVariazione, by the operation ID of the
    ''' chosen row), in DataGridView2's columns as for a receipt.
    ''' </summary>
    Private Sub RiempiListaDettaglioDocumentoVariazione()
        DataGridView2.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim comando As New OleDbCommand("SELECT * FROM StoricoListaVenditeVariazione WHERE IDOperazione=?", objConnection)
        ' Takes the operation ID of the current row in DataGridView1, with Val turning an empty ID
        ' into 0.
        comando.Parameters.AddWithValue("?", Val(DataGridView1.CurrentRow.Cells(9).Value))
        Dim lettore As OleDbDataReader = comando.ExecuteReader
        Do While lettore.Read
            ' Columns 2, 3 and 4 of DataGridView2 get the quantity, the amount formatted by
            ' ControlloDecimali and the expense type, which is how VisualXML and VisualScontrino
            ' read them. The description is padded to 33 characters so the lines align.
            DataGridView2.Rows.Add(lettore(0), lettore(3).ToString.PadRight(33), lettore(4), Principale.ControlloDecimali(lettore(5)), lettore(14), lettore(2))
        Loop
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
