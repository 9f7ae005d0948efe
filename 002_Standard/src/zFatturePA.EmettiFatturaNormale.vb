' For each invoice row in DataGridView1, writes a complete invoice to MySQL: a Fatture header is
' inserted, its ID is read back, and every later row (issuer, VAT rates, customer, body lines,
' link and log) is keyed to that ID. Body lines come from the other grids, matched to the invoice
' by the key in column 1 of DataGridView1. The order is fixed: a title line, then item lines from
' DataGridView2, then one optional total-adjustment line from DataGridView6, then pension-fund
' lines from DataGridView5. The shared objConnection is opened at the start if closed and closed
' after the last invoice.
Imports System.Net.Mail
Imports System.ServiceModel.MsmqIntegration
Imports System.CodeDom
Imports Microsoft.CSharp
Imports System.ComponentModel.DataAnnotations
Imports MySql.Data.MySqlClient

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Invoice rows: column 1 is the key, column 3 is the text used in the log entry, column 4 is
    ''' the date text, column 5 is the number and column 6 is the series.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView6 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView5 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Item rows, linked to an invoice when column 1 equals its key; column 3 is also used to match
    ''' rows in DataGridView3 and DataGridView16.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Supplies the CODICE value for an item when both of its first two key columns match the item.
    ''' </summary>
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Per-item adjustments: column 3 holds SC (subtracted) or MG (added), and column 5 holds the
    ''' amount.
    ''' </summary>
    Friend WithEvents DataGridView16 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Issuer fields: TextBox13 is the name, TextBox23 the street, TextBox25 the postal code,
    ''' TextBox26 the city, TextBox11 the VAT number, TextBox12 the CF value, and ComboBox3 the
    ''' country.
    ''' </summary>
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, the customer row's Intestazione is "R"; otherwise it is "CN".
    ''' </summary>
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Each statement runs and commits on its own, with no enclosing transaction. If an exception
    ''' occurs partway, the rows already written stay in place, and the connection is left open
    ''' because the closing step at the end is skipped.
    ''' </summary>
    Private Sub emettifatturaNORMALE()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        For m = 0 To DataGridView1.RowCount - 1
            Dim n As Integer = DataGridView1.Item(5, m).Value
            Dim NN As String = DataGridView1.Item(1, m).Value
            ' The date text must have a year at positions 0-3, a month at 5-6 and a day at 8-9, as
            ' in a yyyy-MM-dd layout. Text shorter than ten characters throws, and non-numeric
            ' parts fail the implicit conversion to Integer.
            Dim GG As Integer = DataGridView1.Item(4, m).Value.ToString.Substring(8, 2)
            Dim MM As Integer = DataGridView1.Item(4, m).Value.ToString.Substring(5, 2)
            Dim AA As Integer = DataGridView1.Item(4, m).Value.ToString.Substring(0, 4)
            Dim strsql As String = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES"
            ' Pagamento, ST, SIN, SIM, ARTIVA, IPC and MarchioCE are always written as empty
            ' strings or 0 by this routine.
            strsql = strsql & " (@Numero,@Giorno,@Mese,@Anno,'',0,0,0,'',@Numerazione,0,'')"
            Dim cmdAdd As New MySqlCommand(strsql, objConnection)
            cmdAdd.Parameters.AddWithValue("@Numero", n)
            cmdAdd.Parameters.AddWithValue("@Giorno", GG)
            cmdAdd.Parameters.AddWithValue("@Mese", MM)
            cmdAdd.Parameters.AddWithValue("@Anno", AA)
            ' Prefixing "" turns an empty cell into an empty series rather than passing a null
            ' object.
            cmdAdd.Parameters.AddWithValue("@Numerazione", "" & DataGridView1.Item(6, m).Value)
            ' The header has to exist before the SELECT below can find its ID.
            Dim drAdd As MySqlDataAdapter = cmdAdd.ExecuteScalar
            Dim numerazione As String
            numerazione = ""
            ' The series is appended as "/series" to the title line only when it is not blank. For
            ' example, number 12 with series "A" gives "N°12/A".
            If ("" & DataGridView1.Item(6, m).Value).Trim(" "c) <> "" Then numerazione = "/" & DataGridView1.Item(6, m).Value
            Dim StrragsocialeMittente As String
            StrragsocialeMittente = TextBox13.Text
            Dim SVia, Scitta, SNCivico, SCAP, SStato, Spartitaiva, Srag, Sanno, NMercato, LogoNomeFile As String
            SVia = TextBox23.Text
            SNCivico = TextBox24.Text
            Scitta = TextBox26.Text
            SCAP = TextBox25.Text
            SStato = ComboBox3.Text
            Spartitaiva = TextBox11.Text
            Srag = TextBox12.Text

            ' The register and logo are always stored as empty strings for this kind of invoice.
            NMercato = ""
            LogoNomeFile = ""
            ' The new invoice's ID is looked up by the number, year and series that were just
            ' inserted. Every later row is keyed to that ID, so these three parameters must stay
            ' identical to the INSERT above. If several rows match, the one with the highest ID is
            ' used. If no row matches, reading the item throws.
            strsql = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione ORDER BY ID DESC LIMIT 1"
            Dim cmdx As New MySqlCommand(strsql, objConnection)
            cmdx.Parameters.AddWithValue("@Numero", n)
            cmdx.Parameters.AddWithValue("@Anno", AA)
            cmdx.Parameters.AddWithValue("@Numerazione", "" & DataGridView1.Item(6, m).Value)
            Dim drrx As MySqlDataReader = cmdx.ExecuteReader()
            Dim ultimafat As Integer
            Try
                drrx.Read()
                ultimafat = drrx.Item(0)
            Finally
                drrx.Close()
            End Try
            strsql = "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim cmdADD2 As New MySqlCommand(strsql, objConnection)
            cmdADD2.Parameters.AddWithValue("@Fattura", ultimafat)
            cmdADD2.Parameters.AddWithValue("@Nome", StrragsocialeMittente)
            cmdADD2.Parameters.AddWithValue("@Via", SVia)
            cmdADD2.Parameters.AddWithValue("@N", SNCivico)
            cmdADD2.Parameters.AddWithValue("@CAP", SCAP)
            cmdADD2.Parameters.AddWithValue("@Citta", Scitta)
            cmdADD2.Parameters.AddWithValue("@Stato", SStato)
            cmdADD2.Parameters.AddWithValue("@Piva", Spartitaiva)
            ' The CF column receives the text of TextBox12, not the VAT number.
            cmdADD2.Parameters.AddWithValue("@CF", Srag)
            cmdADD2.Parameters.AddWithValue("@Reg", NMercato)
            cmdADD2.Parameters.AddWithValue("@Logo", LogoNomeFile)
            Dim DRADD2 As MySqlDataAdapter = cmdADD2.ExecuteScalar
            strsql = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@IDFattura,@IVA1,@IVA2,@IVA3,@IVA4)"
            Dim cmdADD3 As New MySqlCommand(strsql, objConnection)
            cmdADD3.Parameters.AddWithValue("@IDFattura", ultimafat)
            ' The four VAT rates are copied as text from the main form, so every invoice in this
            ' run gets the same values.
            cmdADD3.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
            cmdADD3.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
            cmdADD3.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
            cmdADD3.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
            Dim DRADD3 As MySqlDataAdapter = cmdADD3.ExecuteScalar
            Dim DDT As String = ""
            If RadioButton1.Checked = True Then
                DDT = "R"
            Else
                DDT = "CN"
            End If
            strsql = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,"
            strsql += "Nome,Via,N,CAP,"
            strsql += "Città,Piva,CF,"
            strsql += "Stato,Provincia,Intestazione) VALUES "
            strsql += "(@Fattura,@RagSociale,@Cognome,"
            strsql += "@Nome,@Via,@N,@CAP"
            strsql += ",@Citta,@Piva,@CF"
            strsql += ",@Stato,@Provincia,@Intestazione)"
            cmdADD = New MySqlCommand(strsql, objConnection)
            cmdADD.Parameters.AddWithValue("@Fattura", ultimafat)
            cmdADD.Parameters.AddWithValue("@RagSociale", TextBox54.Text)
            cmdADD.Parameters.AddWithValue("@Cognome", TextBox52.Text)
            cmdADD.Parameters.AddWithValue("@Nome", TextBox53.Text)
            cmdADD.Parameters.AddWithValue("@Via", TextBox63.Text)
            cmdADD.Parameters.AddWithValue("@N", TextBox62.Text)
            cmdADD.Parameters.AddWithValue("@CAP", TextBox61.Text)
            cmdADD.Parameters.AddWithValue("@Citta", TextBox60.Text)
            cmdADD.Parameters.AddWithValue("@Piva", TextBox56.Text)
            cmdADD.Parameters.AddWithValue("@CF", TextBox55.Text)
            cmdADD.Parameters.AddWithValue("@Stato", ComboBox8.Text)
            cmdADD.Parameters.AddWithValue("@Provincia", TextBox59.Text)
            cmdADD.Parameters.AddWithValue("@Intestazione", DDT)
            DRADD = cmdADD.ExecuteScalar


            ' The first body line is a title row, holding the invoice label with zero quantity,
            ' prices and adjustment and "0" in the AliquotaIVA column.
            Dim PrezzoTotale As Double = 0
            Dim NF As String
            NF = "Fattura Elettronica N°" & n & numerazione & " Anno:" & AA
            Dim um, quant, piva, imponibile, importoIva, idDet, prez3 As String
            um = ""
            quant = "0"
            piva = ""
            imponibile = "0"
            importoIva = "0"
            idDet = "0"
            prez3 = "0"
            ' In every ContenutoFattura insert, PrezzoUni takes imponibile, AliquotaIVA takes the
            ' rate as a fraction, Sconto takes the adjustment total prez3, and the Prez3 column
            ' takes importoIva.
            strsql = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
            Dim cmdADD1 = New MySqlCommand(strsql, objConnection)
            cmdADD1.Parameters.AddWithValue("@Fattura", ultimafat)
            cmdADD1.Parameters.AddWithValue("@Descrizione", NF)
            cmdADD1.Parameters.AddWithValue("@Un", um)
            cmdADD1.Parameters.AddWithValue("@Quantita", quant)
            cmdADD1.Parameters.AddWithValue("@PrezzoUni", imponibile)
            cmdADD1.Parameters.AddWithValue("@AliquotaIVA", CStr(PrezzoTotale))
            cmdADD1.Parameters.AddWithValue("@Sconto", prez3)
            cmdADD1.Parameters.AddWithValue("@CODICE", piva)
            cmdADD1.Parameters.AddWithValue("@Prez3", importoIva)
            Dim DRADD1 As MySqlDataAdapter = cmdADD1.ExecuteScalar
            For m0 = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Item(1, m0).Value = NN Then
                    NF = DataGridView2.Item(5, m0).Value.ToString
                    um = DataGridView2.Item(7, m0).Value.ToString
                    ' Dots are swapped for commas so that amounts are stored as comma-decimal
                    ' text.
                    quant = DataGridView2.Item(6, m0).Value.ToString.Replace(".", ",")
                    imponibile = DataGridView2.Item(10, m0).Value.ToString.Replace(".", ",") 'passa questo al database
                    ' The net amount and the tax-amount field are both taken from column 10.
                    importoIva = DataGridView2.Item(10, m0).Value.ToString.Replace(".", ",") 'passa questo al database
                    ' The grid holds a percentage and the stored value is a fraction, so 22
                    ' becomes 0.22. Both CDbl and CStr follow the current culture's decimal
                    ' separator.
                    PrezzoTotale = CDbl(DataGridView2.Item(12, m0).Value.ToString.Replace("'", "''").Replace(".", ",")) / 100

                    piva = ""
                    ' Only the first matching row counts. If no row matches, CODICE stays empty
                    ' because piva was reset just above.
                    For m1 = 0 To DataGridView3.RowCount - 1
                        If DataGridView3.Item(1, m1).Value = DataGridView2.Item(1, m0).Value And DataGridView3.Item(2, m1).Value = DataGridView2.Item(3, m0).Value Then
                            piva = DataGridView3.Item(4, m1).Value.ToString
                            Exit For
                        End If
                    Next
                    Dim prezz3Dbl As Double = 0
                    ' All matching adjustments are summed, and codes other than SC and MG are
                    ' ignored. For example, SC 5 and MG 2 give -3, which is stored as "-3" in
                    ' Sconto.
                    For m2 = 0 To DataGridView16.RowCount - 1
                        If DataGridView16.Item(1, m2).Value = DataGridView2.Item(1, m0).Value And DataGridView16.Item(2, m2).Value = DataGridView2.Item(3, m0).Value Then
                            Select Case DataGridView16.Item(3, m2).Value
                                Case "SC"
                                    prezz3Dbl -= CDbl(DataGridView16.Item(5, m2).Value.ToString.Replace(".", ","))
                                Case "MG"
                                    prezz3Dbl += CDbl(DataGridView16.Item(5, m2).Value.ToString.Replace(".", ","))
                            End Select
                        End If
                    Next
                    prez3 = Math.Round(prezz3Dbl, 2, MidpointRounding.AwayFromZero).ToString
                    strsql = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
                    Dim cmdADD4 = New MySqlCommand(strsql, objConnection)
                    cmdADD4.Parameters.AddWithValue("@Fattura", ultimafat)
                    cmdADD4.Parameters.AddWithValue("@Descrizione", NF)
                    cmdADD4.Parameters.AddWithValue("@Un", um)
                    cmdADD4.Parameters.AddWithValue("@Quantita", quant)
                    cmdADD4.Parameters.AddWithValue("@PrezzoUni", imponibile)
                    cmdADD4.Parameters.AddWithValue("@AliquotaIVA", CStr(PrezzoTotale))
                    cmdADD4.Parameters.AddWithValue("@Sconto", prez3)
                    cmdADD4.Parameters.AddWithValue("@CODICE", piva)
                    cmdADD4.Parameters.AddWithValue("@Prez3", importoIva)
                    Dim DRADD4 As MySqlDataAdapter = cmdADD4.ExecuteScalar
                End If
            Next
            Dim scrive1 As Integer = 0
            Dim prez3b As Double = 0
            ' Invoice-level adjustments use column 2 for the code and column 4 for the amount. Any
            ' matching row sets scrive1, even one whose code is neither SC nor MG; such a row
            ' yields a total line with a net of 0.
            For m0 = 0 To DataGridView6.RowCount - 1
                If DataGridView6.Item(1, m0).Value = NN Then
                    Select Case DataGridView6.Item(2, m0).Value
                        Case "SC"
                            prez3b -= CDbl(DataGridView6.Item(4, m0).Value.ToString.Replace(".", ","))
                        Case "MG"
                            prez3b += CDbl(DataGridView6.Item(4, m0).Value.ToString.Replace(".", ","))
                    End Select
                    scrive1 = 1
                End If
            Next
            ' The rounded total is computed even when no row matched, but it is written only
            ' inside the If below.
            imponibile = Math.Round(prez3b, 2, MidpointRounding.AwayFromZero).ToString.Replace(".", ",")
            If scrive1 = 1 Then
                prez3 = "0"
                ' The total line has quantity 1 and no rate. For example, SC 10 and MG 4 give a
                ' net and tax field of "-6".
                NF = "Sconto/Maggiorazione Totale"
                um = "n"
                quant = "1"
                piva = ""
                importoIva = imponibile
                PrezzoTotale = 0
                strsql = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
                Dim cmdADD41 = New MySqlCommand(strsql, objConnection)
                cmdADD41.Parameters.AddWithValue("@Fattura", ultimafat)
                cmdADD41.Parameters.AddWithValue("@Descrizione", NF)
                cmdADD41.Parameters.AddWithValue("@Un", um)
                cmdADD41.Parameters.AddWithValue("@Quantita", quant)
                cmdADD41.Parameters.AddWithValue("@PrezzoUni", imponibile)
                cmdADD41.Parameters.AddWithValue("@AliquotaIVA", CStr(PrezzoTotale))
                cmdADD41.Parameters.AddWithValue("@Sconto", prez3)
                cmdADD41.Parameters.AddWithValue("@CODICE", piva)
                cmdADD41.Parameters.AddWithValue("@Prez3", importoIva)
                Dim DRADD41 As MySqlDataAdapter = cmdADD41.ExecuteScalar
            End If
            ' One body line is written for each matching pension-fund row. Column 2 is appended to
            ' the description, column 3 is the amount and column 4 is the percentage rate,
            ' converted to a fraction as for the items.
            For m0 = 0 To DataGridView5.RowCount - 1
                If DataGridView5.Item(1, m0).Value = NN Then
                    prez3 = "0"
                    piva = ""
                    NF = "Cassa Previd. - " & DataGridView5.Item(2, m0).Value.ToString
                    um = "n"
                    quant = "1"
                    imponibile = DataGridView5.Item(3, m0).Value.ToString.Replace(".", ",") 'passa questo al database
                    importoIva = DataGridView5.Item(3, m0).Value.ToString.Replace(".", ",") 'passa questo al database
                    PrezzoTotale = CDbl(DataGridView5.Item(4, m0).Value.ToString.Replace("'", "''").Replace(".", ",")) / 100
                    strsql = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
                    Dim cmdADD5 = New MySqlCommand(strsql, objConnection)
                    cmdADD5.Parameters.AddWithValue("@Fattura", ultimafat)
                    cmdADD5.Parameters.AddWithValue("@Descrizione", NF)
                    cmdADD5.Parameters.AddWithValue("@Un", um)
                    cmdADD5.Parameters.AddWithValue("@Quantita", quant)
                    cmdADD5.Parameters.AddWithValue("@PrezzoUni", imponibile)
                    cmdADD5.Parameters.AddWithValue("@AliquotaIVA", CStr(PrezzoTotale))
                    cmdADD5.Parameters.AddWithValue("@Sconto", prez3)
                    cmdADD5.Parameters.AddWithValue("@CODICE", piva)
                    cmdADD5.Parameters.AddWithValue("@Prez3", importoIva)
                    Dim DRADD5 As MySqlDataAdapter = cmdADD5.ExecuteScalar
                End If
            Next
            Dim NumeroOperazione As String
            NumeroOperazione = CStr(n)
            ' This row links the new invoice ID to the invoice number, with both stored as text.
            strsql = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES (@CampoA1,@CampoA2)" ' inserisce la fattura allegata al preventivo
            Dim cmdADD6 = New MySqlCommand(strsql, objConnection)
            cmdADD6.Parameters.AddWithValue("@CampoA1", CStr(ultimafat))
            cmdADD6.Parameters.AddWithValue("@CampoA2", NumeroOperazione)
            Dim DRADD6 As MySqlDataAdapter = cmdADD6.ExecuteScalar
            ' The connection is checked again so that the log insert runs on an open connection.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim Testo As String = Principale.TextBox6.Text
            strsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
            cmdAdd3 = New MySqlCommand(strsql, objConnection)
            ' The date is stored as culture-formatted text. The time is stored as hour:minute
            ' without zero padding, so 9:05 is written as "9:5".
            cmdAdd3.Parameters.AddWithValue("@Data", CStr(Now.Date))
            cmdAdd3.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
            ' The log text uses column 3 of the invoice row, not the column 4 date that was split
            ' into day, month and year above.
            cmdAdd3.Parameters.AddWithValue("@Testo", "Emessa la Fattura Elettronica N°" & n & " del " & DataGridView1.Item(3, m).Value)
            cmdAdd3.Parameters.AddWithValue("@Utente", Testo)
            drAdd3 = cmdAdd3.ExecuteScalar

        Next

        ' The connection is closed only once, after the last invoice row has been processed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


End Class
