' Loads a saved DDT record, chosen by the number in ComboBox7 and the year in ComboBox1, into the
' invoice form. riempifattura fills the header and customer fields, calls RiempicomboIVA for the
' four VAT rates and riempirighefattura for the line items and per-rate totals, then reads
' optional extra amounts and a date from Table02. All three methods share objConnection: each
' reopens it when it finds it Closed, and the two longer ones close it on their normal path, so a
' caller must check it again after a call. RiempicomboIVA recovers from errors with the FIVA
' fallback rates, while the other two show a message and append a line to Error.log in the startup
' folder.
Imports System.IO
Imports System.Data.OleDb


Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

#Region " Variable "
    ''' <summary>
    ''' Fallback VAT rates that RiempicomboIVA shows and passes to riempiiva when it cannot read the
    ''' IvaFatture row for an invoice.
    ''' </summary>
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer
#End Region

#Region " Sub "

    ''' <summary>
    ''' Puts the four VAT rates for invoice IDF in column 1 of DataGridView2, rows 0 to 3, with a
    ''' "%" suffix, and hands the same four values to riempiiva. riempirighefattura later adds
    ''' per-rate totals to these same rows, so DataGridView2 must already have at least four rows.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim thisReader As OleDbDataReader = Nothing
        Try
            Dim objCmd As OleDbCommand

            ' IDF is an Integer, so concatenating it into the SQL text can only produce digits.
            Dim Com1 = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            objCmd = New OleDbCommand(Com1, objConnection)
            thisReader = objCmd.ExecuteReader
            ' The result of Read is not checked. If no row matches, Item throws and the Catch
            ' block applies the FIVA values instead.
            thisReader.Read()
            DataGridView2.Rows(0).Cells(1).Value = thisReader.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = thisReader.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = thisReader.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = thisReader.Item(3) & "%"

            Call riempiiva(thisReader.Item(0), thisReader.Item(1), thisReader.Item(2), thisReader.Item(3))
            ' Only the reader is closed here. The connection stays open for the caller's next
            ' query.
            thisReader.Close()
        Catch ex As Exception
            ' The reader is still open if the failure happened after ExecuteReader, for example on
            ' a missing row.
            If thisReader IsNot Nothing AndAlso Not thisReader.IsClosed Then thisReader.Close()
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            Call riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub


    ''' <summary>
    ''' Fills the whole form from one DDT record. The order matters: the header comes first, then
    ''' the ID that every later query keys on, then the rates, customer, line items and the Table02
    ''' extras. cancellafattura runs before any query.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo ErrHandler
        Call cancellafattura()

        Dim objCmd, objCmdUplace, objCmdPID, objCmdConv1, objCmdConv2, objCmdConv3, objCmdConv4, objCmdAcconto, objCmdID, objCmdGiorno As OleDbCommand
        Dim thisReaderUplace, thisReader, thisReaderPID, thisReaderConv1, thisReaderConv2, thisReaderConv3, thisReaderConv4, thisReaderAcconto, thisReaderID, thisReaderGiorno As OleDbDataReader

        Dim objCmdLetto As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmdLetto.Connection = objConnection

        '****CARICA INTESTAZIONE****
        '***********************************Riempire CBX Pagamento
        Dim comando1 As String = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=? AND Anno=?)"
        objCmdGiorno = New OleDbCommand(comando1, objConnection)
        ' OleDb binds ? placeholders by position and ignores the names, so the parameters must be
        ' added in the same order as the placeholders: Numero, then Anno.
        objCmdGiorno.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmdGiorno.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        thisReaderGiorno = objCmdGiorno.ExecuteReader                           'effettua la lettura
        ' The first matching row is used. If no row matches, Item raises an error and control
        ' jumps to ErrHandler.
        thisReaderGiorno.Read()
        ComboBox4.Text = thisReaderGiorno.Item(0).ToString  'carica nella cbx5
        TextBox15.Text = thisReaderGiorno.Item(1).ToString
        TextBox16.Text = thisReaderGiorno.Item(2).ToString
        TextBox17.Text = thisReaderGiorno.Item(3).ToString
        ' TextBox23 gets nota01 here, but the Table02 section further down replaces it with
        ' CampoA2 whenever that section finds a row.
        TextBox23.Text = thisReaderGiorno.Item(4).ToString
        thisReaderGiorno.Close()
        'gestione id
        Dim ID As Integer
        Dim comando As String = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        objCmdID = New OleDbCommand(comando, objConnection)
        objCmdID.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmdID.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        thisReaderID = objCmdID.ExecuteReader                           'effettua la lettura
        thisReaderID.Read()
        ' This ID is the key for IvaFatture, ClienteDDT, Table02 and, through riempirighefattura's
        ' own lookup, ContenutoDDT.
        ID = CInt(thisReaderID.Item(0))
        thisReaderID.Close()
        '*****************************************
        Call RiempicomboIVA(ID)


        Dim comando2 As String = "SELECT Giorno FROM DDT WHERE (Numero=? AND Anno=?)"
        objCmdGiorno = New OleDbCommand(comando2, objConnection)
        objCmdGiorno.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmdGiorno.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        thisReaderGiorno = objCmdGiorno.ExecuteReader                           'effettua la lettura
        thisReaderGiorno.Read()
        ' Stored in the form-level GIORNO rather than in a control.
        GIORNO = CInt(thisReaderGiorno.Item(0))
        thisReaderGiorno.Close()
        '***********************************
        '*********Carica cliente**********
        Dim Com As String
        Dim leggicombo As Integer = 0
        ' The display text is built so that it can match an existing entry of ComboBox8.
        Com = "SELECT RagSociale,Cognome,Nome FROM ClienteDDT WHERE Fattura=" & ID & ""
        objCmd = New OleDbCommand(Com, objConnection)
        thisReader = objCmd.ExecuteReader                           'effettua la lettura
        thisReader.Read()
        ' With RagSociale "X", Cognome "Y" and Nome "Z", the result is "X (Y Z)". With RagSociale
        ' empty it is "Y Z". In every other case it is just "X". The setter selects an entry only
        ' if ComboBox8 already lists that exact text.
        If thisReader.Item(0).ToString() <> "" And thisReader.Item(1).ToString <> "" Then

            ComboBox8.SelectedItem = thisReader.Item(0).ToString() & " (" & _
            thisReader.Item(1).ToString() & " " & thisReader.Item(2).ToString() & ")"

        ElseIf thisReader.Item(0).ToString() = "" And thisReader.Item(1).ToString <> "" Then

            ComboBox8.SelectedItem = thisReader.Item(1).ToString & " " & thisReader.Item(2).ToString

        Else
            ComboBox8.SelectedItem = thisReader.Item(0).ToString
        End If
        '***********************************

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The same ClienteDDT row is read again, this time with the address and tax fields, while
        ' the first reader is still open.
        Com = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & ID & ""
        objCmdUplace = New OleDbCommand(Com, objConnection)
        thisReaderUplace = objCmdUplace.ExecuteReader                           'effettua la lettura
        thisReaderUplace.Read()
        TextBox20.Text = thisReaderUplace.Item(0).ToString
        TextBox19.Text = thisReaderUplace.Item(1).ToString
        TextBox21.Text = thisReaderUplace.Item(2).ToString
        ' The ordinals follow the SELECT list (3 Via, 4 N, 5 CAP, 6 Città, 7 Piva, 8 CF, 9 Stato,
        ' 10 Provincia), not the order of the text boxes.
        TextBox3.Text = thisReaderUplace.Item(5).ToString                 'carica nella TextboxC
        TextBox4.Text = thisReaderUplace.Item(4).ToString                 'carica nella TextboxD
        TextBox5.Text = thisReaderUplace.Item(3).ToString                 'carica nella TtextbosE
        TextBox7.Text = thisReaderUplace.Item(6).ToString
        TextBox18.Text = thisReaderUplace.Item(7).ToString                'PIVA
        TextBox8.Text = thisReaderUplace.Item(8).ToString
        TextBox9.Text = thisReaderUplace.Item(9).ToString
        TextBox22.Text = thisReaderUplace.Item(10).ToString
        thisReaderUplace.Close()
        ' Execution reaches this point only when both customer reads succeeded, because any error
        ' jumps to ErrHandler. The flag therefore lets riempicampicliente run only after the text
        ' boxes are filled.
        leggicombo = 1
        thisReader.Close()

        If leggicombo = 1 Then
            Call riempicampicliente()
        End If

        '****************************
        Call riempirighefattura()


        ' riempirighefattura closes the connection on its normal path, so it has to be reopened
        ' before the Table02 queries.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '*******************************caricamento acconto
        Com = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        ' CampoA1 is compared as text, so ID is quoted. count(CampoA2) counts only rows whose
        ' CampoA2 is not null.
        objCmdAcconto = New OleDbCommand(Com, objConnection)
        thisReaderAcconto = objCmdAcconto.ExecuteReader                            'effettua la lettura
        thisReaderAcconto.Read()
        Dim CntID As Integer = CInt(thisReaderAcconto.Item(0))
        thisReaderAcconto.Close()
        If CntID > 0 Then
            Com = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCmdConv1 = New OleDbCommand(Com, objConnection)
            thisReaderConv1 = objCmdConv1.ExecuteReader                            'effettua la lettura
            thisReaderConv1.Read()
            ' A non-zero count replaces the nota01 value loaded into TextBox23 with CampoA2.
            TextBox23.Text = thisReaderConv1.Item(0).ToString
            thisReaderConv1.Close()
        End If
        '****imballo/trasporto*****
        Com = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        ' The same count query runs again and returns the same value. Each of the sections below
        ' depends on CampoA2 being non-null, not on the column it reads, so a Table02 row with a
        ' null CampoA2 leaves all five fields unchanged.
        objCmdConv2 = New OleDbCommand(Com, objConnection)
        thisReaderConv2 = objCmdConv2.ExecuteReader                                'effettua la lettura
        thisReaderConv2.Read()
        Dim CntID2 As Integer = CInt(thisReaderConv2.Item(0))
        thisReaderConv2.Close()
        If CntID2 > 0 Then
            Com = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCmdConv2 = New OleDbCommand(Com, objConnection)
            thisReaderConv2 = objCmdConv2.ExecuteReader                            'effettua la lettura
            thisReaderConv2.Read()
            ' CampoA3 goes to TextBox26, CampoA4 to TextBox25 and CampoA5 to TextBox24.
            TextBox26.Text = thisReaderConv2.Item(0).ToString
            thisReaderConv2.Close()
        End If
        '****spese varie*****
        Com = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objCmdConv3 = New OleDbCommand(Com, objConnection)
        thisReaderConv3 = objCmdConv3.ExecuteReader                                       'effettua la lettura
        thisReaderConv3.Read()
        Dim CntID3 As Integer = CInt(thisReaderConv3.Item(0))
        thisReaderConv3.Close()
        If CntID3 > 0 Then
            Com = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCmdConv3 = New OleDbCommand(Com, objConnection)
            thisReaderConv3 = objCmdConv3.ExecuteReader                             'effettua la lettura
            thisReaderConv3.Read()
            TextBox25.Text = thisReaderConv3.Item(0).ToString
            thisReaderConv3.Close()
        End If

        '****arrotondamento*****
        Com = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objCmdConv4 = New OleDbCommand(Com, objConnection)
        thisReaderConv4 = objCmdConv4.ExecuteReader                             'effettua la lettura
        thisReaderConv4.Read()
        Dim CntID4 As Integer = CInt(thisReaderConv4.Item(0))
        thisReaderConv4.Close()
        If CntID4 > 0 Then
            Com = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCmdConv4 = New OleDbCommand(Com, objConnection)
            thisReaderConv4 = objCmdConv4.ExecuteReader                             'effettua la lettura
            thisReaderConv4.Read()
            TextBox24.Text = thisReaderConv4.Item(0).ToString
            thisReaderConv4.Close()
        End If
        '****Data Proforma*****
        Com = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objCmdPID = New OleDbCommand(Com, objConnection)
        thisReaderPID = objCmdPID.ExecuteReader                                 'effettua la lettura
        thisReaderPID.Read()
        Dim CntIDPID As Integer = CInt(thisReaderPID.Item(0))
        thisReaderPID.Close()
        If CntIDPID > 0 Then

            Com = "SELECT Data01 FROM Table02 WHERE CampoA1='" & ID & "'"
            objCmdConv4 = New OleDbCommand(Com, objConnection)
            thisReaderConv4 = objCmdConv4.ExecuteReader                         'effettua la lettura
            thisReaderConv4.Read()
            Dim DataProvv As String = thisReaderConv4.Item(0).ToString
            Dim ConvData As DateTime
            ' Text that parses is converted with CDate under the current culture. Empty or
            ' unparseable Data01, for example a null value read as "", falls back to today's date.
            If DateTime.TryParse(DataProvv, ConvData) = True Then
                ConvData = CDate(DataProvv)
            Else
                ' Today's date is built as day/month/year text and parsed back with CDate, so the
                ' result depends on the current culture reading day first.
                ConvData = CDate(DateTime.Today.Day & "/" & DateTime.Today.Month & "/" & DateTime.Today.Year)
            End If
            DateTimePicker1.Value = ConvData
            thisReaderConv4.Close()
        End If

        ' Closed here on the normal path and in ErrHandler on error. Each method here reopens the
        ' connection when it finds it Closed.
        If (objConnection.State = ConnectionState.Open) Then : objConnection.Close()
        End If

