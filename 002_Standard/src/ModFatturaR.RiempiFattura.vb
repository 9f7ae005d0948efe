' Lists the invoices of a chosen year and month from an OleDb database and loads the selected one
' into this form's controls. Picking a month in ComboBox9 runs riempinumeri, which fills ComboBox7
' with invoice numbers. Picking a number runs caricadatifattura, which calls riempifattura to load
' the header, IVA rates, day and customer, and then riempirighefattura to build the line grid and
' the IVA and grand totals. All methods share objConnection, open it only when it is closed, and
' close it when a load finishes. Every query selects only rows whose Numerazione is the empty
' string.
Imports System.Data.OleDb

Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fallback IVA rates used when an invoice's own rates cannot be read. They are also the values
    ''' each line's percentage is matched against to choose its DataGridView2 summary row.
    ''' </summary>
    Private FIVA1 As Integer
    Private FIVA2 As Integer
    Private FIVA3 As Integer
    Private FIVA4 As Integer

#Region "Variant"
    ''' <summary>
    ''' Fills ComboBox7 with the Numero of every matching invoice for year ComboBox1 and month
    ''' ComboBox9. If none exists, it disables ComboBox7 and shows a placeholder.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo Errore
        Dim objCommand As New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection


        Dim Tabella As String
        Dim myCommandCOUNT As OleDbCommand
        Dim myreaderCOUNT As OleDbDataReader
        Dim Conta As Integer
        ' The count is read first because the loop below reads exactly that many rows from the
        ' second query.
        Tabella = "SELECT count(*) FROM FattureR" _
                   & " WHERE Anno=? AND Mese=? AND Numerazione=''"
        myCommandCOUNT = New OleDbCommand(Tabella, objConnection)
        myCommandCOUNT.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        myCommandCOUNT.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
        myreaderCOUNT = myCommandCOUNT.ExecuteReader()
        myreaderCOUNT.Read()
        Conta = myreaderCOUNT(0)
        myreaderCOUNT.Close()

        ComboBox7.Items.Clear()
        If Conta <> 0 Then

            Dim myCommand3 As OleDbCommand
            Dim myReader3 As OleDbDataReader


            Dim I As Integer

            Tabella = "SELECT Numero FROM FattureR" _
                    & " WHERE Anno=? AND Mese=? AND Numerazione=''"
            myCommand3 = New OleDbCommand(Tabella, objConnection)
            myCommand3.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            myCommand3.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
            myReader3 = myCommand3.ExecuteReader()

            For I = 0 To Conta - 1
                myReader3.Read()
                ComboBox7.Items.Add(myReader3(0))
            Next I
            myReader3.Close()

            ' Setting SelectedIndex to 0 after Items.Clear changes the index from -1. That raises
            ' ComboBox7_SelectedIndexChanged, which loads the first invoice straight away.
            ' Otherwise the user has to pick one.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If

            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' The normal path also falls through this label, but Err.Number is then 0, so nothing is shown or
' logged.
Errore:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            ' Appends one line to Error.log in the program folder with day/month/year,
            ' hour:minute, the error number, Err.Erl and the description.
            System.IO.File.AppendAllText(path, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


        Else

        End If
    End Sub
#End Region

#Region "carica la fattura selezionata"
    ''' <summary>
    ''' Discards every keystroke, so the month can only change by choosing from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' A month change first clears the invoice on screen. Then, unless the placeholder
    ''' "Selezionare" is chosen, it reloads the number list for the new month.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If

        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub
    Private Sub ComboBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        ' Builds a "day/month/year" string from the loaded day and the two combo boxes. It is
        ' converted implicitly to the picker's Date value, so the conversion follows the current
        ' culture's date format.
        DateTimePicker1.Value = (TextBox1.Text & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Loads the selected invoice, then records the grid's row count and the number of 20-row pages
    ''' for later use.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()

        NumeroRighe = DataGridView1.RowCount
        ' Rounds up to whole pages of 20 rows. For 20 rows, 1 + 1.0 - 0.01 = 1.99 gives 1; for 21
        ' rows, 1 + 1.05 - 0.01 = 2.04 gives 2; for 0 rows, 0.99 gives 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' Puts the invoice's four IVA rates into column 1 of DataGridView2 rows 0-3 with a "%" suffix
    ''' and passes them to riempiiva. It leaves the connection open.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myreaderIVA As OleDbDataReader = Nothing
        Try
            Dim Tabella As String
            Dim myCommandIVA As OleDbCommand

            ' IDF is an Integer, so it is concatenated into the SQL text instead of being passed
            ' as a parameter.
            Tabella = "SELECT iva1,iva2,iva3,iva4 FROM IvaFattureR WHERE IDfattura=" & IDF & ""
            myCommandIVA = New OleDbCommand(Tabella, objConnection)
            myreaderIVA = myCommandIVA.ExecuteReader()
            myreaderIVA.Read()
            DataGridView2.Rows(0).Cells(1).Value = myreaderIVA(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = myreaderIVA(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = myreaderIVA(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = myreaderIVA(3) & "%"

            riempiiva(myreaderIVA(0), myreaderIVA(1), myreaderIVA(2), myreaderIVA(3))
            myreaderIVA.Close()

        Catch ex As Exception
            If myreaderIVA IsNot Nothing Then myreaderIVA.Close()
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the header of the invoice with number ComboBox7 in year ComboBox1. It clears the form
    ''' first, then fills payment and header fields, IVA rates, the day and the customer, and
    ''' finally the line rows.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo Errore
        ' Clearing first keeps values from a previously shown invoice from mixing with the new
        ' one.
        cancellafattura()

        Dim objCommand As New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection


        ComboBox1.Enabled = True

        Dim Tabella As String
        Dim myCommandRIPETIZIONE As OleDbCommand
        Dim myreaderRIPETIZIONE As OleDbDataReader
        Dim NumeroFatt As Integer
        Dim ARTIVA As Object

        ' The month is not part of this filter. The invoice is identified only by Numero and Anno,
        ' and the same pair is used by every following query.
        Tabella = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,NumeroRBis FROM FattureR" _
        & " WHERE (Numero=? AND Anno=? AND Numerazione='')"
        myCommandRIPETIZIONE = New OleDbCommand(Tabella, objConnection)
        myCommandRIPETIZIONE.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        myCommandRIPETIZIONE.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        myreaderRIPETIZIONE = myCommandRIPETIZIONE.ExecuteReader()
        myreaderRIPETIZIONE.Read()
        ComboBox4.Text = myreaderRIPETIZIONE(0).ToString
        TextBox15.Text = myreaderRIPETIZIONE(1).ToString
        TextBox16.Text = myreaderRIPETIZIONE(2).ToString
        TextBox17.Text = myreaderRIPETIZIONE(3).ToString
        ' Column 5 (NumeroRBis) goes to TextBox24. Column 4 (ARTIVA) is read separately into a
        ' local.
        TextBox24.Text = myreaderRIPETIZIONE(5).ToString
        ARTIVA = myreaderRIPETIZIONE(4).ToString
        myreaderRIPETIZIONE.Close()

        ' The internal ID is the key that links IvaFattureR, ClienteFatturaR and ContenutoFatturaR
        ' to this invoice.
        Tabella = "SELECT ID FROM FattureR" _
                & " WHERE (Numero=? AND Anno=? AND Numerazione='')"
        myCommandRIPETIZIONE = New OleDbCommand(Tabella, objConnection)
        myCommandRIPETIZIONE.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        myCommandRIPETIZIONE.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        myreaderRIPETIZIONE = myCommandRIPETIZIONE.ExecuteReader()
        myreaderRIPETIZIONE.Read()
        NumeroFatt = myreaderRIPETIZIONE(0)
        myreaderRIPETIZIONE.Close()
        RiempicomboIVA(NumeroFatt)


        ' RiempicomboIVA opens the connection only when it is closed and never closes it. This
        ' check makes sure it is open in every case before the next query.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Tabella = "SELECT Giorno FROM FattureR" _
                & " WHERE (Numero=? AND Anno=? AND Numerazione='')"
        myCommandRIPETIZIONE = New OleDbCommand(Tabella, objConnection)
        myCommandRIPETIZIONE.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        myCommandRIPETIZIONE.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        myreaderRIPETIZIONE = myCommandRIPETIZIONE.ExecuteReader()
        myreaderRIPETIZIONE.Read()
        TextBox1.Text = myreaderRIPETIZIONE(0).ToString
        myreaderRIPETIZIONE.Close()


        ' Same query as above. This time the raw value is stored in GIORNO, while TextBox1
        ' receives its text form.
        Tabella = "SELECT Giorno FROM FattureR" _
                & " WHERE (Numero=? AND Anno=? AND Numerazione='')"
        myCommandRIPETIZIONE = New OleDbCommand(Tabella, objConnection)
        myCommandRIPETIZIONE.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        myCommandRIPETIZIONE.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        myreaderRIPETIZIONE = myCommandRIPETIZIONE.ExecuteReader()
        myreaderRIPETIZIONE.Read()
        GIORNO = myreaderRIPETIZIONE(0)
        myreaderRIPETIZIONE.Close()
#Region "Cliente"
        Dim myCommandCliente As OleDbCommand
        Dim myreaderCliente As OleDbDataReader
        Dim Controllo As Integer = 0
        'Recupero dati
        Tabella = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR" _
                & " WHERE Fattura=" & NumeroFatt & ""
        ' NumeroFatt is an Integer ID from the previous lookup, concatenated directly into the
        ' WHERE clause.
        myCommandCliente = New OleDbCommand(Tabella, objConnection)
        myreaderCliente = myCommandCliente.ExecuteReader()
        myreaderCliente.Read()

        ' Builds the display text to select in ComboBox8. With RagSociale "Alfa", Nome "Anna" and
        ' Cognome "Bianchi" it is "Alfa (Anna Bianchi)". With no RagSociale it is "Anna Bianchi",
        ' and with no Cognome it is just the RagSociale. The text has to match an entry already in
        ' ComboBox8's list.
        If myreaderCliente(0).ToString <> "" And myreaderCliente(1).ToString <> "" Then
            ComboBox8.SelectedItem = myreaderCliente(0).ToString & " (" & myreaderCliente(2).ToString & " " & myreaderCliente(1).ToString & ")"
        ElseIf myreaderCliente(0).ToString = "" And myreaderCliente(1).ToString <> "" Then
            ComboBox8.SelectedItem = myreaderCliente(2).ToString & " " & myreaderCliente(1).ToString
        Else
            ComboBox8.SelectedItem = myreaderCliente(0).ToString
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myCommandCliente2 As OleDbCommand
        Dim myreaderCliente2 As OleDbDataReader
        'Recupero dati
        Tabella = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR" _
                & " WHERE Fattura=" & NumeroFatt & ""
        ' Opens a second reader on the same customer row to copy the fields. By position: 0
        ' RagSociale, 1 Cognome, 2 Nome, 3 Via, 4 N, 5 CAP, 6 Città, 7 Piva, 8 CF, 9 Stato, 10
        ' Provincia. Intestazione (11) is not copied.
        myCommandCliente2 = New OleDbCommand(Tabella, objConnection)
        myreaderCliente2 = myCommandCliente2.ExecuteReader()
        myreaderCliente2.Read()
        TextBox20.Text = myreaderCliente2(0).ToString
        TextBox19.Text = myreaderCliente2(1).ToString
        TextBox21.Text = myreaderCliente2(2).ToString
        TextBox3.Text = myreaderCliente2(6).ToString
        TextBox4.Text = myreaderCliente2(3).ToString
        TextBox5.Text = myreaderCliente2(4).ToString
        TextBox7.Text = myreaderCliente2(5).ToString
        TextBox18.Text = myreaderCliente2(9).ToString
        TextBox8.Text = myreaderCliente2(7).ToString
        TextBox9.Text = myreaderCliente2(8).ToString
        TextBox22.Text = myreaderCliente2(10).ToString
        myreaderCliente2.Close()
        ' Controllo is set unconditionally, so riempicampicliente runs whenever execution gets
        ' this far without an error.
        Controllo = 1

        myreaderCliente.Close()
        If Controllo = 1 Then
            riempicampicliente()
        End If

#End Region
        ' riempirighefattura closes the connection itself when it finishes.
        riempirighefattura()

        ' Taken together, these two checks leave the connection closed whatever state
        ' riempirighefattura left it in.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore:
        If Err.Number <> 0 Then
            ' Readers that were never created are still Nothing and are skipped. The connection is
            ' closed before the message and log line.
            If myreaderRIPETIZIONE IsNot Nothing Then myreaderRIPETIZIONE.Close()
            If myreaderCliente IsNot Nothing Then myreaderCliente.Close()
            If myreaderCliente2 IsNot Nothing Then myreaderCliente2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


        Else

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView1 from the invoice's ContenutoFatturaR rows. It accumulates per-rate
    ''' sums in DataGridView2 and grand totals in DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()

        Dim myCommand3, myCommand4 As OleDbCommand
        Dim myreader3, myreader4 As OleDbDataReader
        Dim IDEFATTURA As Integer
        Dim PercentualeIVA As Double
        On Error GoTo Errore
        Dim Numerorighe As Integer

        Dim objCommand As New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim Tabella As String
        Dim myCommanddd As OleDbCommand
        Dim myreaderdd As OleDbDataReader
        Dim CiccioI, IVATOTRIG As Integer
        Dim aaa, bbb, image As Double

        ' Looks up the invoice ID again from Numero and Anno, since nothing is passed in from
        ' riempifattura.
        Tabella = "SELECT ID FROM FattureR" _
        & " WHERE (Numero=? AND Anno=? AND Numerazione='')"
        myCommanddd = New OleDbCommand(Tabella, objConnection)
        myCommanddd.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        myCommanddd.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        myreaderdd = myCommanddd.ExecuteReader()
        myreaderdd.Read()
        IDEFATTURA = myreaderdd(0)
        myreaderdd.Close()



        Dim Tabella3 As String
        Tabella3 = "SELECT count(*) FROM ContenutoFatturaR" _
                & " WHERE Fattura=" & IDEFATTURA & ""
        myCommand3 = New OleDbCommand(Tabella3, objConnection)
        myreader3 = myCommand3.ExecuteReader()
        myreader3.Read()
        Numerorighe = myreader3(0)
        myreader3.Close()

        If Numerorighe > 0 Then

            ' Adds all rows up front, so the loop can address each row by index.
            DataGridView1.Rows.Add(Numerorighe)

            'Salvataggio Righe
            Tabella = "SELECT * FROM ContenutoFatturaR" _
                    & " WHERE Fattura=" & IDEFATTURA & ""
            ' SELECT * is read by column position, so the column order of ContenutoFatturaR must
            ' not change. Position 4 is the quantity and 9 the unit price (see the QUANTITA line),
            ' 6 the IVA as a fraction and 7 the discount.
            myCommand4 = New OleDbCommand(Tabella, objConnection)
            myreader4 = myCommand4.ExecuteReader()


            For CiccioI = 0 To Numerorighe - 1

                myreader4.Read()
                DataGridView1.Rows(CiccioI).Cells(0).Value = myreader4(3).ToString
                DataGridView1.Rows(CiccioI).Cells(1).Value = myreader4(4).ToString

                DataGridView1.Rows(CiccioI).Cells(2).Value = myreader4(8).ToString
                DataGridView1.Rows(CiccioI).Cells(3).Value = myreader4(2).ToString
                DataGridView1.Rows(CiccioI).Cells(9).Value = myreader4(9).ToString

                ' The unit price is kept in bbb (converted to Double) for the total calculation
                ' below.
                aaa = myreader4(9).ToString
                bbb = myreader4(9).ToString
                DataGridView1.Rows(CiccioI).Cells(4).Value = Math.Round(CDbl(aaa), 2, MidpointRounding.AwayFromZero)

                'QUANTITA
                aaa = myreader4(4) * myreader4(9) 'quantita * Prezzo Unitario
                DataGridView1.Rows(CiccioI).Cells(5).Value = Math.Round(CDbl(aaa), 2, MidpointRounding.AwayFromZero)

                ' The IVA fraction is shown as a percentage (for example 0.22 becomes 22). A zero
                ' rate is written as the text "0".
                If myreader4(6) = 0 Then
                    DataGridView1.Rows(CiccioI).Cells(6).Value = "0"
                    PercentualeIVA = 0
                Else
                    DataGridView1.Rows(CiccioI).Cells(6).Value = myreader4(6) * 100
                    PercentualeIVA = myreader4(6)
                End If

                'Sconto %
                DataGridView1.Rows(CiccioI).Cells(7).Value = myreader4(7)

                'Importo
                aaa = (myreader4(4) * myreader4(5)) - myreader4(7) + ((myreader4(4) * myreader4(5)) - myreader4(7)) * myreader4(6)

                ' A nonzero value in cell 7 is treated as a discount amount for the whole line. It
                ' is subtracted once from quantity × price before IVA is applied.
                If CDbl(DataGridView1.Rows(CiccioI).Cells(7).Value) <> 0 Then

                    'Sconto
                    image = bbb
                    bbb = DataGridView1.Rows(CiccioI).Cells(7).Value
                    aaa = DataGridView1.Rows(CiccioI).Cells(1).Value
                    Dim PERCSCONTO As Integer
                    ' Despite the name, this is the IVA percentage. Rounding recovers a whole
                    ' number when fraction × 100 is not exact in floating point, such as 0.22 *
                    ' 100 = 22.000000000000004.
                    PERCSCONTO = Math.Round(PercentualeIVA * 100)
                    Dim IMPONIBILERIGA, IMPIVARIGA As Double
                    IMPONIBILERIGA = Math.Round((image * aaa) - bbb, 2, MidpointRounding.AwayFromZero)
                    IMPIVARIGA = Math.Round((IMPONIBILERIGA * PERCSCONTO / 100), 2, MidpointRounding.AwayFromZero)
                    ' Equals (price × qty − discount) × (1 + IVA/100). For price 10, qty 3,
                    ' discount 6 and IVA 22: 10 - 6/3 = 8, 8 × 0.22 = 1.76, (10 + 1.76) × 3 =
                    ' 35.28, and 35.28 - 6 = 29.28, which is 24 × 1.22.
                    DataGridView1.Rows(CiccioI).Cells(8).Value = Math.Round(((image + (image - bbb / aaa) * PERCSCONTO / 100) * aaa) - bbb, 2, MidpointRounding.AwayFromZero)

                Else
                    'Totale
                    Dim RM1 As Integer
                    RM1 = Math.Round(PercentualeIVA * 100)
                    ' Without a discount, the IVA-inclusive unit price is rounded to cents before
                    ' it is multiplied by the quantity. For price 10, IVA 22 and qty 3: 12.20 × 3
                    ' = 36.60.
                    DataGridView1.Rows(CiccioI).Cells(8).Value = Math.Round(Math.Round(((bbb + (bbb * (RM1 / 100))) - DataGridView1.Rows(CiccioI).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(CiccioI).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
                End If

                Dim IVAPOS As Integer
                IVAPOS = 0

                ' Matches the row's displayed percentage against FIVA1-FIVA4 in that order, so the
                ' first equal rate wins. A row that matches none keeps IVAPOS 0 and is added to
                ' the first summary row.
                Select Case DataGridView1.Rows(CiccioI).Cells(6).Value.ToString
                    Case FIVA1
                        IVAPOS = 0
                        IVATOTRIG = FIVA1
                    Case FIVA2
                        IVAPOS = 1
                        IVATOTRIG = FIVA2
                    Case FIVA3
                        IVAPOS = 2
                        IVATOTRIG = FIVA3
                    Case FIVA4
                        IVAPOS = 3
                        IVATOTRIG = FIVA4
                End Select


                ' Running sums for the chosen rate row: column 0 gets the undiscounted amount
                ' (cell 5), column 2 the discount (cell 7) and column 3 the IVA-inclusive total
                ' (cell 8). Any values already in these cells are carried into the sums.
                DataGridView2.Rows(IVAPOS).Cells(0).Value = (DataGridView2.Rows(IVAPOS).Cells(0).Value + DataGridView1.Rows(CiccioI).Cells(5).Value) * 1
                DataGridView2.Rows(IVAPOS).Cells(2).Value = DataGridView2.Rows(IVAPOS).Cells(2).Value + (DataGridView1.Rows(CiccioI).Cells(7).Value * 1) 'Imponubile
                DataGridView2.Rows(IVAPOS).Cells(3).Value = (DataGridView2.Rows(IVAPOS).Cells(3).Value + DataGridView1.Rows(CiccioI).Cells(8).Value) * 1 'Totale


                ' Grand totals across all lines: the total discount in column 0 and the
                ' IVA-inclusive total in column 1.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(CiccioI).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(CiccioI).Cells(8).Value * 1)

                ' Runs after all of this row's cells and the summary sums have been set.
                sistemadecimaliLOAD(CiccioI)

            Next CiccioI

            'Fine ELABORAZIONE RIGHE
            myreader4.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' On error the message and log line match the other loaders. The normal path reaches here with
' Err.Number 0 and does nothing.
Errore:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


        Else

        End If

    End Sub
#End Region
End Class
