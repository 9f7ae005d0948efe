' Builds an electronic invoice as an XML string by concatenating tab-indented tags, then shows the
' finished text in TextBox172. Seller data comes from the Mio* helpers, customer data from the
' form's text boxes, and each row of DataGridView1 becomes one DettaglioLinee element. For the
' summary section, every grid row is first written into the DatiRiepilogoLinee table of FTPADB.mdb
' in the startup folder, and then read back grouped by VAT rate and, for zero-rate rows, by
' Natura. The table is emptied at the start of each run, so while the method runs it holds only
' the current invoice's rows.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Security

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the form's controls directly, and also DataGridView2 and Principale.IVA1 to IVA4.
    ''' Those controls need to hold the current invoice's values before this runs, because the
    ''' summary totals come from them and not from the database sums.
    ''' </summary>
    Private Sub VisualizzazioneXML()

        ' cnx is opened only inside the summary block, and that block's Finally closes it again.
        Dim cnx As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\FTPADB.mdb;Persist Security Info=False")

        'QUINTO FOGLIO INIZIO

        Dim Imposta, TotaleNoNImp As Double
        ' Per-rate taxable totals, sized to slots 0 to 4 further down; only slots 0 to 3 can be
        ' picked by the rate matching.
        Dim CoImponib As Double()

        '-------------VARIABILI PER GENERARE XML-----------------------------------

        Dim Space As String
        Dim nsp As Object
        Dim i As Integer

        '-------------------------------------------------------------------------------

        Dim prova As String = ""

        ' Chr(9) is a tab; each nesting level of the output adds one, which affects only layout,
        ' not content.
        Space = Chr(9)
        Dim prova2 As String = ""
        ' Chr(34) is a double quote. No XML writer is used, so a value is escaped only where the
        ' code escapes it explicitly, as it does with SecurityElement.Escape on the customer
        ' fields.
        prova = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & _
                "?>" & vbCrLf
        ' The schemaLocation value is split across a line break; its closing quote is written by
        ' the next statement.
        prova &= "<p:FatturaElettronica xsi:schemaLocation=" & Chr(34) & "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2" & vbCrLf
        prova &= "fatturaordinaria_v1.2.xsd " & Chr(34) & _
                "" & " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & vbCrLf
        prova &= "xmlns:p=" & Chr(34) & "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2" & Chr(34) & vbCrLf
        ' The versione attribute carries the same FPR12 code that FormatoTrasmissione writes
        ' below.
        prova &= "xmlns:ds=" & Chr(34) & "http://www.w3.org/2000/09/xmldsig#" & Chr(34) & " versione=" & Chr(34) & "FPR12" & Chr(34) & ">" & vbCrLf
        prova &= Space & "<FatturaElettronicaHeader>" & vbCrLf
        prova &= Space & Space & "<DatiTrasmissione>" & vbCrLf
        prova &= Space & Space & Space & "<IdTrasmittente>" & vbCrLf
        prova &= Space & Space & Space & Space & "<IdPaese>IT</IdPaese>" & vbCrLf
        ' MioCF() fills both the transmitter IdCodice here and the seller's IdFiscaleIVA IdCodice
        ' in CedentePrestatore.
        prova &= Space & Space & Space & Space & "<IdCodice>" & MioCF() & "</IdCodice>" & vbCrLf
        prova &= Space & Space & Space & "</IdTrasmittente>" & vbCrLf
        ' CalcolaProgressivo() is called once per build, and its result is written as is.
        prova &= Space & Space & Space & "<ProgressivoInvio>" & CalcolaProgressivo() & "</ProgressivoInvio>" & vbCrLf
        prova &= Space & Space & Space & "<FormatoTrasmissione>FPR12</FormatoTrasmissione>" & vbCrLf
        prova &= Space & Space & Space & "<CodiceDestinatario>0000000</CodiceDestinatario>" & vbCrLf 'inserisci 7 zeri se non esiste PEC
        prova &= Space & Space & "</DatiTrasmissione>" & vbCrLf

        prova &= Space & Space & "<CedentePrestatore>" & vbCrLf

        prova &= Space & Space & Space & "<DatiAnagrafici>" & vbCrLf

        prova &= Space & Space & Space & Space & "<IdFiscaleIVA>" & vbCrLf
        prova &= Space & Space & Space & Space & Space & "<IdPaese>IT</IdPaese>" & vbCrLf

        prova &= Space & Space & Space & Space & Space & "<IdCodice>" & MioCF() & "</IdCodice>" & vbCrLf  'NORMATIVAFATTURE
        prova &= Space & Space & Space & Space & "</IdFiscaleIVA>" & vbCrLf

        prova &= Space & Space & Space & Space & "<Anagrafica>" & vbCrLf

        ' Ampersands are turned into the letter e rather than into an entity, so the seller name
        ' never introduces an & into the markup.
        prova &= Space & Space & Space & Space & Space & "<Denominazione>" & MioDenominazione.Replace("&", "e") & "</Denominazione>" & vbCrLf

        prova &= Space & Space & Space & Space & "</Anagrafica>" & vbCrLf
        prova &= Space & Space & Space & Space & "<RegimeFiscale>RF18</RegimeFiscale>" & vbCrLf 'NORMATIVAFATTURE
        prova &= Space & Space & Space & "</DatiAnagrafici>" & vbCrLf

        prova &= Space & Space & Space & "<Sede>" & vbCrLf

        prova &= Space & Space & Space & Space &
                    "<Indirizzo>" & MioVia() & "</Indirizzo>" & vbCrLf 'NORMATIVAFATTURE

        prova &= Space & Space & Space & Space & "<NumeroCivico>" & MioNciv() & "</NumeroCivico>" & vbCrLf 'NORMATIVAFATTURE

        prova &= Space & Space & Space & Space & "<CAP>" & MioCAP() & "</CAP>" & vbCrLf 'NORMATIVAFATTURE
        prova &= Space & Space & Space & Space & "<Comune>" & MioComune() & "</Comune>" & vbCrLf 'NORMATIVAFATTURE
        ' Parentheses are stripped, so a province held as "(XX)" is written as "XX".
        prova &= Space & Space & Space & Space & "<Provincia>" & MioProvincia.Replace("(", "").Replace(")", "") & "</Provincia>" & vbCrLf 'NORMATIVAFATTURE
        prova &= Space & Space & Space & Space & "<Nazione>IT</Nazione>" & vbCrLf 'NORMATIVAFATTURE
        prova &= Space & Space & Space & "</Sede>" & vbCrLf
        prova &= Space & Space & "</CedentePrestatore>" & vbCrLf

        prova &= Space & Space & "<CessionarioCommittente>" & vbCrLf

        prova &= Space & Space & Space & "<DatiAnagrafici>" & vbCrLf

        ' Exactly one customer identifier is written: IdFiscaleIVA built from TextBox8 when that
        ' box has text, otherwise CodiceFiscale from TextBox9.
        If TextBox8.Text <> "" Then

            prova &= Space & Space & Space & Space & "<IdFiscaleIVA>" & vbCrLf
            prova &= Space & Space & Space & Space & Space & "<IdPaese>IT</IdPaese>" & vbCrLf 'NORMATIVAFATTURE
            prova &= Space & Space & Space & Space & Space & "<IdCodice>" & TextBox8.Text & "</IdCodice>" & vbCrLf 'NORMATIVAFATTURE
            prova &= Space & Space & Space & Space & "</IdFiscaleIVA>" & vbCrLf
        Else
            prova &= Space & Space & Space & Space & "<CodiceFiscale>" & TextBox9.Text & "</CodiceFiscale>" & vbCrLf
        End If


        prova &= Space & Space & Space & Space & "<Anagrafica>" & vbCrLf

        ' TextBox19 and TextBox21 are joined with a space before escaping, so two empty boxes give
        ' a Denominazione of a single space.
        prova &= Space & Space & Space & Space & Space & "<Denominazione>" & SecurityElement.Escape(TextBox19.Text & " " & TextBox21.Text) & "</Denominazione>" & vbCrLf

        prova &= Space & Space & Space & Space & "</Anagrafica>" & vbCrLf

        prova &= Space & Space & Space & "</DatiAnagrafici>" & vbCrLf

        prova &= Space & Space & Space & "<Sede>" & vbCrLf

        prova &= Space & Space & Space & Space & "<Indirizzo>" & SecurityElement.Escape(TextBox4.Text) & "</Indirizzo>" & vbCrLf 'NORMATIVAFATTURE
        ' NumeroCivico is left out completely for the customer when TextBox5 is empty; the
        ' seller's NumeroCivico is always written.
        If TextBox5.Text <> "" Then
            prova &= Space & Space & Space & Space & "<NumeroCivico>" & SecurityElement.Escape(TextBox5.Text) & "</NumeroCivico>" & vbCrLf 'NORMATIVAFATTURE
        End If
        prova &= Space & Space & Space & Space & "<CAP>" & SecurityElement.Escape(TextBox7.Text) & "</CAP>" & vbCrLf 'NORMATIVAFATTURE
        prova &= Space & Space & Space & Space & "<Comune>" & SecurityElement.Escape(TextBox3.Text) & "</Comune>" & vbCrLf 'NORMATIVAFATTURE
        ' Parentheses are removed before escaping, as is done for the seller province.
        prova &= Space & Space & Space & Space & "<Provincia>" & SecurityElement.Escape(TextBox22.Text.Replace("(", "").Replace(")", "")) & "</Provincia>" & vbCrLf 'NORMATIVAFATTURE
        prova &= Space & Space & Space & Space & "<Nazione>IT</Nazione>" & vbCrLf 'NORMATIVAFATTURE
        prova &= Space & Space & Space & "</Sede>" & vbCrLf

        prova &= Space & Space & "</CessionarioCommittente>" & vbCrLf

        prova &= Space & "</FatturaElettronicaHeader>" & vbCrLf

        prova &= Space & "<FatturaElettronicaBody>" & vbCrLf

        prova &= Space & Space & "<DatiGenerali>" & vbCrLf

        prova &= Space & Space & Space & "<DatiGeneraliDocumento>" & vbCrLf

        ' Document type and currency are fixed values for every invoice built here.
        prova &= Space & Space & Space & Space & "<TipoDocumento>TD01</TipoDocumento>" & vbCrLf 'NORMATIVAFATTURE
        prova &= Space & Space & Space & Space & "<Divisa>EUR</Divisa>" & vbCrLf 'NORMATIVAFATTURE

        prova &= Space & Space & Space & Space & "<Data>" & DataFtPr() & "</Data>" & vbCrLf 'NORMATIVAFATTURE
        ' The number joins three combo boxes with slashes; for example, "12", "X" and "3" give
        ' "12/X/3".
        prova &= Space & Space & Space & Space & "<Numero>" & ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox11.Text & "</Numero>" & vbCrLf 'NORMATIVAFATTURE

        Try
            TotaleNoNImp = "0.00"
        Catch Escc As Exception
            TotaleNoNImp = 0.0
        End Try

        Try
            Imposta = "0.00"
        Catch Escc As Exception
            Imposta = 0.0
        End Try

        prova &= Space & Space & Space & "</DatiGeneraliDocumento>" & vbCrLf

        prova &= Space & Space & "</DatiGenerali>" & vbCrLf

        prova &= Space & Space & "<DatiBeniServizi>" & vbCrLf


        ' One DettaglioLinee per grid row. The columns read are 0 unit, 1 quantity, 3 description,
        ' 5 line total, 6 rate and 10 Natura, and NumeroLinea is the 1-based row index.
        For i = 0 To DataGridView1.RowCount - 1
            prova &= Space & Space & Space & "<DettaglioLinee>" & vbCrLf
            prova &= Space & Space & Space & Space & "<NumeroLinea>" & Int(i + 1).ToString & "</NumeroLinea>" & vbCrLf
            ' Concatenating with "" turns a Nothing cell into an empty string. The & is replaced
            ' first so that the entities produced by the later replacements are not escaped a
            ' second time.
            prova &= Space & Space & Space & Space & "<Descrizione>" & ("" & DataGridView1.Item(3, i).Value).Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</Descrizione>" & vbCrLf
            prova &= Space & Space & Space & Space & "<Quantita>" & DataGridView1.Item(1, i).Value.Replace(",", ".") & "</Quantita>" & vbCrLf 'l'ho messa nel codice su VB
            prova &= Space & Space & Space & Space & "<UnitaMisura>" & DataGridView1.Item(0, i).Value & "</UnitaMisura>" & vbCrLf

            ' Unit price is line total divided by quantity; for example, 25.50 over 3 gives 8.5.
            ' Both values have dots turned into commas and go through CDbl with the current
            ' culture, so this step depends on a comma-decimal culture. A zero quantity gives
            ' Infinity from the Double division instead of throwing.
            Dim PrezzoP = (((CDbl(DataGridView1.Item(5, i).Value.ToString.Replace(".", ",")) * 1) / (CDbl(DataGridView1.Item(1, i).Value.ToString.Replace(".", ",")) * 1)) * 1) 'PREZZO UNITARIO 
            prova &= Space & Space & Space & Space & "<PrezzoUnitario>" & ControlloDecimali(PrezzoP.ToString).Replace(",", ".") & "</PrezzoUnitario>" & vbCrLf  'NORMATIVAFATTURE
            ' Parsed with the invariant culture after commas become dots, so "25,50" and "25.50"
            ' both give 25.5.
            Dim PrezzoTotale = Double.Parse(DataGridView1.Item(5, i).Value.ToString.Replace(",", "."), CultureInfo.InvariantCulture)
            prova &= Space & Space & Space & Space & "<PrezzoTotale>" & ControlloDecimali(PrezzoTotale.ToString).Replace(",", ".") & "</PrezzoTotale>" & vbCrLf 'NORMATIVAFATTURE
            prova &= Space & Space & Space & Space & "<AliquotaIVA>" & ControlloDecimali(DataGridView1.Item(6, i).Value).Replace(",", ".") & "</AliquotaIVA>" & vbCrLf 'NORMATIVAFATTURE

            ' Natura is written only when the rate cell equals the text "0.00"; a cell holding "0"
            ' or "0,00" does not match.
            If DataGridView1.Item(6, i).Value = "0.00" Then
                prova &= Space & Space & Space & Space & "<Natura>" & DataGridView1.Item(10, i).Value & "</Natura>" & vbCrLf
            End If
            prova &= Space & Space & Space & "</DettaglioLinee>" & vbCrLf

        Next


        Dim strPassa As String
        ' "S" is stored as EsigibilitaIVA on every summary row and later copied back into each
        ' DatiRiepilogo.
        strPassa = "S"
        ' Diff stays 0.0 throughout, so it contributes nothing to the zero-rate Imposta
        ' expression.
        Dim Diff As Double = 0.0


        Dim SommaIva As Double()
        ' Both arrays get slots 0 to 4, matching the four rate slots chosen by the Select Case
        ' plus one spare.
        ReDim CoImponib(4)
        ReDim SommaIva(4)


        'DESTRO - DATI DEGLI IMPONIBILI E DELLE IMPOSTE PER OGNI ALIQUOTA IVA------------DATIRIEPILOGO-------------

        If DataGridView1.RowCount > 0 Then
            ' The Finally closes cnx even when a query or a parse throws. The exception still
            ' propagates, so TextBox172 is then left unchanged.
            Try

            If cnx.State = ConnectionState.Closed Then
                cnx.Open()
            End If

            Dim CMD10, CMD11, CMD20, CMD22, CMD3, CMD30 As OleDbCommand
            Dim DA10, DA11 As OleDbDataAdapter
            Dim DR10, DR11, DR20, DR22, DR3, DR30 As OleDbDataReader
            Dim y1, y2, i4, i3, B4, K4 As Integer
            Dim imponibile3 As Double()
            ' The table is emptied so that the counts, distinct lists and sums below see only this
            ' invoice's rows.
            nsp = "DELETE * FROM DatiRiepilogoLinee"
            CMD10 = New OleDbCommand(nsp, cnx)

            DA10 = CMD10.ExecuteScalar

            For i = 0 To DataGridView1.RowCount - 1
                Dim x1 = Double.Parse(DataGridView1.Item(5, i).Value.ToString.Replace(",", "."), CultureInfo.InvariantCulture)
                ' Every row is stored with ID_Fattura 1, the Natura from column 10, an empty
                ' RifNormativa, zero accessory costs and rounding, and strPassa as EsigibilitaIVA.
                nsp = "INSERT INTO DatiRiepilogoLinee (ID_Riga,ID_Fattura,NumLinea,IVA,Natura,SpeseAccessorie,Arrotondamento,Imponibile,Imposta,EsigibilitaIVA,RifNormativa) VALUES "   ' INSERIAMO RIGHE IN ORDINE AL CONTENUTO DEL DATAGRIDVIEW
                ' OleDb parameters are positional, so the AddWithValue calls must follow the order
                ' of the question marks: ID_Riga, NumLinea, IVA, Natura, Imponibile, Imposta,
                ' EsigibilitaIVA.
                nsp &= "(?,1,?,?,?,0,0,?,?,?,'')"
                CMD11 = New OleDb.OleDbCommand(nsp, cnx)
                ' ID_Riga is the 0-based grid index, while NumLinea repeats the 1-based number
                ' written in the XML.
                CMD11.Parameters.AddWithValue("@ID_Riga", i)
                CMD11.Parameters.AddWithValue("@NumLinea", i + 1)
                ' The rate cell is parsed with the invariant culture, so a comma-decimal rate such
                ' as "22,00" would fail here.
                CMD11.Parameters.AddWithValue("@IVA", Double.Parse(DataGridView1.Item(6, i).Value.ToString, CultureInfo.InvariantCulture))
                CMD11.Parameters.AddWithValue("@Natura", Convert.ToString(DataGridView1.Item(10, i).Value))
                CMD11.Parameters.AddWithValue("@Imponibile", Double.Parse(ControlloDecimali(x1).Replace(",", "."), CultureInfo.InvariantCulture))
                ' Per-line tax is column 8 divided by 100 times the rate in column 6; for example,
                ' 200 at 22 gives 44.
                CMD11.Parameters.AddWithValue("@Imposta", Double.Parse(ControlloDecimali((DataGridView1.Item(8, i).Value / 100) * DataGridView1.Item(6, i).Value).Replace(",", "."), CultureInfo.InvariantCulture))
                CMD11.Parameters.AddWithValue("@EsigibilitaIVA", strPassa)

                DA11 = CMD11.ExecuteScalar

            Next

            'INSIEME VARIABILI

            nsp = "SELECT count(*) FROM DatiRiepilogoLinee"
            CMD20 = New OleDbCommand(nsp, cnx)
            DR20 = CMD20.ExecuteReader

            DR20.Read()
            ' y1 is the row count just inserted, so it is greater than zero whenever the grid had
            ' rows and every insert succeeded.
            y1 = DR20.Item(0)
            DR20.Close()

            If y1 > 0 Then
                'CONTO IVA
                nsp = "SELECT count(*) FROM (Select distinct(IVA) FROM DatiRiepilogoLinee)"
                CMD22 = New OleDbCommand(nsp, cnx)
                DR22 = CMD22.ExecuteReader

                DR22.Read()
                ' y2 is the number of distinct rates and sets how many DatiRiepilogo blocks the
                ' loop below opens.
                y2 = DR22.Item(0)
                DR22.Close()

                'CONTO 0
                nsp = "SELECT count(*) FROM DatiRiepilogoLinee WHERE IVA=0"
                CMD3 = New OleDbCommand(nsp, cnx)
                DR3 = CMD3.ExecuteReader

                DR3.Read()
                ' i3 counts zero-rate rows and gates the Natura branch.
                i3 = DR3.Item(0)
                DR3.Close()

                ReDim imponibile3(4)

                For i = 0 To 4
                    imponibile3(i) = 0
                Next

                For i = 0 To 4
                    CoImponib(i) = 0
                Next

                nsp = "SELECT distinct(IVA) FROM DatiRiepilogoLinee"
                CMD20 = New OleDbCommand(nsp, cnx)
                DR20 = CMD20.ExecuteReader

                ' DR20 stays open and is advanced once per block, while other commands run on the
                ' same connection inside the loop.
                For i = 0 To y2 - 1

                    prova &= Space & Space & Space & "<DatiRiepilogo>" & vbCrLf
                    DR20.Read()

                    ' Reset on each pass, so a rate that matches none of IVA1 to IVA4 falls into
                    ' slot 0.
                    i4 = 0
                    If DR20.Item(0) <> 0 Then
                        ' The rate read from the database is compared with the text of
                        ' Principale.IVA1 to IVA4; the matching slot selects the DataGridView2 row
                        ' whose column 0 holds the taxable amount and column 1 the rate.
                        Select Case DR20.Item(0)
                            Case Is = Principale.IVA1.Text
                                i4 = 0
                            Case Is = Principale.IVA2.Text
                                i4 = 1
                            Case Is = Principale.IVA3.Text
                                i4 = 2
                            Case Is = Principale.IVA4.Text
                                i4 = 3
                        End Select

                        ' imponibile3 is all zeros at this point, so CoImponib equals the
                        ' DataGridView2 taxable value for the slot.
                        CoImponib(i4) = (DataGridView2.Item(0, i4).Value * 1) + (imponibile3(i4) * 1)
                        ' Tax is the taxable amount divided by 100 times the rate with any "%"
                        ' removed, rounded to 2 decimals half away from zero; for example, 150 at
                        ' "22%" gives 33.
                        SommaIva(i4) = (ControlloDecimali(Math.Round(CoImponib(i4) / 100 * DataGridView2.Item(1, i4).Value.ToString.Replace("%", ""), 2, MidpointRounding.AwayFromZero)))

                        prova &= Space & Space & Space & Space & "<AliquotaIVA>" & ControlloDecimali(DR20.Item(0)).Replace(",", ".") & "</AliquotaIVA>" & vbCrLf 'NORMATIVAFATTURE
                        prova &= Space & Space & Space & Space & "<ImponibileImporto>" & ControlloDecimali(CoImponib(i4).ToString).Replace(",", ".") & "</ImponibileImporto>" & vbCrLf 'NORMATIVAFATTURE
                        ' The same formula as SommaIva is evaluated again for the output, so both
                        ' values agree.
                        prova &= Space & Space & Space & Space & "<Imposta>" & ControlloDecimali(Math.Round(CoImponib(i4) / 100 * DataGridView2.Item(1, i4).Value.ToString.Replace("%", ""), 2, MidpointRounding.AwayFromZero)).Replace(",", ".") & "</Imposta>" & vbCrLf 'NORMATIVAFATTURE

                        'AGGIUNGIAMO ANCHE EsigibilitaIVA E RifNormativa
                        nsp = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=?"
                        ' Only the first row found for this rate is read. Every row was stored
                        ' with EsigibilitaIVA "S" and an empty RifNormativa, so in practice only
                        ' EsigibilitaIVA is written.
                        CMD10 = New OleDbCommand(nsp, cnx)
                        CMD10.Parameters.AddWithValue("@IVA", DR20.Item(0))
                        DR10 = CMD10.ExecuteReader

                        DR10.Read()
                        If DR10.Item(0) <> "" Then
                            prova &= Space & Space & Space & Space & "<EsigibilitaIVA>" & DR10.Item(0) & "</EsigibilitaIVA>" & vbCrLf
                        End If
                        If DR10.Item(1) <> "" Then
                            prova &= Space & Space & Space & Space & "<RiferimentoNormativo>" & DR10.Item(1) & "</RiferimentoNormativo>" & vbCrLf
                        End If
                        DR10.Close()


                    ElseIf i3 > 0 Then
                        ' Zero-rate branch: each distinct Natura among zero-rate rows adds its own
                        ' AliquotaIVA, Natura, ImponibileImporto and Imposta group inside the
                        ' single DatiRiepilogo opened above.
                        nsp = "SELECT count(*) FROM (Select distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0)"
                        CMD11 = New OleDbCommand(nsp, cnx)
                        DR11 = CMD11.ExecuteReader

                        DR11.Read()
                        B4 = DR11.Item(0)
                        DR11.Close()

                        nsp = "SELECT distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0"
                        CMD10 = New OleDbCommand(nsp, cnx)
                        DR10 = CMD10.ExecuteReader

                        ' B4, counted just above, bounds the reads of DR10, so each Read lands on
                        ' a distinct Natura.
                        For K4 = 0 To B4 - 1
                            DR10.Read()
                            ' The sums are restricted to one Natura, so ImponibileImporto is the
                            ' total Imponibile of the zero-rate lines sharing that code.
                            nsp = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura=?"
                            CMD30 = New OleDbCommand(nsp, cnx)
                            CMD30.Parameters.AddWithValue("@Natura", DR10.Item(0).ToString)
                            DR30 = CMD30.ExecuteReader

                            DR30.Read()
                            prova &= Space & Space & Space & Space & "<AliquotaIVA>0.00</AliquotaIVA>" & vbCrLf 'NORMATIVAFATTURE
                            prova &= Space & Space & Space & Space & "<Natura>" & DR10.Item(0) & "</Natura>" & vbCrLf
                            prova &= Space & Space & Space & Space & "<ImponibileImporto>" & ControlloDecimali(DR30.Item(2)).Replace(",", ".") & "</ImponibileImporto>" & vbCrLf 'NORMATIVAFATTURE
                            prova &= Space & Space & Space & Space & "<Imposta>" & ControlloDecimali((DR30.Item(3) - ((Diff / 100) * DR20.Item(0))) / 10000).Replace(",", ".") & "</Imposta>" & vbCrLf


                            'ESIGIBILITAIVA-------RIFNORMATIVANORMATIVA
                            nsp = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura=?"
                            ' As in the nonzero branch, only the first matching row supplies
                            ' EsigibilitaIVA and RifNormativa.
                            CMD20 = New OleDbCommand(nsp, cnx)
                            CMD20.Parameters.AddWithValue("@Natura", DR10.Item(0).ToString)
                            DR22 = CMD20.ExecuteReader

                            DR22.Read()
                            If DR22.Item(0) <> "" Then
                                prova &= Space & Space & Space & Space & "<EsigibilitaIVA>" & DR22.Item(0) & "</EsigibilitaIVA>" & vbCrLf
                            End If
                            If DR22.Item(1) <> "" Then
                                prova &= Space & Space & Space & Space & "<RiferimentoNormativo>" & DR22.Item(1) & "</RiferimentoNormativo>" & vbCrLf
                            End If
                            DR22.Close()

                            ' DR30 and DR22 are closed within each Natura pass, and DR10 after the
                            ' loop, before the next rate is read.
                            DR30.Close()
                        Next
                        DR10.Close()
                    End If

                    ' Every rate pass closes its block here, including a pass that matches neither
                    ' branch, which writes an empty DatiRiepilogo.
                    prova &= Space & Space & Space & "</DatiRiepilogo>" & vbCrLf

                Next

                DR20.Close()

            End If

            Finally
            ' cnx is closed here whether or not the summary block completed.
            If cnx.State = ConnectionState.Open Then
                cnx.Close()
            End If
            End Try

        End If

        ' With an empty grid the summary block is skipped, and DatiBeniServizi closes with no
        ' DettaglioLinee or DatiRiepilogo inside.
        prova &= Space & Space & "</DatiBeniServizi>" & vbCrLf

        prova &= Space & "</FatturaElettronicaBody>" & vbCrLf

        prova &= "</p:FatturaElettronica>" & vbCrLf


        'QUINTO FOGLIO FINE

        prova2 = prova

        ' The XML is only placed in TextBox172; no file is written here.
        TextBox172.Text = prova2

        ' objConnection is a separate connection from cnx, and it is closed here only if it was
        ' open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


End Class
