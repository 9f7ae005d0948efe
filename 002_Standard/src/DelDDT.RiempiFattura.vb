' Loads one saved delivery note (DDT) into the DelDDT form so it can be shown as an invoice.
' Picking a year in ComboBox9 enables the number list, and picking a number in ComboBox7 runs
' caricadatifattura, which calls riempifattura. riempifattura finds the DDT row by number
' (ComboBox7), year (ComboBox1) and numbering series (ComboBox10) and takes its ID. It uses that
' ID to read the recipient from ClienteDDT, the goods lines through riempirighefattura, and extra
' fields from Table02. All queries share the form's objConnection: each routine opens it when it
' is closed and closes it on exit, so a caller must reopen it after a nested call.
Imports System.Data.OleDb

Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by riempifattura from the Giorno column of the selected DDT row, and overwritten each
    ''' time a number is chosen.
    ''' </summary>
    Dim GIORNO As Integer

    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Marking every key press as handled blocks typing, so the year can change only by picking an
    ''' item from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub


    ''' <summary>
    ''' When a number list is already active, any year change first clears the displayed invoice.
    ''' This keeps data from one year from staying on screen under another year.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then 'Quando cambio l'anno cancello la fattura visualizzata
            cancellafattura()
        End If
        ' The placeholder item leaves the number list as it is. Any real year enables it, clears
        ' again and refills the numbers through riempinumeri.
        If ComboBox9.Text = "Selezionare" Then 'Non viene effettuata alcuna Selezione
        Else                                  'Cerco le fatture dell'anno Selezionato
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    ''' <summary>
    ''' Typing is blocked here too, so ComboBox7 always holds a number that came from its list, and
    ''' riempifattura can pass it to CInt.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' ComboBox8 is enabled only after the load, which has already tried to select the recipient in
    ''' it. controlloradiobutton runs last, on the loaded data.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True

        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Riempifattura catches its own errors, so Button6 is enabled and the counts are taken even
    ''' when the load stopped part way through.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows, and subtracting 0.01 keeps an exact multiple on its own page count.
        ' For example, 20 rows give Int(1 + 0.99) = 1, 21 rows give Int(1 + 1.04) = 2, and 0 rows
        ' give Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub

    Private Sub riempifattura()
        ' Any failure jumps to ErrorHandler: a missing row (Read finds nothing and Item throws),
        ' or combo text that CInt cannot convert. Fields filled before the failure stay on screen,
        ' and the steps after it do not run.
        On Error GoTo ErrorHandler
        cancellafattura()
        Dim mySelectCommand As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        mySelectCommand.Connection = objConnection
        ComboBox1.Enabled = True
        Dim myselectquery As String
        ' OleDb binds "?" placeholders by position, not by name. The three AddWithValue calls must
        ' therefore stay in the order Numero, Anno, Numerazione.
        myselectquery = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim mySelectCommandabc As New OleDbCommand(myselectquery, objConnection)
        mySelectCommandabc.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        mySelectCommandabc.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        mySelectCommandabc.Parameters.AddWithValue("?", ComboBox10.Text)
        Dim myReaderabc As OleDbDataReader
        myReaderabc = mySelectCommandabc.ExecuteReader()
        myReaderabc.Read()
        ComboBox4.Text = (myReaderabc.Item(0).ToString)
        TextBox15.Text = (myReaderabc.Item(1).ToString)
        TextBox16.Text = (myReaderabc.Item(2).ToString)
        TextBox17.Text = (myReaderabc.Item(3).ToString)
        TextBox23.Text = (myReaderabc.Item(4).ToString)
        myReaderabc.Close()

        myselectquery = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim mySelectCommand1 As New OleDbCommand(myselectquery, objConnection)
        mySelectCommand1.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        mySelectCommand1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        mySelectCommand1.Parameters.AddWithValue("?", ComboBox10.Text)
        Dim myReader1 As OleDbDataReader
        myReader1 = mySelectCommand1.ExecuteReader()
        myReader1.Read()
        ' The DDT row's ID is the key that links the other tables: ClienteDDT.Fattura,
        ' ContenutoDDT.Fattura, and Table02.CampoA1, which is compared as quoted text.
        Dim NumeroDDT As Integer = myReader1.Item(0)
        myReader1.Close()

        myselectquery = "SELECT Giorno FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim mySelectCommandb As New OleDbCommand(myselectquery, objConnection)
        mySelectCommandb.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        mySelectCommandb.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        mySelectCommandb.Parameters.AddWithValue("?", ComboBox10.Text)
        Dim myReaderb As OleDbDataReader
        myReaderb = mySelectCommandb.ExecuteReader()
        myReaderb.Read()
        GIORNO = (myReaderb.Item(0))
        myReaderb.Close()

        Dim VALORE1 As Integer = 0
        ' The integer ID is concatenated straight into the SQL, so this query has no parameters.
        myselectquery = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione" & " FROM ClienteDDT WHERE Fattura=" & NumeroDDT & ""
        Dim mySelectCommand2 As New OleDbCommand(myselectquery, objConnection)
        Dim myReader2 As OleDbDataReader
        myReader2 = mySelectCommand2.ExecuteReader()
        myReader2.Read()
        ' The text built here must exactly equal an item of ComboBox8. With a company it is the
        ' company followed by "(Cognome Nome)". Without a company it is "Cognome Nome", and
        ' otherwise it is the company alone.
        If ((myReader2.Item(0).ToString) <> "") And ((myReader2.Item(1).ToString) <> "") Then
            ComboBox8.SelectedItem = (myReader2.Item(0).ToString) & " (" & (myReader2.Item(1).ToString) & " " & (myReader2.Item(2).ToString) & ")"
        ElseIf (myReader2.Item(0).ToString) = "" And ((myReader2.Item(1).ToString) <> "") Then
            ComboBox8.SelectedItem = (myReader2.Item(1).ToString) & " " & (myReader2.Item(2).ToString)
        Else : ComboBox8.SelectedItem = (myReader2.Item(0).ToString)
        End If

        'Ripeto il caricamneto della riga di cliente che ho fatto con il comando precedente ma stando attento alla sequenza dei campi per caricare i tax script 
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'carica le caselle relative ai destinatari ClienteDDT con il relativo ID
        myselectquery = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione" & " FROM ClienteDDT WHERE Fattura=" & NumeroDDT & ""
        ' Column positions follow the SELECT list: 0 RagSociale, 1 Cognome, 2 Nome, 3 Via, 4 N, 5
        ' CAP, 6 Città, 7 Piva, 8 CF, 9 Stato, 10 Provincia. Intestazione (11) is selected but not
        ' read.
        Dim mySelectCommand3 As New OleDbCommand(myselectquery, objConnection)
        Dim myReader3 As OleDbDataReader
        myReader3 = mySelectCommand3.ExecuteReader()
        myReader3.Read()
        TextBox20.Text = (myReader3.Item(0).ToString)
        TextBox19.Text = (myReader3.Item(1).ToString)
        TextBox21.Text = (myReader3.Item(2).ToString)
        TextBox3.Text = (myReader3.Item(6).ToString)
        TextBox4.Text = (myReader3.Item(3).ToString)
        TextBox5.Text = (myReader3.Item(4).ToString)
        TextBox7.Text = (myReader3.Item(5).ToString)
        TextBox18.Text = (myReader3.Item(9).ToString)
        TextBox8.Text = (myReader3.Item(7).ToString)
        TextBox9.Text = (myReader3.Item(8).ToString)
        TextBox22.Text = (myReader3.Item(10).ToString)
        myReader3.Close()
        ' This point is reached only when every step above succeeded, because an error jumps past
        ' it. So riempicampicliente runs exactly when the recipient was read without error.
        VALORE1 = 1
        myReader2.Close()
        If VALORE1 = 1 Then
            riempicampicliente()
        End If

        ' riempirighefattura closes objConnection when it finishes. That is why the connection is
        ' reopened on the next line before Table02 is queried.
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Each Table02 block counts the rows for this ID first, because calling Item after a Read
        ' that found no row would throw and end the whole load. When rows exist, only the first
        ' row's value is used.
        myselectquery = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
        Dim mySelectCommand10 As New OleDbCommand(myselectquery, objConnection)
        Dim myReader10 As OleDbDataReader
        Dim cont10 As Integer
        myReader10 = mySelectCommand10.ExecuteReader()
        myReader10.Read()
        cont10 = myReader10.Item(0)
        myReader10.Close()
        If cont10 > 0 Then
            myselectquery = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
            Dim mySelectCommand114 As New OleDbCommand(myselectquery, objConnection)
            Dim myReader114 As OleDbDataReader
            myReader114 = mySelectCommand114.ExecuteReader()
            myReader114.Read()
            ' A Table02 value, when present, replaces the nota01 text that the first DDT query put
            ' into TextBox23.
            TextBox23.Text = (myReader114.Item(0).ToString)
            myReader114.Close()
        End If

        myselectquery = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
        Dim mySelectCommand40 As New OleDbCommand(myselectquery, objConnection)
        Dim myReader40 As OleDbDataReader
        Dim cont40 As Integer
        myReader40 = mySelectCommand40.ExecuteReader()
        myReader40.Read()
        cont40 = myReader40.Item(0)
        myReader40.Close()
        If cont40 > 0 Then
            myselectquery = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
            Dim mySelectCommand140 As New OleDbCommand(myselectquery, objConnection)
            Dim myReader140 As OleDbDataReader
            myReader140 = mySelectCommand140.ExecuteReader()
            myReader140.Read()
            TextBox26.Text = (myReader140.Item(0).ToString)
            myReader140.Close()
        End If

        myselectquery = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
        Dim mySelectCommand20 As New OleDbCommand(myselectquery, objConnection)
        Dim myReader20 As OleDbDataReader
        Dim cont20 As Integer
        myReader20 = mySelectCommand20.ExecuteReader()
        myReader20.Read()
        cont20 = myReader20.Item(0)
        myReader20.Close()
        If cont20 > 0 Then
            myselectquery = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
            Dim mySelectCommand113 As New OleDbCommand(myselectquery, objConnection)
            Dim myReader113 As OleDbDataReader
            myReader113 = mySelectCommand113.ExecuteReader()
            myReader113.Read()
            TextBox25.Text = (myReader113.Item(0).ToString)
            myReader113.Close()
        End If

        myselectquery = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
        Dim mySelectCommand30 As New OleDbCommand(myselectquery, objConnection)
        Dim myReader30 As OleDbDataReader
        Dim cont30 As Integer
        myReader30 = mySelectCommand30.ExecuteReader()
        myReader30.Read()
        cont30 = myReader30.Item(0)
        myReader30.Close()
        If cont30 > 0 Then
            myselectquery = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
            Dim mySelectCommand18 As New OleDbCommand(myselectquery, objConnection)
            Dim myReader18 As OleDbDataReader
            myReader18 = mySelectCommand18.ExecuteReader()
            myReader18.Read()
            TextBox24.Text = (myReader18.Item(0).ToString)
            myReader18.Close()
        End If

        myselectquery = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
        Dim mySelectCommand15 As New OleDbCommand(myselectquery, objConnection)
        Dim myReader15 As OleDbDataReader
        Dim cont15 As Integer
        myReader15 = mySelectCommand15.ExecuteReader()
        myReader15.Read()
        cont15 = myReader15.Item(0)
        myReader15.Close()
        If cont15 > 0 Then
            myselectquery = "SELECT Data01 FROM Table02 WHERE CampoA1='" & NumeroDDT & "'"
            Dim mySelectCommand55 As New OleDbCommand(myselectquery, objConnection)
            Dim myReader55 As OleDbDataReader
            myReader55 = mySelectCommand55.ExecuteReader()
            myReader55.Read()
            ' A null date becomes an empty string through ToString, which fails TryParse and so
            ' falls back to today. TryParse and CDate both parse using the current culture.
            Dim dateString055 As String = myReader55.Item(0).ToString

            Dim tDate55 As Date
            ' A date that cannot be parsed falls back to today. The fallback is today's Date
            ' value, used directly without any text conversion.
            If DateTime.TryParse(dateString055, tDate55) Then
                tDate55 = CDate(dateString055)
            Else
                Dim datatoday = Today
                tDate55 = datatoday
            End If
            DateTimePicker1.Value = tDate55
            myReader55.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Exit Sub keeps the normal path from running into ErrorHandler.
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line has no zero padding. 5 March at 9:07 is written as 5/3/<year> Ora:9:7.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with the DDT's goods lines. It also adds each line's amounts into the
    ''' per-rate totals in DataGridView2 and the overall totals in DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()
        On Error GoTo ErrorHandler
        Dim mySelectCommand As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        mySelectCommand.Connection = objConnection

        Dim myselectquery As String
        ' The ID lookup repeats the one in riempifattura, so this routine depends only on the
        ' three combo boxes and not on values passed in.
        myselectquery = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim mySelectCommand1 As New OleDbCommand(myselectquery, objConnection)
        mySelectCommand1.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        mySelectCommand1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        mySelectCommand1.Parameters.AddWithValue("?", ComboBox10.Text)
        Dim myReader1 As OleDbDataReader
        myReader1 = mySelectCommand1.ExecuteReader()
        myReader1.Read()
        Dim NumeroDDT As Integer = myReader1.Item(0)
        myReader1.Close()

        myselectquery = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=" & NumeroDDT & ""
        Dim mySelectCommand10 As New OleDbCommand(myselectquery, objConnection)
        Dim myReader10 As OleDbDataReader
        Dim cont10 As Integer
        myReader10 = mySelectCommand10.ExecuteReader()
        myReader10.Read()
        cont10 = myReader10.Item(0)
        myReader10.Close()
        If cont10 > 0 Then
            ' Rows are appended and then written from index 0, so the grid must be empty when
            ' this runs.
            DataGridView1.Rows.Add(cont10) 'Aggiungo lo stesso numero di righe nella datagrid

            ' The loop reads exactly the number of rows the count returned. The count and this
            ' query must therefore use the same WHERE clause, or rows will be left empty or
            ' skipped.
            myselectquery = "SELECT * FROM ContenutoDDT WHERE Fattura=" & NumeroDDT & ""
            Dim mySelectCommand2 As New OleDbCommand(myselectquery, objConnection)
            Dim myReader2 As OleDbDataReader
            myReader2 = mySelectCommand2.ExecuteReader()
            For VALORE1 As Integer = 0 To cont10 - 1
                myReader2.Read()
                ' SELECT * positions used below: 3 goes to cell 0, 4 (quantity) to cell 1, 8 to
                ' cell 2, 2 to cell 3, 5 (unit price) to cell 4, 6 (rate as a fraction) to cell 6,
                ' and 7 (discount) to cell 7.
                DataGridView1.Rows(VALORE1).Cells(0).Value = (myReader2.Item(3).ToString)
                DataGridView1.Rows(VALORE1).Cells(1).Value = (myReader2.Item(4).ToString)
                DataGridView1.Rows(VALORE1).Cells(2).Value = (myReader2.Item(8).ToString)
                DataGridView1.Rows(VALORE1).Cells(3).Value = (myReader2.Item(2).ToString)

                ' The price is converted to text and then back to Double, so it is parsed using
                ' the current culture.
                Dim PrezzoUnitario As Double = (myReader2.Item(5).ToString)
                DataGridView1.Rows(VALORE1).Cells(4).Value = Math.Round(PrezzoUnitario, 2, MidpointRounding.AwayFromZero)

                ' Cell 5 holds quantity times price before any discount. DataGridView2 later adds
                ' this value as the taxable amount.
                Dim Subtotale As Double = CDbl(myReader2.Item(4) * myReader2.Item(5))
                DataGridView1.Rows(VALORE1).Cells(5).Value = Math.Round(Subtotale, 2, MidpointRounding.AwayFromZero)
                ' A stored fraction is shown as a percentage: 0.1 becomes 10 and 0.04 becomes 4. A
                ' zero rate is stored as the text "0", not "Esente".
                If (myReader2.Item(6)) = 0 Then
                    DataGridView1.Rows(VALORE1).Cells(6).Value = "0"
                Else : DataGridView1.Rows(VALORE1).Cells(6).Value = (myReader2.Item(6) * 100)
                End If

                DataGridView1.Rows(VALORE1).Cells(7).Value = (myReader2.Item(7))

                Subtotale = CDbl(((myReader2.Item(4) * myReader2.Item(5)) - myReader2.Item(7)) + (((myReader2.Item(4) * myReader2.Item(5)) - myReader2.Item(7)) * (myReader2.Item(6))))

                If CDbl(DataGridView1.Rows(VALORE1).Cells(7).Value) <> 0 Then
                    Dim PrezzoUnitarioNettoSconto As Double
                    Dim Imponibile As Double
                    Dim IVA As Double
                    Dim ImportoFinale As Object
                    Dim PercIVA As Integer
                    Dim Sconto As Double
                    Dim Qta As Double

                    'Descrizione, Qta, PrezzoUnitario, Sconto, PrezzoUnitarioNettoSconto, Imponibile, % IVA, Iva, Imponibile+Iva
                    PrezzoUnitario = DataGridView1.Rows(VALORE1).Cells(4).Value
                    Sconto = DataGridView1.Rows(VALORE1).Cells(7).Value
                    Qta = DataGridView1.Rows(VALORE1).Cells(1).Value
                    Select Case DataGridView1.Rows(VALORE1).Cells(6).Value
                        Case 0
                            PercIVA = 0
                        Case 4
                            PercIVA = 4
                        Case 10
                            PercIVA = 10
                        Case 20
                            PercIVA = 20
                    End Select
                    ' Only ImportoFinale is written to the grid. It spreads the discount over the
                    ' units, applies the rate to each discounted unit, then multiplies by the
                    ' quantity and adds the undiscounted units back. With price 10, quantity 3,
                    ' discount 3 and rate 10: (10 + (10 - 1) * 10 / 100) * 3 - 3 = 10.9 * 3 - 3 =
                    ' 29.7, which equals taxable 27 plus tax 2.7.
                    PrezzoUnitarioNettoSconto = Math.Round(PrezzoUnitario * Qta - Sconto, 2, MidpointRounding.AwayFromZero)
                    IVA = Math.Round((PrezzoUnitarioNettoSconto * PercIVA) / 100, 2, MidpointRounding.AwayFromZero)
                    ImportoFinale = Math.Round((PrezzoUnitario + ((PrezzoUnitario - (Sconto / Qta)) * PercIVA) / 100) * Qta - Sconto, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(VALORE1).Cells(8).Value = ImportoFinale

                Else
                    Dim PercIVA1 As Integer = 0
                    Select Case DataGridView1.Rows(VALORE1).Cells(6).Value.ToString
                        Case "Esente"
                            PercIVA1 = 0
                        Case "4"
                            PercIVA1 = 4
                        Case "10"
                            PercIVA1 = 10
                        Case "20"
                            PercIVA1 = 20
                    End Select
                    ' The rate is applied to one unit, the discount is taken off that unit, the
                    ' result is rounded, and only then is it multiplied by the quantity. Price 10,
                    ' rate 10 and quantity 3 give 11 * 3 = 33. Only a line with a zero discount
                    ' lands in this branch.
                    DataGridView1.Rows(VALORE1).Cells(8).Value = Math.Round((DataGridView1.Rows(VALORE1).Cells(4).Value + (DataGridView1.Rows(VALORE1).Cells(4).Value * (PercIVA1 / 100))) - DataGridView1.Rows(VALORE1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(VALORE1).Cells(1).Value
                End If

                Dim MyIVA As Integer
                Dim riga As Integer = 0
                ' The summary row is chosen from the text in cell 6. "0" does not match "Esente",
                ' so zero-rate lines stay on the default row 0. Any other unlisted rate also stays
                ' on row 0.
                Select Case DataGridView1.Rows(VALORE1).Cells(6).Value.ToString
                    Case "Esente"
                        riga = 0
                        MyIVA = 0
                    Case "4"
                        riga = 1
                        MyIVA = 4
                    Case "10"
                        riga = 2
                        MyIVA = 10
                    Case "20"
                        riga = 3
                        MyIVA = 20

                End Select
                'Imponibile
                DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(VALORE1).Cells(5).Value) * (1)
                'Sconto
                DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + (DataGridView1.Rows(VALORE1).Cells(7).Value * (1))
                'Totale
                DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(VALORE1).Cells(8).Value) * (1)

                'Tabella del Totale Senza IVA
                'Sconto
                DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(VALORE1).Cells(7).Value) * (1))
                'Totale
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(VALORE1).Cells(8).Value * (1))
            Next VALORE1
            myReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            ' An error here is handled inside this routine, so riempifattura continues with a
            ' partly filled grid and partial totals. The connection is closed first, which is why
            ' riempifattura reopens it.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
