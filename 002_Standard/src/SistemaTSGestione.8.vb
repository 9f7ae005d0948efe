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

    Private Sub VisualXML() 'CREO XML
        Dim Ora As String = ""
        Dim Min As String = ""
        ' The preview is emptied first and only refilled at the end with the complete document.
        TextBox27.Text = ""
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
        TestoXML = TestoXML & riga & riga + "<flagOperazione>" & Operazione & "</flagOperazione>" & vbNewLine
        ' The patient's fiscal code is also passed through Crittografa before it is written.
        TestoXML = TestoXML & riga & riga + "<cfCittadino>" & Crittografa(TextBox20.Text) & "</cfCittadino>" & vbNewLine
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

    Private Sub VisualScontrino()
        Dim f As Double = 0
        Dim Spazi As String = ""
        Dim Spazi1 As String = ""
        Dim Carattere As String = ""
        Dim NumMaxCaratteri As Integer = 22
        Dim Differenza As Integer = 0
        Dim sPariDispari As Integer = 0
        TextBox10.Text = ""
        Spazi1 = Chr(13) & Chr(10)
        Differenza = RagSociale.Length
        sPariDispari = CInt(NumMaxCaratteri - (Differenza / 2))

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

        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & "          C. F. " & TextBox20.Text & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & Chr(13) & Chr(10)
        Spazi1 = Spazi1 & "                                       EURO" & Chr(13) & Chr(10)

        Dim i4 As Integer
        For i4 = 0 To DataGridView2.RowCount - 1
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
            f = f + (DataGridView2.Item(2, i4).Value * DataGridView2.Item(3, i4).Value)
        Next i4

        Spazi1 = Spazi1 & "-------------------------------------------" & Chr(13) & Chr(10)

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


        Spazi1 = Spazi1 & Chr(13) & Chr(10) & Chr(13) & Chr(10) & " Data " & (DateTimePicker1.Value.ToString).Substring(0, 10) & Chr(13) & Chr(10) & Chr(13) & Chr(10)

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
        CheckBox9.Checked = False
        DataGridView2.Rows.Clear()
    End Sub

    Private Sub RiempiLista()
    End Sub

    Private Sub FixLista()
    End Sub

    Private Sub SelezionaDaLista()
    End Sub

    Private Sub RiempiListaDettaglioDocumentoVariazione()
    End Sub
End Class