' The normal path also falls through to this label. Err.Number is 0 then, so nothing happens.
ErrHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each entry is one line: the date as day/month/year, the hour and minute, the error
            ' number, Err.Erl, the form name and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
            ' Only this reader is closed explicitly before the connection is closed.
            If thisReaderGiorno IsNot Nothing AndAlso Not thisReaderGiorno.IsClosed Then thisReaderGiorno.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with one row per ContenutoDDT line of the current DDT. For each line it
    ''' computes the taxable amount and the total with VAT, and adds these into the per-rate rows of
    ''' DataGridView2 and the grand totals in row 0 of DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()
        On Error GoTo ErrHandler
        Dim objCmdNumDDT, objCmdFatture As OleDbCommand
        Dim thisReaderNumDDT, thisReaderFatture As OleDbDataReader

        Dim objCmdLetto2 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmdLetto2.Connection = objConnection

        ' The DDT ID is looked up again from Numero and Anno, with the same positional parameters
        ' as in riempifattura.
        Dim str As String = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        objCmdNumDDT = New OleDbCommand(str, objConnection)
        objCmdNumDDT.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmdNumDDT.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        thisReaderNumDDT = objCmdNumDDT.ExecuteReader                           'effettua la lettura
        thisReaderNumDDT.Read()
        Dim NumProforma As Integer = thisReaderNumDDT.Item(0)
        thisReaderNumDDT.Close()

        ' **** Seleziono le info dell'IVA ****
        Dim ivap As Double
        Dim conta, conta2, contarigheproforma As Integer

        '*******************************************FATTURE
        str = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=" & NumProforma & ""
        objCmdFatture = New OleDbCommand(str, objConnection)
        thisReaderFatture = objCmdFatture.ExecuteReader
        thisReaderFatture.Read()
        ' This count sets both the number of grid rows added and the number of reads in the loop
        ' below.
        contarigheproforma = thisReaderFatture.Item(0)
        thisReaderFatture.Close()
        ' Rows.Add(n) adds n rows at once and throws for zero, so a note with no line items adds
        ' none.
        If contarigheproforma > 0 Then
            DataGridView1.Rows.Add(contarigheproforma)                             'gestione datagrid campo Qta
        End If

        ' SELECT * is read by ordinal, so the mapping below follows the column order of
        ' ContenutoDDT: 2 description, 3 category, 4 quantity, 5 price, 6 rate, 7 discount, 8
        ' unit.
        str = "SELECT * FROM ContenutoDDT WHERE Fattura=" & NumProforma & ""
        objCmdFatture = New OleDbCommand(str, objConnection)
        thisReaderFatture = objCmdFatture.ExecuteReader
        ' Rows(conta) counts from 0, which assumes DataGridView1 held no rows before the Add. The
        ' loop trusts the earlier count and does not check the result of Read.
        For conta = 0 To contarigheproforma - 1
            thisReaderFatture.Read()
            DataGridView1.Rows(conta).Cells(0).Value = thisReaderFatture.Item(3).ToString               'categoria
            DataGridView1.Rows(conta).Cells(1).Value = thisReaderFatture.Item(4).ToString               'qta
            DataGridView1.Rows(conta).Cells(2).Value = thisReaderFatture.Item(8).ToString               'unita
            DataGridView1.Rows(conta).Cells(3).Value = thisReaderFatture.Item(2).ToString               'desc
            ivap = CDbl(thisReaderFatture.Item(5).ToString)
            ' The unit price is shown rounded to 2 decimals, with halves rounded away from zero.
            DataGridView1.Rows(conta).Cells(4).Value = Math.Round(ivap, 2, MidpointRounding.AwayFromZero)               'Prezzo fatture
            ivap = CDbl(thisReaderFatture.Item(4) * thisReaderFatture.Item(5))
            DataGridView1.Rows(conta).Cells(5).Value = Math.Round(ivap, 2, MidpointRounding.AwayFromZero) 'Imponibile fattura
            ' The rate is stored as a fraction and shown as a percentage, for example 0.2 becomes
            ' 20. A zero rate is written as the text "0".
            If thisReaderFatture.Item(6) = 0 Then
                DataGridView1.Rows(conta).Cells(6).Value = "0"               'iva fattura aliquota
            Else
                DataGridView1.Rows(conta).Cells(6).Value = thisReaderFatture.Item(6) * 100
            End If


            ' The discount is an amount taken off the whole line, not off each unit.
            DataGridView1.Rows(conta).Cells(7).Value = thisReaderFatture.Item(7)                 'sconto
            ivap = CDbl((thisReaderFatture.Item(4) * thisReaderFatture.Item(5)) - thisReaderFatture.Item(7) + ((thisReaderFatture.Item(4) * thisReaderFatture.Item(5)) - thisReaderFatture.Item(7)) * thisReaderFatture.Item(6))

            If CDbl(DataGridView1.Rows(conta).Cells(7).Value) <> 0 Then
                Dim prezzofatture As Double = CDbl(DataGridView1.Rows(conta).Cells(4).Value)
                Dim scontoproforma As Double = CDbl(DataGridView1.Rows(conta).Cells(7).Value)
                Dim qta As Double = CDbl(DataGridView1.Rows(conta).Cells(1).Value)
                Dim aliquota As Integer

                ' Any rate other than 0, 4, 10 or 20 leaves aliquota at its default of 0.
                Select Case DataGridView1.Rows(conta).Cells(6).Value
                    Case 0
                        aliquota = 0
                    Case 4
                        aliquota = 4
                    Case 10
                        aliquota = 10
                    Case 20
                        aliquota = 20
                End Select

                Dim imponibileTot As Double = Math.Round(prezzofatture * qta - scontoproforma, 2, MidpointRounding.AwayFromZero)
                Dim ivaTot As Double = Math.Round(imponibileTot * aliquota / 100, 2, MidpointRounding.AwayFromZero)
                ' This works out to (price × qty − discount) × (1 + rate/100). For price 10, qty
                ' 3, discount 6 and rate 20: (10 + (10 − 2) × 0.2) × 3 − 6 = 28.8. qta must be
                ' non-zero because it divides the discount.
                Dim TotaleProforma = Math.Round((prezzofatture + ((prezzofatture - scontoproforma / qta) * aliquota / 100)) * qta - scontoproforma, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(conta).Cells(8).Value = TotaleProforma
            Else
                Dim aliquota As Integer
                ' The cell holds either the text "0" or a number, so it is compared as text. Any
                ' other rate leaves aliquota at 0.
                Select Case DataGridView1.Rows(conta).Cells(6).Value.ToString()
                    Case "Esente", "0"
                        aliquota = 0
                    Case "4"
                        aliquota = 4
                    Case "10"
                        aliquota = 10
                    Case "20"
                        aliquota = 20
                End Select
                ' Without a discount, the unit price with VAT is rounded first and then multiplied
                ' by the quantity. For price 12.50 and rate 20 this gives 15.00 × 3 = 45.
                DataGridView1.Rows(conta).Cells(8).Value = Math.Round(DataGridView1.Rows(conta).Cells(4).Value + DataGridView1.Rows(conta).Cells(4).Value * (aliquota / 100) - DataGridView1.Rows(conta).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(conta).Cells(1).Value
            End If
            Dim aliquotafattura As Integer = 0
            ' Chooses the DataGridView2 row: Esente goes to 0, 4 to 1, 10 to 2 and 20 to 3. "0"
            ' and any other rate stay at the initial 0, so they share the Esente row.
            Select Case DataGridView1.Rows(conta).Cells(6).Value.ToString()
                Case "Esente"
                    aliquotafattura = 0                                                             'conto aliquote iva
                    conta2 = 0
                Case "4"
                    aliquotafattura = 1
                    conta2 = 4
                Case "10"
                    aliquotafattura = 2
                    conta2 = 10
                Case "20"
                    aliquotafattura = 3
                    conta2 = 20
            End Select

            ' Each line adds its taxable amount, its discount and its total with VAT to the chosen
            ' rate row, so the rows hold running sums over all lines.
            DataGridView2.Rows(aliquotafattura).Cells(0).Value = (DataGridView2.Rows(aliquotafattura).Cells(0).Value + DataGridView1.Rows(conta).Cells(5).Value) * 1                            'imponibile
            ' The * 1 makes the added operand numeric, so the late-bound + adds values instead of
            ' joining them as text if a cell holds a string.
            DataGridView2.Rows(aliquotafattura).Cells(2).Value = DataGridView2.Rows(aliquotafattura).Cells(2).Value + DataGridView1.Rows(conta).Cells(7).Value * 1                            'sconto
            DataGridView2.Rows(aliquotafattura).Cells(3).Value = (DataGridView2.Rows(aliquotafattura).Cells(3).Value + DataGridView1.Rows(conta).Cells(8).Value) * 1                            'imponibile netto

            ' Row 0 of DataGridView3 sums the discounts and the totals with VAT of all lines,
            ' whatever their rate.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(conta).Cells(7).Value * 1                           'sconto totale
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(conta).Cells(8).Value * 1                           'imponibile tot. netto

        Next
        thisReaderFatture.Close()

        ' The connection is closed here, which is why riempifattura checks it again after this
        ' call.
        If (objConnection.State = ConnectionState.Open) Then : objConnection.Close()
        End If

' This handler logs like riempifattura's but closes neither the reader nor the connection. Control
' then returns to riempifattura, which goes on with the Table02 reads.
ErrHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
        End If
    End Sub

#End Region

End Class
