' Builds two previews of one health-expense document on this form: a fixed-width receipt text in
' TextBox10 and an XML record in TextBox8. Both builders read the same state: the owner fields
' declared below, the date pickers, and the item rows of DataGridView2. In that grid, column 1 is
' the printed label, column 2 the quantity, column 3 the unit amount and column 4 the expense-type
' code. CercaCassa puts the register number into TextBox21, and RiempiTipoDiSpesa fills ComboBox2
' from the options table. VisualXML passes the owner's and the citizen's fiscal codes through
' Crittografa before writing them.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Web
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

#Region "Sistema Tessera Sanitaria Rapido"
Partial Public Class SistemaTSRapido
    Inherits System.Windows.Forms.Form

#Region "Variabili"
    ''' <summary>
    ''' This initializer runs when the form instance is created, so the database path is whatever
    ''' Principale.TextBox5 held at that moment; later edits to that textbox do not reach this
    ''' connection.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' The region, ASL and SSA codes are copied verbatim into the proprietario block of the XML.
    ''' </summary>
    Dim CodRegione As String
    Dim CodASL As String
    Dim CodSSA As String

    ''' <summary>
    ''' The owner's fiscal code is printed in clear on the receipt but encrypted through Crittografa
    ''' in the XML.
    ''' </summary>
    Dim CodFiscP As String
    Dim PivaP As String
    ''' <summary>
    ''' Starts as an empty string because VisualScontrino reads RagSociale.Length directly, which
    ''' would throw on Nothing; the other fields are only concatenated before their length is taken.
    ''' </summary>
    Dim RagSociale As String = ""
    Dim Indirizzo As String
    Dim Nciv As String
    Dim CAP As String
    Dim Comune As String
    Dim Provincia As String
    Dim Telefono As String
    Dim RegMinSanITCA As String

    ''' <summary>
    ''' Holds the last XML built by VisualXML, the same text shown in TextBox8.
    ''' </summary>
    Dim TestoXML As String

    ''' <summary>
    ''' The three optional values are written into their XML elements without escaping.
    ''' </summary>
    Dim opzionale1 As String
    Dim opzionale2 As String
    Dim opzionale3 As String

    ''' <summary>
    ''' The value "R" adds the idRimborso block to the XML; whatever the value is, it is written
    ''' into flagOperazione.
    ''' </summary>
    Dim Operazione As String
#End Region

    ''' <summary>
    ''' Reads NumeroCassa from the row with the highest ID in the local Database.mdb next to the
    ''' executable, and shows it in TextBox21.
    ''' </summary>
    Private Sub CercaCassa()
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        If con.State = ConnectionState.Closed Then
            ' The connection is opened outside the Try, so a failure to open escapes this method
            ' instead of being swallowed.
            con.Open()
        End If
        Try
            Dim sql As Object

            sql = "SELECT NumeroCassa FROM SistemaTSCassa ORDER BY ID Desc"

            Dim objCommand As New System.Data.OleDb.OleDbCommand(sql, con)
            Dim lettore As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader()
            ' On an empty table Read returns False and the Item access throws; the empty Catch
            ' then leaves TextBox21 unchanged.
            lettore.Read()

            TextBox21.Text = lettore.Item(0)

            lettore.Close()
        Catch ex As Exception

        End Try
        ' The close runs after the Try whether or not reading succeeded.
        If con.State = ConnectionState.Open Then
            con.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the expense-type list from the newest SistemaTSOpzioni row (highest ID); each flag
    ''' column equal to 1 adds one entry.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The row count is checked first, so an empty options table leaves the list empty instead
        ' of failing on a missing row.
        Dim sql As String = "SELECT count(*) FROM SistemaTSOpzioni"

        Dim objCommand As New System.Data.OleDb.OleDbCommand(sql, objConnection)
        Dim lettore As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader()
        lettore.Read()

        Dim numero As Integer = lettore.Item(0)

        lettore.Close()

        If numero = 0 Then
            objConnection.Close()
            Exit Sub
        End If

        sql = "SELECT * FROM SistemaTSOpzioni Order By ID Desc"

        Dim objCommand1 As New System.Data.OleDb.OleDbCommand(sql, objConnection)
        Dim lettore1 As System.Data.OleDb.OleDbDataReader = objCommand1.ExecuteReader()
        lettore1.Read()

        ' Column 12 is tested first, so "AA" heads the list when it is enabled; columns 1 to 11
        ' follow in column order.
        If lettore1.Item(12) = 1 Then
            ComboBox2.Items.Add("AA - Altre Spese")
        End If

        If lettore1.Item(1) = 1 Then
            ComboBox2.Items.Add("TK - Tiket")
        End If

        If lettore1.Item(2) = 1 Then
            ComboBox2.Items.Add("FC - Farmaco")
        End If

        If lettore1.Item(3) = 1 Then
            ComboBox2.Items.Add("FV - Farmaco Veterinario")
        End If

        If lettore1.Item(4) = 1 Then
            ComboBox2.Items.Add("SV - Spede Veterinarie")
        End If

        If lettore1.Item(5) = 1 Then
            ComboBox2.Items.Add("SP - Prestazioni Sanitarie")
        End If

        If lettore1.Item(6) = 1 Then
            ComboBox2.Items.Add("AD - Marchio CE")
        End If

        If lettore1.Item(7) = 1 Then
            ComboBox2.Items.Add("AS - Farmacia dei servizi")
        End If

        If lettore1.Item(8) = 1 Then
            ComboBox2.Items.Add("SR - Diagnostiche/Strumentali")
        End If

        If lettore1.Item(9) = 1 Then
            ComboBox2.Items.Add("CT - Cure Termali")
        End If

        If lettore1.Item(10) = 1 Then
            ComboBox2.Items.Add("PI - Protesica/Integrativa")
        End If

        If lettore1.Item(11) = 1 Then
            ComboBox2.Items.Add("IC - Chirurgia Estetica")
        End If

        lettore1.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' This preselection only matches an entry when flag column 6 was 1.
        ComboBox2.SelectedItem = "AD - Marchio CE"
    End Sub
    ''' <summary>
    ''' Centres each header line around column 22, roughly half of the 43-character dashed
    ''' separator. The padding is 22 minus half the text length, rounded by CInt to the nearest even
    ''' integer. Example: a length of 15 gives 14.5, which rounds to 14 spaces. A length of 45 gives
    ''' -0.5, which rounds to 0. Any negative count makes the loop run zero times, so long text is
    ''' left-aligned.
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
        ' The text begins with a line break, so the receipt opens with an empty line.
        Spazi1 = Chr(13) & Chr(10)
        Differenza = RagSociale.Length
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))

        Dim i1, i2, i3 As Integer
        For i1 = 0 To sPariDispari - 1
            Spazi1 = Spazi1 & " "
        Next i1
        Spazi1 = Spazi1 & RagSociale & Chr(13) & Chr(10)

        ' The address line is centred on the combined "street N° number" text, not on the street
        ' alone.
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

        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & "          C. F. " & TextBox20.Text & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & Chr(13) & Chr(10)
        ' "EURO" is placed so that it ends at the same column as the right-aligned amounts below.
        Spazi1 = Spazi1 & "                                       EURO" & Chr(13) & Chr(10)

        Dim i4 As Integer
        For i4 = 0 To DataGridView2.RowCount - 1
            ' Pads the quantity so that it plus its trailing spaces takes six characters when the
            ' quantity is 1 to 4 characters long; for example, "2" gets five spaces.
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
            ' Right-aligns the unit amount in a 7-character field. For example, "12,50" (5
            ' characters) gets two leading spaces, and "9,5" falls to Case Else and gets four.
            ' Amounts longer than 7 characters get no padding.
            Select Case DataGridView2.Item(3, i4).Value.ToString.Length
                Case 7
                    Carattere = ""
                Case 6
                    Carattere = " "
                Case 5
                    Carattere = "  "
                Case 4
                    Carattere = "   "
                Case Else
                    Carattere = Space(Math.Max(0, 7 - DataGridView2.Item(3, i4).Value.ToString.Length))
            End Select
            Spazi1 = Spazi1 & " " & DataGridView2.Item(1, i4).Value & " €" & Carattere & DataGridView2.Item(3, i4).Value & Chr(13) & Chr(10)
            ' The running total multiplies the quantity by the unit amount as Object values, so
            ' both cells must convert to numbers.
            f = f + (DataGridView2.Item(2, i4).Value * DataGridView2.Item(3, i4).Value)
        Next i4

        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)

        ' The padding is measured on the formatted total before rounding, while the printed figure
        ' is formatted from the total rounded to two decimals.
        Select Case My.Forms.Principale.ControlloDecimali(f).ToString.Length
            Case 7
                Carattere = ""
            Case 6
                Carattere = " "
            Case 5
                Carattere = "  "
            Case 4
                Carattere = "   "
            Case Else
                Carattere = Space(Math.Max(0, 7 - My.Forms.Principale.ControlloDecimali(f).ToString.Length))
        End Select

        Spazi1 = Spazi1 & " Totale                            €" & Carattere & My.Forms.Principale.ControlloDecimali(Math.Round(f, 2)) & Chr(13) & Chr(10)


        ' Takes the first ten characters of the picker's culture-formatted date and time, which
        ' assumes the string starts with a ten-character date.
        Spazi1 = Spazi1 & Chr(13) & Chr(10) & Chr(13) & Chr(10) & " Data " & (DateTimePicker1.Value.ToString).Substring(0, 10) & Chr(13) & Chr(10) & Chr(13) & Chr(10)

        ' A register number of exactly "1" switches the footer to an invoice line only, with no
        ' register number and no greeting.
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
    ''' Encrypts the text with the RSA public key in SanitelCF.cer, loaded from the executable's
    ''' folder on every call. The text is converted to ASCII bytes, so any non-ASCII character
    ''' becomes '?'. It is encrypted with PKCS#1 v1.5 padding (fOAEP False) and returned as Base64.
    ''' Any failure returns an empty string, so the calling XML element is left empty rather than
    ''' stopping the build. The input must fit in one RSA block: the key length in bytes minus 11.
    ''' </summary>
    Public Function Crittografa(ByVal testo As String) As String
        Try
            Dim CertFileName As String
            Dim objX509 As X509Certificate2
            CertFileName = Application.StartupPath & "\SanitelCF.cer"
            objX509 = New X509Certificate2(CertFileName)

            Dim crypt As String
            Dim Pubkey As RSACryptoServiceProvider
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
    ''' Builds the XML by string concatenation with tab indentation and CRLF line ends. Every value
    ''' is inserted as is, so the text fields must already be free of XML-reserved characters for
    ''' the output to stay well formed.
    ''' </summary>
    Private Sub VisualXML()

        Dim Mese As String = ""
        Dim Giorno As String = ""

        TextBox8.Text = ""

        Dim Tabell As String = Chr(9)

        TestoXML = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & "<precompilata xsi:noNamespaceSchemaLocation=" & Chr(34) & "730_precompilata.xsd" & Chr(34) & " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & ">" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & "<opzionale1>" & opzionale1 & "</opzionale1>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & "<opzionale2>" & opzionale2 & "</opzionale2>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & "<opzionale3>" & opzionale3 & "</opzionale3>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & "<proprietario>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & "<codiceRegione>" & CodRegione & "</codiceRegione>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & "<codiceAsl>" & CodASL & "</codiceAsl>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & "<codiceSSA>" & CodSSA & "</codiceSSA>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & "</proprietario>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & "<documentoSpesa>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & "<idSpesa>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & Tabell & "<pIva>" & PivaP & "</pIva>" & Chr(13) & Chr(10)

        ' Adds a leading zero to a single-digit month and day to produce yyyy-MM-dd; for example,
        ' month 3 and day 5 become "03" and "05".
        If DateTimePicker1.Value.Month < 10 Then Mese = "0" Else Mese = ""
        If DateTimePicker1.Value.Day < 10 Then Giorno = "0" Else Giorno = ""
        TestoXML = TestoXML & Tabell & Tabell & Tabell & "<dataEmissione>" & DateTimePicker1.Value.Year & "-" & Mese & DateTimePicker1.Value.Month & "-" & Giorno & DateTimePicker1.Value.Day & "</dataEmissione>" & Chr(13) & Chr(10)

        TestoXML = TestoXML & Tabell & Tabell & Tabell & "<numDocumentoFiscale>" & Chr(13) & Chr(10)
        ' The device and document number are the same TextBox21 and TextBox23 values printed on
        ' the receipt.
        TestoXML = TestoXML & Tabell & Tabell & Tabell & Tabell & "<dispositivo>" & TextBox21.Text & "</dispositivo>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & Tabell & Tabell & "<numDocumento>" & TextBox23.Text & "</numDocumento>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & Tabell & "</numDocumentoFiscale>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & "</idSpesa>" & Chr(13) & Chr(10)


        ' A refund also identifies the original document, using DateTimePicker2 for its date,
        ' TextBox9 for the device and TextBox11 for the number.
        If Operazione = "R" Then
            TestoXML = TestoXML & Tabell & Tabell & "<idRimborso>" & Chr(13) & Chr(10)
            TestoXML = TestoXML & Tabell & Tabell & Tabell & "<pIva>" & PivaP & "</pIva>" & Chr(13) & Chr(10)
            If DateTimePicker2.Value.Month < 10 Then Mese = "0" Else Mese = ""
            If DateTimePicker2.Value.Day < 10 Then Giorno = "0" Else Giorno = ""
            TestoXML = TestoXML & Tabell & Tabell & Tabell & "<dataEmissione>" & DateTimePicker2.Value.Year & "-" & Mese & DateTimePicker2.Value.Month & "-" & Giorno & DateTimePicker2.Value.Day & "</dataEmissione>" & Chr(13) & Chr(10)
            TestoXML = TestoXML & Tabell & Tabell & Tabell & "<numDocumentoFiscale>" & Chr(13) & Chr(10)
            TestoXML = TestoXML & Tabell & Tabell & Tabell & Tabell & "<dispositivo>" & TextBox9.Text & "</dispositivo>" & Chr(13) & Chr(10)
            TestoXML = TestoXML & Tabell & Tabell & Tabell & Tabell & "<numDocumento>" & TextBox11.Text & "</numDocumento>" & Chr(13) & Chr(10)
            TestoXML = TestoXML & Tabell & Tabell & Tabell & "</numDocumentoFiscale>" & Chr(13) & Chr(10)
            TestoXML = TestoXML & Tabell & Tabell & "</idRimborso>" & Chr(13) & Chr(10)
        End If

        ' The payment date comes from DateTimePicker3, separate from the issue date.
        If DateTimePicker3.Value.Month < 10 Then Mese = "0" Else Mese = ""
        If DateTimePicker3.Value.Day < 10 Then Giorno = "0" Else Giorno = ""
        TestoXML = TestoXML & Tabell & Tabell & "<dataPagamento>" & DateTimePicker3.Value.Year & "-" & Mese & DateTimePicker3.Value.Month & "-" & Giorno & DateTimePicker3.Value.Day & "</dataPagamento>" & Chr(13) & Chr(10)

        ' The early-payment flag is written only when the box is checked; otherwise the element is
        ' left out.
        If CheckBox1.Checked = True Then
            TestoXML = TestoXML & Tabell & Tabell & "<flagPagamentoAnticipato>" & "1" & "</flagPagamentoAnticipato>" & Chr(13) & Chr(10)
        End If

        TestoXML = TestoXML & Tabell & Tabell & "<flagOperazione>" & Operazione & "</flagOperazione>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & Tabell & Tabell & "<cfCittadino>" & Crittografa(TextBox20.Text) & "</cfCittadino>" & Chr(13) & Chr(10)

        Dim i1, i2 As Integer
        ' Each grid row becomes one voceSpesa per unit of its quantity, each carrying the unit
        ' amount. For example, quantity 3 at 4,50 gives three entries with importo 4.50, and
        ' quantity 0 gives none.
        For i1 = 0 To DataGridView2.RowCount - 1
            For i2 = 0 To DataGridView2.Item(2, i1).Value - 1
                TestoXML = TestoXML & Tabell & Tabell & "<voceSpesa>" & Chr(13) & Chr(10)
                TestoXML = TestoXML & Tabell & Tabell & Tabell & "<tipoSpesa>" & DataGridView2.Item(4, i1).Value & "</tipoSpesa>" & Chr(13) & Chr(10)
                ' Only TK (flag 1) and SR (flag 2) get a flagTipoSpesa; every other type omits it.
                If DataGridView2.Item(4, i1).Value = "TK" Or DataGridView2.Item(4, i1).Value = "SR" Then
                    If DataGridView2.Item(4, i1).Value = "TK" Then
                        TestoXML = TestoXML & Tabell & Tabell & Tabell & "<flagTipoSpesa>" & "1" & "</flagTipoSpesa>" & Chr(13) & Chr(10)
                    Else
                        TestoXML = TestoXML & Tabell & Tabell & Tabell & "<flagTipoSpesa>" & "2" & "</flagTipoSpesa>" & Chr(13) & Chr(10)
                    End If
                End If
                ' The decimal comma is replaced with a dot, so "4,50" is written as "4.50".
                TestoXML = TestoXML & Tabell & Tabell & Tabell & "<importo>" & DataGridView2.Item(3, i1).Value.ToString.Replace(",", ".") & "</importo>" & Chr(13) & Chr(10)
                TestoXML = TestoXML & Tabell & Tabell & "</voceSpesa>" & Chr(13) & Chr(10)
            Next i2
        Next i1

        TestoXML = TestoXML & Tabell & "</documentoSpesa>" & Chr(13) & Chr(10)
        TestoXML = TestoXML & "</precompilata>"

        TextBox8.Text = TestoXML
    End Sub

#Region "Moduli"

#End Region

End Class
#End Region
