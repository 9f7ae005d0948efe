' Builds an Italian FatturaPA electronic invoice as indented XML text from the values on this
' form, and shows it in TextBox172. The header and general data come straight from text boxes,
' combo boxes, check boxes and class fields. The line details come from DataGridView1, and the
' per-rate totals come from DataGridView2 plus the contribution and withholding fields. To group
' lines by VAT rate and by nature, the grid rows are first copied into the DatiRiepilogoLinee
' table over objConnectionFTPA, then read back with distinct and sum queries. The text is appended
' top to bottom in document order, so each element must be added at the point where the schema
' places it.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO.Ports
Imports System.IO.Compression

Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

#Region "XML FatturaPA"
    ''' <summary>
    ''' Works in one pass: it normalizes the two country fields, appends the header, general data
    ''' and lines, rebuilds and reads back the scratch summary table, then computes the payment
    ''' amount. Numeric values are parsed with a comma decimal separator and pass through
    ''' Replace(",", ".") before being written, because the XML uses dots.
    ''' </summary>
    Private Sub VisualizzazioneXML()
        ' A blank or all-space country, or the word ITALIA, becomes the code IT. The corrected
        ' value is written back into the text box, so the form keeps it after the call. TextBox7
        ' feeds the seller's Nazione and TextBox8 the buyer's.
        If TextBox7.Text.Replace(" ", "") = "" Or TextBox7.Text = "ITALIA" Then TextBox7.Text = "IT"
        If TextBox8.Text.Replace(" ", "") = "" Or TextBox8.Text = "ITALIA" Then TextBox8.Text = "IT"

        Dim row, col As Integer
        ' Tab character used for indentation; each nesting level of the XML adds one more.
        Dim MyTab As String = Chr(9)
        Dim var_TextBox12, Ritenuta_Acconto_Porzione, Totale_Ritenute_Porzione, var_PrezzoUnitario, var_PrezzoTotale As Double
        Dim var_selConnection As Object
        Dim objCommand14, objCommand15, objCommand16, objCommand24, objCommand25, objCommand26, objCommand27, objCommand28, objCommand29, objCommand99, objCommand100 As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim objDataReader7, objDataReader9, objDataReader10, objDataReader11, objDataReader12, objDataReader13, objDataReader14, objDataReader15, objDataReader16 As OleDbDataReader

        ' Cleared first so that the field holds only the text built by this call, which is
        ' assigned at the end.
        VARTextBox172 = ""
        Dim SystemCodeP As String = ""
        SystemCodeP = "<?xml version=""1.0"" encoding=""UTF-8""?>" + vbNewLine
        SystemCodeP = SystemCodeP + "<p:FatturaElettronica xsi:schemaLocation=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2" + vbNewLine
        SystemCodeP = SystemCodeP + "fatturaordinaria_v1.2.xsd "" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""" + vbNewLine
        SystemCodeP = SystemCodeP + "xmlns:p=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2""" + vbNewLine
        ' The versione attribute and FormatoTrasmissione below both use F plus TipoTrasmissione,
        ' so the two always agree.
        SystemCodeP = SystemCodeP + "xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" versione=""F" + TipoTrasmissione + """>" + vbNewLine

        SystemCodeP = SystemCodeP + MyTab + "<FatturaElettronicaHeader>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + "<DatiTrasmissione>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<IdTrasmittente>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<IdPaese>" + VARCombobox1 + "</IdPaese>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<IdCodice>" + TextBox14.Text + "</IdCodice>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</IdTrasmittente>" + vbNewLine
        ' The NNNNN placeholder is removed, so an untouched field yields an empty ProgressivoInvio
        ' element.
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<ProgressivoInvio>" + TextBox4.Text.Replace("NNNNN", "") + "</ProgressivoInvio>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<FormatoTrasmissione>F" + TipoTrasmissione + "</FormatoTrasmissione>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<CodiceDestinatario>" + TextBox6.Text + "</CodiceDestinatario>" + vbNewLine
        ' The recipient's PEC address is written only when RadioButton2 is selected and the box is
        ' not empty.
        If RadioButton2.Checked Then
            If TextBox209.Text <> "" Then SystemCodeP = SystemCodeP + MyTab + MyTab + "<PECDestinatario>" + TextBox209.Text + "</PECDestinatario>" + vbNewLine
        End If
        SystemCodeP = SystemCodeP + MyTab + MyTab + "</DatiTrasmissione>" + vbNewLine

        SystemCodeP = SystemCodeP + MyTab + MyTab + "<CedentePrestatore>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<DatiAnagrafici>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<IdFiscaleIVA>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<IdPaese>" + VARCombobox1 + "</IdPaese>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<IdCodice>" + TextBox3.Text + "</IdCodice>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "</IdFiscaleIVA>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Anagrafica>" + vbNewLine
        ' The ampersand is replaced by the word e before the angle brackets are escaped. Doing it
        ' in this order keeps the & inside &lt; and &gt; from being replaced again, so A&B<C
        ' becomes A e B&lt;C.
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<Denominazione>" + TextBox13.Text.Replace("&", " e ").Replace("<", "&lt;").Replace(">", "&gt;") + "</Denominazione>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "</Anagrafica>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<RegimeFiscale>" + TextBox22.Text + "</RegimeFiscale>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</DatiAnagrafici>" + vbNewLine

        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<Sede>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Indirizzo>" + TextBox23.Text + "</Indirizzo>" + vbNewLine
        ' NumeroCivico is optional and is omitted when the box is empty.
        If TextBox24.Text <> "" Then SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<NumeroCivico>" + TextBox24.Text + "</NumeroCivico>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<CAP>" + TextBox25.Text + "</CAP>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Comune>" + TextBox26.Text + "</Comune>" + vbNewLine
        ' Parentheses are stripped, so a province typed as (MI) is written as MI.
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Provincia>" + TextBox27.Text.Replace("(", "").Replace(")", "") + "</Provincia>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Nazione>" + TextBox7.Text + "</Nazione>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</Sede>" + vbNewLine
        ' The REA registration block is included only when CheckBox3 is checked.
        If CheckBox3.Checked Then
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<IscrizioneREA>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Ufficio>" + TextBox11.Text + "</Ufficio>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<NumeroREA>" + TextBox12.Text + "</NumeroREA>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<StatoLiquidazione>" + ComboBox8.Text + "</StatoLiquidazione>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</IscrizioneREA>" + vbNewLine
        End If
        SystemCodeP = SystemCodeP + MyTab + MyTab + "</CedentePrestatore>" + vbNewLine

        SystemCodeP = SystemCodeP + MyTab + MyTab + "<CessionarioCommittente>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<DatiAnagrafici>" + vbNewLine
        ' The buyer's identifier is classified by length. Eleven characters go into IdFiscaleIVA
        ' with the country from VARCombobox7, and sixteen go into CodiceFiscale. Any other length
        ' writes neither element.
        If TextBox56.TextLength = 11 Then
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<IdFiscaleIVA>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<IdPaese>" + VARCombobox7 + "</IdPaese>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<IdCodice>" + TextBox56.Text + "</IdCodice>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "</IdFiscaleIVA>" + vbNewLine
        End If
        If TextBox56.TextLength = 16 Then
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<CodiceFiscale>" + TextBox56.Text + "</CodiceFiscale>" + vbNewLine
        End If
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Anagrafica>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<Denominazione>" + TextBox54.Text.Replace("&", " e ").Replace("<", "&lt;").Replace(">", "&gt;") + "</Denominazione>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "</Anagrafica>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</DatiAnagrafici>" + vbNewLine

        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<Sede>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Indirizzo>" + TextBox63.Text + "</Indirizzo>" + vbNewLine
        If TextBox62.Text <> "" Then SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<NumeroCivico>" + TextBox62.Text + "</NumeroCivico>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<CAP>" + TextBox61.Text + "</CAP>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Comune>" + TextBox60.Text + "</Comune>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Provincia>" + TextBox59.Text.Replace("(", "").Replace(")", "") + "</Provincia>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Nazione>" + TextBox8.Text + "</Nazione>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</Sede>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + "</CessionarioCommittente>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + "</FatturaElettronicaHeader>" + vbNewLine

        SystemCodeP = SystemCodeP + MyTab + "<FatturaElettronicaBody>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + "<DatiGenerali>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<DatiGeneraliDocumento>" + vbNewLine
        ' TipoDocumento comes from the class field CodTipoDocumento; the currency is fixed to EUR.
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<TipoDocumento>" + CodTipoDocumento + "</TipoDocumento>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Divisa>EUR</Divisa>" + vbNewLine
        ' The AAAA-MM-GG placeholder is removed, so an unfilled date gives an empty Data element.
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Data>" + TextBox74.Text.Replace("AAAA-MM-GG", "") + "</Data>" + vbNewLine
        ' The number is composed as number/year/suffix, where the year is the first four
        ' characters of the date text. For example, number 12, a date starting with year yyyy and
        ' suffix PA give 12/yyyy/PA. A date of four characters or fewer falls back to the literal
        ' /AAAA/PA.
        If TextBox74.TextLength > 4 Then
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Numero>" + TextBox75.Text + "/" + TextBox74.Text.Substring(0, 4) + "/" + TextBox1.Text + "</Numero>" + vbNewLine
        Else
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Numero>" + TextBox75.Text + "/AAAA/PA</Numero>" + vbNewLine
        End If
        ' The withholding amount is parsed whether or not CheckBox2 is checked, and it is later
        ' subtracted from the payment amount. Text that is not a number counts as 0.
        Try
            Ritenuta_Acconto_Porzione = CDbl(TextBox76.Text)
        Catch ex As Exception
            Ritenuta_Acconto_Porzione = 0
        End Try
        If CheckBox2.Checked = True Then
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<DatiRitenuta>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<TipoRitenuta>" + ComboBox13.Text + "</TipoRitenuta>" + vbNewLine
            ' Decimal commas are turned into dots because the XML numbers use a dot separator.
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<ImportoRitenuta>" + TextBox76.Text.Replace(",", ".") + "</ImportoRitenuta>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<AliquotaRitenuta>" + TextBox77.Text.Replace(",", ".") + "</AliquotaRitenuta>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<CausalePagamento>" + TextBox78.Text + "</CausalePagamento>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "</DatiRitenuta>" + vbNewLine
        End If
        ' The contribution amount in TextBox83 is parsed for the payment total; again, text that
        ' is not a number counts as 0.
        Try
            Totale_Ritenute_Porzione = CDbl(TextBox83.Text)
        Catch ex As Exception
            Totale_Ritenute_Porzione = 0
        End Try
        If CheckBox10.Checked = True Then
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<DatiCassaPrevidenziale>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<TipoCassa>" + ComboBox16.Text + "</TipoCassa>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<AlCassa>" + TextBox82.Text.Replace(",", ".") + "</AlCassa>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<ImportoContributoCassa>" + TextBox83.Text.Replace(",", ".") + "</ImportoContributoCassa>" + vbNewLine
            ' ImponibileCassa is written only when the contribution, as typed, is not the text
            ' 0.00.
            If TextBox83.Text.Replace(",", ".") <> "0.00" Then SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<ImponibileCassa>" + TextBox81.Text.Replace(",", ".") + "</ImponibileCassa>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<AliquotaIVA>" + TextBox84.Text.Replace(",", ".") + "</AliquotaIVA>" + vbNewLine
            ' Ritenuta is written only when ComboBox15 holds a value other than NO or empty.
            If ComboBox15.Text <> "NO" And ComboBox15.Text <> "" Then SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<Ritenuta>" + ComboBox15.Text + "</Ritenuta>" + vbNewLine
            ' The comparison is on text, so Natura is added only when the rate is typed exactly as
            ' 0.00 or 0,00.
            If TextBox84.Text.Replace(",", ".") = "0.00" Then SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<Natura>" + TextBox85.Text.Replace(",", ".") + "</Natura>" + vbNewLine
            If TextBox86.Text.Replace(",", ".") <> "" Then SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + MyTab + "<RiferimentoAmministrazione>" + TextBox86.Text.Replace(",", ".") + "</RiferimentoAmministrazione>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "</DatiCassaPrevidenziale>" + vbNewLine
        End If
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</DatiGeneraliDocumento>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + "</DatiGenerali>" + vbNewLine

        SystemCodeP = SystemCodeP + MyTab + MyTab + "<DatiBeniServizi>" + vbNewLine
        ' Writes one DettaglioLinee per grid row. The columns used are 0 unit of measure, 1
        ' quantity, 3 description, 5 line total, 6 VAT rate and 10 nature.
        For row = 0 To DataGridView1.RowCount - 1
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<DettaglioLinee>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<NumeroLinea>" + Int(row + 1).ToString + "</NumeroLinea>" + vbNewLine
            ' Descriptions get the same ampersand and bracket treatment as the party names.
            SystemCodeP &= MyTab + MyTab + MyTab + MyTab + "<Descrizione>" & DataGridView1.Item(3, row).Value.Replace("&", " e ").Replace("<", "&lt;").Replace(">", "&gt;") & "</Descrizione>" & vbNewLine
            ' After the comma becomes a dot, any doubled .00.00 ending is collapsed to a single
            ' .00.
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Quantita>" + ControlloDecimali(DataGridView1.Item(1, row).Value.ToString).Replace(",", ".").Replace(".00.00", ".00") + "</Quantita>" + vbNewLine
            SystemCodeP &= MyTab + MyTab + MyTab + MyTab + "<UnitaMisura>" & DataGridView1.Item(0, row).Value & "</UnitaMisura>" & vbNewLine
            ' The unit price is the line total divided by the quantity; a total of 100 and a
            ' quantity of 4 give 25. Dots are changed to commas before CDbl so the values parse
            ' with a comma separator, and the multiplications by 1 leave the values unchanged. A
            ' zero quantity makes the Double division yield infinity rather than throw.
            var_PrezzoUnitario = CDbl(DataGridView1.Item(5, row).Value.ToString.Replace(".", ",")) * 1 / (CDbl(DataGridView1.Item(1, row).Value.ToString.Replace(".", ",")) * 1) * 1
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<PrezzoUnitario>" + ControlloDecimali(var_PrezzoUnitario.ToString).Replace(",", ".") + "</PrezzoUnitario>" + vbNewLine
            var_PrezzoTotale = DataGridView1.Item(5, row).Value
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<PrezzoTotale>" + ControlloDecimali(var_PrezzoTotale.ToString).Replace(",", ".") + "</PrezzoTotale>" + vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<AliquotaIVA>" + ControlloDecimali(DataGridView1.Item(6, row).Value).Replace(",", ".") + "</AliquotaIVA>" + vbNewLine
            ' Natura is written only for lines whose formatted rate is 0.00.
            If ControlloDecimali(DataGridView1.Item(6, row).Value).Replace(",", ".") = "0.00" Then SystemCodeP &= MyTab + MyTab + MyTab + MyTab + "<Natura>" & DataGridView1.Item(10, row).Value & "</Natura>" & vbNewLine
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</DettaglioLinee>" + vbNewLine
        Next

        ' var_Tot_SPESE_DIVERSE_A stays 0 throughout. The per-rate arrays have five slots, indices
        ' 0 to 4, but the rate lookup fills only 0 to 3. var_Tot_IVA_SPESE_DIVERSE keeps its zeros
        ' when the grid is empty and is still summed into the payment amount later.
        Dim var_Tot_SPESE_DIVERSE_A As Double = 0
        Dim var_Tot_SPESE_DIVERSE_B() As Double = New Double(4) {}
        Dim var_Tot_IVA_SPESE_DIVERSE() As Double = New Double(4) {}
        ' The summary is built only when there are lines. The connection is opened if needed and
        ' is closed in the Finally block.
        If DataGridView1.RowCount > 0 Then
            If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
            Try
            ' The scratch table is emptied first so that only this invoice's lines are summarized;
            ' otherwise rows left from a previous call would be counted again.
            var_selConnection = "DELETE * FROM DatiRiepilogoLinee"
            objCommand15 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
            objAdapter = objCommand15.ExecuteScalar
            For col = 0 To DataGridView1.RowCount - 1
                var_TextBox12 = DataGridView1.Item(5, col).Value
                ' Each grid row becomes one table row: the rate from column 6, the nature with
                ' quotes doubled for SQL, accessory costs and rounding as 0, and the line total as
                ' the taxable amount. The tax is column 8 divided by 100 times the rate, so 200
                ' and 22 give 44. ID_Fattura is always 1, and EsigibilitaIVA comes from EsiIVA.
                var_selConnection = "INSERT INTO DatiRiepilogoLinee (ID_Riga,ID_Fattura,NumLinea,IVA,Natura,SpeseAccessorie,Arrotondamento,Imponibile,Imposta,EsigibilitaIVA,RifNormativa) " & _
                                    "VALUES " & _
                                    "(" & col & ",1," & Int(col + 1) & "," & DataGridView1.Item(6, col).Value & ",'" & DataGridView1.Item(10, col).Value.ToString.Replace("'", "''") & "',0,0," & ControlloDecimali(var_TextBox12).Replace(",", ".") & "," & ControlloDecimali((DataGridView1.Item(8, col).Value / 100) * DataGridView1.Item(6, col).Value).Replace(",", ".") & ",'" & EsiIVA & "','')"
                objCommand16 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                objAdapter = objCommand16.ExecuteScalar
            Next
            ' The row count decides whether any summary block is written at all.
            var_selConnection = "SELECT count(*) FROM DatiRiepilogoLinee"
            objCommand14 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
            objDataReader7 = objCommand14.ExecuteReader
            objDataReader7.Read()
            Dim Nl As Integer = objDataReader7(0)
            objDataReader7.Close()
            If Nl > 0 Then
                ' IV is the number of distinct rates, which sets how many DatiRiepilogo blocks the
                ' rate loop opens.
                var_selConnection = "SELECT count(*) FROM (Select distinct(IVA) FROM DatiRiepilogoLinee)"
                objCommand24 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                objDataReader9 = objCommand24.ExecuteReader
                objDataReader9.Read()
                Dim IV As Integer = objDataReader9(0)
                objDataReader9.Close()
                ' Counts the zero-rate lines; the zero-rate branch runs only when there is at
                ' least one.
                var_selConnection = "SELECT count(*) FROM DatiRiepilogoLinee WHERE IVA=0" 'IVA FUORI SCOPO A ZERO
                objCommand25 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                objDataReader10 = objCommand25.ExecuteReader
                objDataReader10.Read()
                Dim IV_Fuori_Scopo As Integer = objDataReader10(0)
                objDataReader10.Close()

                ' Both arrays are reset on each call. C holds the contribution assigned to a rate,
                ' and B holds the taxable base per rate slot.
                Dim var_Tot_SPESE_DIVERSE_C() As Double = New Double(4) {}
                For i = 0 To 4
                    var_Tot_SPESE_DIVERSE_C(i) = 0
                Next
                For i = 0 To 4
                    var_Tot_SPESE_DIVERSE_B(i) = 0
                Next

                var_selConnection = "SELECT distinct(IVA) FROM DatiRiepilogoLinee"
                objCommand28 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                objDataReader13 = objCommand28.ExecuteReader
                ' The loop runs once per distinct rate counted above and reads the reader in step,
                ' so the count query and this query must select the same set. Each zero-rate
                ' nature is written in its own DatiRiepilogo block.
                For i = 0 To IV - 1
                    SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<DatiRiepilogo>" + vbNewLine
                    objDataReader13.Read()
                    Dim iNdEx As Integer = 0
                    ' A non-zero rate is mapped to slot 0 to 3 by matching it against the rates in
                    ' Principale.IVA1 to IVA4. A rate that matches none of them keeps slot 0.
                    If (objDataReader13(0) <> 0) Then
                        Select Case objDataReader13(0)
                            Case Is = Principale.IVA1.Text
                                iNdEx = 0
                            Case Is = Principale.IVA2.Text
                                iNdEx = 1
                            Case Is = Principale.IVA3.Text
                                iNdEx = 2
                            Case Is = Principale.IVA4.Text
                                iNdEx = 3
                        End Select

                        'SOTTO RITENUTA
                        If CheckBox10.Checked = True Then
                            ' When the contribution block is on, the contribution is added only to
                            ' the base of the rate chosen in ComboBox5.
                            If ComboBox5.Text = objDataReader13(0) Then
                                var_Tot_SPESE_DIVERSE_C(iNdEx) = CDbl(TextBox83.Text)
                            End If
                        End If
                        'SOTTO RITENUTA

                        var_Tot_SPESE_DIVERSE_B(iNdEx) = DataGridView2.Item(0, iNdEx).Value * 1 + var_Tot_SPESE_DIVERSE_C(iNdEx) * 1
                        ' The tax for the slot is base / 100 * rate, with the % sign stripped from
                        ' column 1 and the result rounded to cents away from zero. For example,
                        ' 1040 at 22 gives 228.80. The value is kept for the payment amount.
                        var_Tot_IVA_SPESE_DIVERSE(iNdEx) = ControlloDecimali(Math.Round(var_Tot_SPESE_DIVERSE_B(iNdEx) / 100 * CDbl(DataGridView2.Item(1, iNdEx).Value.ToString.Replace("%", "")), 2, MidpointRounding.AwayFromZero))

                        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<AliquotaIVA>" + ControlloDecimali(objDataReader13(0)).Replace(",", ".") + "</AliquotaIVA>" + vbNewLine
                        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<ImponibileImporto>" + ControlloDecimali((var_Tot_SPESE_DIVERSE_B(iNdEx)).ToString).Replace(",", ".") + "</ImponibileImporto>" + vbNewLine
                        ' The same formula as above is computed again here, so the written tax
                        ' matches the stored one.
                        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Imposta>" + ControlloDecimali(Math.Round(var_Tot_SPESE_DIVERSE_B(iNdEx) / 100 * CDbl(DataGridView2.Item(1, iNdEx).Value.ToString.Replace("%", "")), 2, MidpointRounding.AwayFromZero)).Replace(",", ".") + "</Imposta>" + vbNewLine
                        ' Only the first row with this rate is read, so its EsigibilitaIVA and
                        ' RifNormativa stand for all lines at that rate. Empty values omit the
                        ' elements.
                        var_selConnection = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=" & objDataReader13(0)
                        objCommand99 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                        objDataReader14 = objCommand99.ExecuteReader
                        objDataReader14.Read()
                        If objDataReader14(0) <> "" Then SystemCodeP &= MyTab + MyTab + MyTab + MyTab + "<EsigibilitaIVA>" & objDataReader14(0) & "</EsigibilitaIVA>" & vbNewLine
                        If objDataReader14(1) <> "" Then SystemCodeP &= MyTab + MyTab + MyTab + MyTab + "<RiferimentoNormativo>" & objDataReader14(1) & "</RiferimentoNormativo>" & vbNewLine
                        objDataReader14.Close()

                    ElseIf IV_Fuori_Scopo > 0 Then
                        ' The distinct natures among zero-rate lines are counted first, so the
                        ' loop below reads its reader in step.
                        var_selConnection = "SELECT count(*) FROM (Select distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0)"
                        objCommand26 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                        objDataReader11 = objCommand26.ExecuteReader
                        objDataReader11.Read()
                        Dim IV_Fuori_Natura As Integer = objDataReader11(0)
                        objDataReader11.Close()
                        var_selConnection = "SELECT distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0"
                        objCommand27 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                        objDataReader12 = objCommand27.ExecuteReader
                        For j = 0 To IV_Fuori_Natura - 1
                            ' From the second nature on, the open block is closed and a new one is
                            ' opened, so each nature gets its own DatiRiepilogo. The outer loop's
                            ' opening and closing tags wrap the first and the last, so two natures
                            ' give two blocks.
                            If j > 0 Then SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</DatiRiepilogo>" + vbNewLine + MyTab + MyTab + MyTab + "<DatiRiepilogo>" + vbNewLine
                            objDataReader12.Read()
                            ' Totals for one nature; of these, only the taxable sum and the tax
                            ' sum are written.
                            var_selConnection = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & objDataReader12(0).ToString.Replace("'", "''") & "'"
                            objCommand29 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                            objDataReader16 = objCommand29.ExecuteReader
                            objDataReader16.Read()

                            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<AliquotaIVA>0.00</AliquotaIVA>" + vbNewLine
                            SystemCodeP &= MyTab + MyTab + MyTab + MyTab + "<Natura>" & objDataReader12(0) & "</Natura>" & vbNewLine
                            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<ImponibileImporto>" + ControlloDecimali(objDataReader16(2)).Replace(",", ".") + "</ImponibileImporto>" + vbNewLine
                            'EsigibilitaIVA (CODICE): Valori ammessi: I (esigibilità immediata), D (esigibilità differita), S (scissione dei pagamenti)
                            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<Imposta>" + ControlloDecimali((objDataReader16(3) - ((var_Tot_SPESE_DIVERSE_A) / 100 * objDataReader13(0))) / 10000).Replace(",", ".") + "</Imposta>" + vbNewLine
                            ' As with non-zero rates, the first row of this nature supplies
                            ' EsigibilitaIVA and RifNormativa.
                            var_selConnection = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & objDataReader12(0).ToString.Replace("'", "''") & "'"
                            objCommand100 = New OleDbCommand(CType(var_selConnection, String), objConnectionFTPA)
                            objDataReader15 = objCommand100.ExecuteReader
                            objDataReader15.Read()
                            If objDataReader15(0) <> "" Then SystemCodeP &= MyTab + MyTab + MyTab + MyTab + "<EsigibilitaIVA>" & objDataReader15(0) & "</EsigibilitaIVA>" & vbNewLine
                            If objDataReader15(1) <> "" Then SystemCodeP &= MyTab + MyTab + MyTab + MyTab + "<RiferimentoNormativo>" & objDataReader15(1) & "</RiferimentoNormativo>" & vbNewLine
                            objDataReader15.Close()
                            ' Both per-nature readers are closed inside the loop, before the next
                            ' nature's commands run.
                            objDataReader16.Close()
                        Next
                        objDataReader12.Close()
                    End If

                    ' Closes the block opened at the top of this iteration, or the last block
                    ' opened for a nature.
                    SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</DatiRiepilogo>" + vbNewLine
                Next
                objDataReader13.Close()
            End If
            Finally
                ' Runs even after an exception, closing any reader still open and then the
                ' connection. A connection that was already open on entry is therefore closed on
                ' exit too.
                For Each rdr As OleDbDataReader In New OleDbDataReader() {objDataReader7, objDataReader9, objDataReader10, objDataReader11, objDataReader12, objDataReader13, objDataReader14, objDataReader15, objDataReader16}
                    If rdr IsNot Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
                Next
                If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
            End Try
        End If

        SystemCodeP = SystemCodeP + MyTab + MyTab + "</DatiBeniServizi>" + vbNewLine

        SystemCodeP = SystemCodeP + MyTab + MyTab + "<DatiPagamento>" + vbNewLine
        ' The payment condition and method codes come from the class fields CodCondizioniPagamento
        ' and CodPagamento.
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<CondizioniPagamento>" + CodCondizioniPagamento + "</CondizioniPagamento>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "<DettaglioPagamento>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<ModalitaPagamento>" + CodPagamento + "</ModalitaPagamento>" + vbNewLine

        Dim sommaScadenza As Double
        ' The payment amount is the four taxable bases in DataGridView2 column 0, plus the
        ' contribution, plus the four per-rate taxes, minus the withholding. With a base of 1000,
        ' a contribution of 40, a tax of 228.80 and a withholding of 200, it is 1068.80. The taxes
        ' already include the contribution, while the bases do not, which is why the contribution
        ' is added separately.
        Try
            sommaScadenza = 0
            'SOTTO RITENUTA
            For i = 0 To 3
                sommaScadenza += DataGridView2.Item(0, i).Value
            Next
            sommaScadenza += Totale_Ritenute_Porzione
            For i = 0 To 3
                sommaScadenza += var_Tot_IVA_SPESE_DIVERSE(i)
            Next
            sommaScadenza = sommaScadenza - Ritenuta_Acconto_Porzione
            'SOTTO RITENUTA
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<ImportoPagamento>" + ControlloDecimali(sommaScadenza.ToString).Replace(",", ".") + "</ImportoPagamento>" + vbNewLine
        Catch ex As Exception
            ' Any failure, such as an empty cell or fewer than four rows in DataGridView2, writes
            ' 0.00 instead.
            SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<ImportoPagamento>0.00</ImportoPagamento>" + vbNewLine
        End Try
        ' The IBAN is written only when it is exactly 27 characters long; any other length omits
        ' it.
        If TextBox196.Text <> "" And TextBox196.TextLength = 27 Then SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + MyTab + "<IBAN>" + TextBox196.Text + "</IBAN>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + MyTab + "</DettaglioPagamento>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + MyTab + "</DatiPagamento>" + vbNewLine
        SystemCodeP = SystemCodeP + MyTab + "</FatturaElettronicaBody>" + vbNewLine
        SystemCodeP = SystemCodeP + "</p:FatturaElettronica>" + vbNewLine

        ' The finished text is kept in VARTextBox172 and shown in TextBox172; nothing is written
        ' to disk here.
        VARTextBox172 = SystemCodeP
        TextBox172.Text = VARTextBox172
    End Sub
#End Region

End Class
