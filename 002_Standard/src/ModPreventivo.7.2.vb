' Loads a saved quote into this form: its header fields, customer, company header, line items and
' totals. The quote is chosen by the number in ComboBox7 and the year in ComboBox1. riempifattura
' reads the Preventivi row and takes its ID, which keys every child table. If the customer or
' company-header rows are missing, it inserts placeholder rows. It then fills the customer boxes,
' calls riempicampicliente and then riempirighefattura. riempirighefattura fills DataGridView1
' with the line items, DataGridView2 with totals per VAT rate and DataGridView3 with grand totals.
' Both methods share objConnection, which they open only when it is Closed and close on their
' normal exit. Each method reports errors through a message box and a line appended to Error.log.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the quote chosen by number in ComboBox7 and year in ComboBox1. Any error shows a
    ''' message, is appended to Error.log and ends the load, closing the open reader and the
    ''' connection.
    ''' </summary>
    Private Sub riempifattura()
        ' Any runtime error jumps to Errore. This includes CInt failing on non-numeric ComboBox7
        ' or ComboBox1 text, and reading a column after Read found no matching quote.
        On Error GoTo Errore
        cancellafattura()


        Dim objcommand0 As New OleDbCommand
        Dim objDataAdapter As OleDbDataAdapter


        Dim objcommand2 As OleDbCommand
        Dim objdatareader2 As OleDbDataReader

        Dim objcommand3 As OleDbCommand
        Dim objdatareader3 As OleDbDataReader
        Dim objcommand As OleDbCommand
        Dim objdatareader As OleDbDataReader
        Dim ARTIVA

        Dim commandstring As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objcommand0.Connection = objConnection
        ComboBox1.Enabled = True

        ' OleDb binds ? placeholders by position, not by name, so the Numero and Anno values must
        ' be added in this order.
        commandstring = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE " & _
                      "(Numero=? AND Anno=?)"


        objcommand = New OleDbCommand(commandstring, objConnection)
        objcommand.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objcommand.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objdatareader = objcommand.ExecuteReader
        ' The result of Read is not checked. If no quote matches, objdatareader(0) throws and
        ' control passes to Errore before any box is changed.
        objdatareader.Read()

        ComboBox4.Text = objdatareader(0).ToString
        TextBox15.Text = objdatareader(1).ToString
        TextBox16.Text = objdatareader(2).ToString
        TextBox17.Text = objdatareader(3).ToString
        ARTIVA = objdatareader(4).ToString
        objdatareader.Close()

        Dim Numerofattura As Integer

        ' This ID (Numerofattura) links the quote to ClientePreventivo, IntestazionePreventivi and
        ' ContenutoPreventivo through Fattura, and to Table01 through CampoA5.
        commandstring = "SELECT ID FROM Preventivi WHERE " & _
                 "(Numero=? AND Anno=?)"


        objcommand2 = New OleDbCommand(commandstring, objConnection)
        objcommand2.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objcommand2.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objdatareader2 = objcommand2.ExecuteReader
        objdatareader2.Read()
        Numerofattura = objdatareader2(0)
        objdatareader2.Close()

        ' The connection may have been closed by the time RiempicomboIVA returns, so the next step
        ' checks it again before querying.
        RiempicomboIVA(Numerofattura)

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        ' Giorno is fetched twice: first as text for TextBox1, then as the raw value for GIORNO.
        commandstring = "SELECT Giorno FROM Preventivi WHERE " & _
            "(Numero=? AND Anno=?)"

        objcommand3 = New OleDbCommand(commandstring, objConnection)
        objcommand3.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objcommand3.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objdatareader3 = objcommand3.ExecuteReader
        objdatareader3.Read()

        TextBox1.Text = objdatareader3(0).ToString

        objdatareader3.Close()


        Dim objcommand7 As OleDbCommand
        Dim objdatareader7 As OleDbDataReader


        commandstring = "SELECT Giorno FROM Preventivi WHERE " & _
            "(Numero=? AND Anno=?)"

        objcommand7 = New OleDbCommand(commandstring, objConnection)
        objcommand7.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objcommand7.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objdatareader7 = objcommand7.ExecuteReader
        objdatareader7.Read()

        GIORNO = objdatareader7(0)

        objdatareader7.Close()

        Dim variabileson As Integer
        variabileson = 0
        ' Numerofattura is an Integer, so concatenating it only adds digits to the SQL.
        commandstring = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=" & Numerofattura & ""
        Dim objcommand9 As OleDbCommand
        Dim objdatareader9 As OleDbDataReader
        objcommand9 = New OleDbCommand(commandstring, objConnection)
        objdatareader9 = objcommand9.ExecuteReader
        objdatareader9.Read()

        Dim Righee5 As Integer
        Righee5 = objdatareader9(0)
        objdatareader9.Close()

        ' A quote without a customer row gets a placeholder. Its RagSociale, Cognome and Nome are
        ' "Dati non corretti", the other fields are empty and Intestazione is 'R'. This lets the
        ' customer reads further down always find a row.
        If Righee5 <= 0 Then


            commandstring = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & _
                    Numerofattura & ",'" & "Dati non corretti" & "','" & "Dati non corretti" & "','" & "Dati non corretti" & "','" & "" & "','" & "" & "','" & _
                    "" & "','" & "" & "','" & "" & "','" & "" & "','" & "" & "','" & "" & "','R')"

            Dim objcommand10 As OleDbCommand
            objcommand10 = New OleDbCommand(commandstring, objConnection)

            objDataAdapter = objcommand10.ExecuteScalar

        End If

        commandstring = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=" & Numerofattura & ""
        Dim objcommandi As OleDbCommand
        Dim objdatareaderi As OleDbDataReader
        objcommandi = New OleDbCommand(commandstring, objConnection)
        objdatareaderi = objcommandi.ExecuteReader
        objdatareaderi.Read()

        Dim Righeint As Integer
        Righeint = objdatareaderi(0)
        objdatareaderi.Close()

        ' The company header is created once per quote, only when IntestazionePreventivi has no
        ' row for this ID yet.
        If Righeint <= 0 Then

            commandstring = "SELECT count(*) FROM Datipreventivi"
            Dim objcommandint As OleDbCommand
            Dim objdatareaderint As OleDbDataReader
            objcommandint = New OleDbCommand(commandstring, objConnection)
            objdatareaderint = objcommandint.ExecuteReader
            objdatareaderint.Read()

            Dim quanti
            quanti = objdatareaderint(0)
            objdatareaderint.Close()

            ' The header is copied from Datipreventivi only when that table has exactly one row.
            ' With zero or several rows, a header with empty fields is inserted instead.
            If quanti = 1 Then

                Dim objcommand12 As OleDbCommand
                Dim objdatareader12 As OleDbDataReader

                commandstring = "SELECT * FROM Datipreventivi"


                objcommand12 = New OleDbCommand(commandstring, objConnection)
                objdatareader12 = objcommand12.ExecuteReader
                objdatareader12.Read()

                ' Single quotes are doubled so each value stays one SQL string literal, e.g.
                ' L'Aquila becomes L''Aquila.
                Dim N As String = objdatareader12(1).ToString.Replace("'", "''")
                Dim stato As String = objdatareader12(2).ToString.Replace("'", "''")
                Dim Provincia As String = objdatareader12(3).ToString.Replace("'", "''")
                Dim reg As String = objdatareader12(4).ToString.Replace("'", "''")
                Dim logo As String = objdatareader12(5).ToString.Replace("'", "''")
                Dim via As String = objdatareader12(6).ToString.Replace("'", "''")
                Dim CAP As String = objdatareader12(7).ToString.Replace("'", "''")
                Dim Citta As String = objdatareader12(8).ToString.Replace("'", "''")
                Dim piva As String = objdatareader12(9).ToString.Replace("'", "''")
                Dim CF As String = objdatareader12(10).ToString.Replace("'", "''")


                objdatareader12.Close()


                ' Values fill the column list by position: Datipreventivi fields 1 to 10 go in
                ' order into Nome, Via, N, CAP, Citta, Stato, Piva, CF, Reg and Logo.
                commandstring = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & Numerofattura & ",'" & _
                          N & "','" & stato & "','" & Provincia & "','" & reg & "','" & logo & "','" & via & "','" & _
                          CAP & "','" & Citta & "','" & piva & "','" & CF & "')"

                Dim objcommand13 As OleDbCommand
                objcommand13 = New OleDbCommand(commandstring, objConnection)

                objDataAdapter = objcommand13.ExecuteScalar
            Else

                commandstring = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & Numerofattura & ",'" & _
                          "" & "','" & "" & "','" & "" & "','" & "" & "','" & "" & "','" & "" & "','" & _
                          "" & "','" & "" & "','" & "" & "','" & "" & "')"

                Dim objcommand13 As OleDbCommand
                objcommand13 = New OleDbCommand(commandstring, objConnection)

                objDataAdapter = objcommand13.ExecuteScalar

            End If
        End If

        commandstring = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM " & _
                        "ClientePreventivo WHERE Fattura=" & Numerofattura & ""

        objcommand2 = New OleDbCommand(commandstring, objConnection)
        objdatareader2 = objcommand2.ExecuteReader
        objdatareader2.Read()

        ' The text picked in ComboBox8 depends on which names are set. With RagSociale R, Nome N
        ' and Cognome C it is "R (N C)". With R empty it is "N C". With C empty it is R alone.
        If objdatareader2(0).ToString <> "" And objdatareader2(1).ToString <> "" Then
            ComboBox8.SelectedItem = objdatareader2(0).ToString & " (" & objdatareader2(2).ToString & " " & objdatareader2(1).ToString & ")"


        ElseIf objdatareader2(0).ToString = "" And objdatareader2(1).ToString <> "" Then
            ComboBox8.SelectedItem = objdatareader2(2).ToString & " " & objdatareader2(1).ToString
        Else
            ComboBox8.SelectedItem = objdatareader2(0).ToString
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        commandstring = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM " & _
            "ClientePreventivo WHERE Fattura=" & Numerofattura & ""


        ' The customer row is read again to fill the text boxes. Intestazione is selected but not
        ' copied anywhere.
        objcommand = New OleDbCommand(commandstring, objConnection)
        objdatareader = objcommand.ExecuteReader
        objdatareader.Read()

        TextBox20.Text = objdatareader(0).ToString
        TextBox19.Text = objdatareader(1).ToString
        TextBox21.Text = objdatareader(2).ToString
        TextBox3.Text = objdatareader(6).ToString
        TextBox4.Text = objdatareader(3).ToString
        TextBox5.Text = objdatareader(4).ToString
        TextBox7.Text = objdatareader(5).ToString
        TextBox18.Text = objdatareader(9).ToString
        TextBox8.Text = objdatareader(7).ToString
        TextBox9.Text = objdatareader(8).ToString
        TextBox22.Text = objdatareader(10).ToString
        objdatareader.Close()

        ' variabileson is always 1 once this point is reached, so riempicampicliente runs on every
        ' load that gets this far.
        variabileson = 1


        objdatareader2.Close()

        If variabileson = 1 Then
            Call riempicampicliente()
        End If


        ' riempirighefattura closes objConnection on its normal exit, which is why the connection
        ' is reopened right after.
        Call riempirighefattura()


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' CampoA5 is compared as quoted text, so ID 57 is matched as '57'. count(CampoA6) counts
        ' only non-null CampoA6 values.
        commandstring = "SELECT count(CampoA6) FROM Table01 WHERE " & _
                              "CampoA5='" & Numerofattura & "'"

        objcommand = New OleDbCommand(commandstring, objConnection)
        objdatareader = objcommand.ExecuteReader
        objdatareader.Read()

        Dim Verifica As Integer
        Verifica = objdatareader(0)
        objdatareader.Close()

        If Verifica > 0 Then


            ' When several rows match, only the first row returned reaches TextBox23.
            commandstring = "SELECT CampoA6 FROM Table01 WHERE " & _
                         "CampoA5='" & Numerofattura & "'"

            Dim objcommandx As OleDbCommand
            Dim objdatareaderx As OleDbDataReader

            objcommandx = New OleDbCommand(commandstring, objConnection)
            objdatareaderx = objcommandx.ExecuteReader
            objdatareaderx.Read()


            TextBox23.Text = objdatareaderx(0).ToString
            objdatareaderx.Close()
        End If


        ' Closing the connection here lets the next load start from a Closed connection.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        ' Writes the same report as Errore when Err still holds an error number at the end of the
        ' normal path.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(MyFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
Errore:

        ' The log line has day/month/year, hour and minute, none of them zero-padded, so 9:05 is
        ' written "9:5". It is followed by the error number, line, form name and description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(MyFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            ' Only objdatareader and the connection are closed here, so the connection is Closed
            ' for the next call.
            If objdatareader IsNot Nothing AndAlso Not objdatareader.IsClosed Then objdatareader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Fills the quote's line items and totals. It first counts the ContenutoPreventivo rows, adds
    ''' that many rows to DataGridView1, four to DataGridView2 and one to DataGridView3, then reads
    ''' each item once. The rows are addressed from index 0, so they line up only when the grids
    ''' start empty. On success it closes objConnection; on error it logs as riempifattura does.
    ''' </summary>
    Private Sub riempirighefattura()

        On Error GoTo Err_handler
        Dim objcommand As OleDbCommand
        Dim objdatareader As OleDbDataReader

        Dim objcommand2 As OleDbCommand
        Dim objdatareader2 As OleDbDataReader

        Dim commandstring As String
        Dim Numerofattura As Integer
        Dim riga1 As Integer
        Dim Scontone As Double
        Scontone = 0


        objcommand = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objcommand.Connection = objConnection

        commandstring = "SELECT ID FROM Preventivi WHERE " & _
                 "(Numero=? AND Anno=?)"

        objcommand = New OleDbCommand(commandstring, objConnection)
        objcommand.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objcommand.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objdatareader = objcommand.ExecuteReader
        objdatareader.Read()

        Numerofattura = objdatareader(0)
        objdatareader.Close()

        commandstring = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & Numerofattura & ""

        objcommand2 = New OleDbCommand(commandstring, objConnection)
        objdatareader2 = objcommand2.ExecuteReader
        objdatareader2.Read()

        riga1 = objdatareader2(0)
        objdatareader2.Close()

        If riga1 > 0 Then

            ' Rows.Add with an Integer adds that many empty rows. DataGridView2 gets one row per
            ' VAT bucket and DataGridView3 one grand-total row.
            DataGridView1.Rows.Add((riga1))
            DataGridView2.Rows.Add((4))
            DataGridView3.Rows.Add((1))


            commandstring = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & Numerofattura & ""

            Dim objcommand4 As New OleDbCommand(commandstring, objConnection)
            Dim objdatareader4 As OleDbDataReader = objcommand4.ExecuteReader

            Dim Objv, Sconto As Double
            Dim iva, indice As Integer
            Dim riga As Integer
            ' The loop runs for the earlier count. If the SELECT returns fewer rows, Read returns
            ' False, the next column access throws and control goes to Err_handler.
            For riga = 0 To riga1 - 1

                objdatareader4.Read()

                ' Field 10 is the unit price and field 4 the quantity multiplier kept in cell 1.
                ' Field 6 is a rate fraction, shown ×100 in cell 6, and field 7 is an amount
                ' subtracted from the line, kept in cell 7.
                DataGridView1.Rows(riga).Cells(0).Value = objdatareader4(3).ToString
                DataGridView1.Rows(riga).Cells(1).Value = objdatareader4(4).ToString
                DataGridView1.Rows(riga).Cells(2).Value = objdatareader4(8).ToString
                DataGridView1.Rows(riga).Cells(3).Value = objdatareader4(2).ToString
                DataGridView1.Rows(riga).Cells(9).Value = objdatareader4(10).ToString

                Dim prezzo1, prezzo0 As Double
                prezzo1 = CType(objdatareader4(10).ToString, Double)
                prezzo0 = CType(objdatareader4(10).ToString, Double)

                ' Cell 4 holds the unit price and cell 5 quantity × price, each rounded to 2
                ' decimals with halves away from zero.
                DataGridView1.Rows(riga).Cells(4).Value = Math.Round(prezzo1, 2, MidpointRounding.AwayFromZero)
                prezzo1 = objdatareader4(4) * objdatareader4(10)
                DataGridView1.Rows(riga).Cells(5).Value = Math.Round(prezzo1, 2, MidpointRounding.AwayFromZero)
                ' Scontone keeps the raw fraction for this row; indice is later set to it ×100 as
                ' an Integer.
                If objdatareader4(6) = 0 Then

                    DataGridView1.Rows(riga).Cells(6).Value = "0"
                    Scontone = 0
                Else
                    DataGridView1.Rows(riga).Cells(6).Value = objdatareader4(6) * 100
                    Scontone = objdatareader4(6)
                End If

                DataGridView1.Rows(riga).Cells(7).Value = objdatareader4(7)

                prezzo1 = (objdatareader4(4) * objdatareader4(5)) - objdatareader4(7) + ((objdatareader4(4) * objdatareader4(5)) - objdatareader4(7)) * objdatareader4(6)

                ' Any discount other than 0, one below 1 included, takes this branch.
                If DataGridView1.Rows(riga).Cells(7).Value <> 0 Then

                    Dim PREZZOmioapenascontatto As Double

                    PREZZOmioapenascontatto = prezzo0

                    Dim promo As Double
                    Dim promo2 As Double

                    promo = CType(DataGridView1.Rows(riga).Cells(7).Value, Double)

                    Sconto = CType(DataGridView1.Rows(riga).Cells(1).Value, Double)

                    ' Converting to Integer rounds the product, so 0.22 gives indice 22.
                    indice = Scontone * 100

                    Dim PREZZOdopocontatto As Double
                    PREZZOdopocontatto = Math.Round(PREZZOmioapenascontatto * Sconto - promo, 2, MidpointRounding.AwayFromZero)
                    promo2 = Math.Round(PREZZOdopocontatto * indice / 100, 2, MidpointRounding.AwayFromZero)

                    ' This simplifies to (price × quantity − amount) × (1 + indice/100). For
                    ' example, price 10, quantity 2, amount 4 and indice 22 give (20 − 4) × 1.22 =
                    ' 19.52 in cell 8.
                    Objv = Math.Round(((PREZZOmioapenascontatto + (PREZZOmioapenascontatto - promo / Sconto) * indice / 100) * Sconto) - promo, 2, MidpointRounding.AwayFromZero)

                    'precio finale

                    DataGridView1.Rows(riga).Cells(8).Value = Objv
                Else
                    ' With no amount to subtract, cell 8 is the unit price with the rate added,
                    ' rounded and then multiplied by quantity. For example, 10 at 22 gives 12.2,
                    ' then × 2 = 24.4.
                    indice = Scontone * 100
                    DataGridView1.Rows(riga).Cells(8).Value = Math.Round((prezzo0 + (prezzo0 * (indice / 100))) - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(riga).Cells(1).Value

                End If

                Dim iva1 As Integer
                iva1 = 0

                ' The rate text in cell 6 picks the DataGridView2 row. If it matches none of FIVA1
                ' to FIVA4, iva1 stays 0, so the line is added to the first bucket.
                Select Case (DataGridView1.Rows(riga).Cells(6).Value.ToString)
                    Case (FIVA1) : iva1 = 0 : iva = FIVA1
                    Case (FIVA2) : iva1 = 1 : iva = FIVA2
                    Case (FIVA3) : iva1 = 2 : iva = FIVA3
                    Case (FIVA4) : iva1 = 3 : iva = FIVA4
                End Select
                ' Bucket columns accumulate: cell 0 adds the line's net amount, cell 2 the
                ' subtracted amount and cell 3 the final value. An empty cell starts the sum at 0.
                DataGridView2.Rows(iva1).Cells(0).Value = (DataGridView2.Rows(iva1).Cells(0).Value + DataGridView1.Rows(riga).Cells(5).Value) * 1
                ' Multiplying by 1 makes the cell value numeric, so + adds rather than joining
                ' text.
                DataGridView2.Rows(iva1).Cells(2).Value = DataGridView2.Rows(iva1).Cells(2).Value + (DataGridView1.Rows(riga).Cells(7).Value * 1)
                DataGridView2.Rows(iva1).Cells(3).Value = (DataGridView2.Rows(iva1).Cells(3).Value + DataGridView1.Rows(riga).Cells(8).Value) * 1

                ' DataGridView3 row 0 sums the subtracted amounts and the final values of every
                ' line.
                DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(riga).Cells(7).Value * 1))
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(riga).Cells(8).Value * 1)

                ' sistemadecimaliLOAD runs after the line's totals have been added to both grids.
                Call sistemadecimaliLOAD(riga)


            Next riga

            objdatareader4.Close()

        End If

        ' This close forces the caller to reopen objConnection before its next query.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(MyFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
Err_handler:

        ' The handler logs and shows the message like riempifattura, but neither the reader nor
        ' the connection is closed on this path.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(MyFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

    End Sub

End Class
