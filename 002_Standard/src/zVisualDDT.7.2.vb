' Loads a saved delivery note from a MySQL database back into the form, using the number in
' ComboBox7 and the year in ComboBox1. It fills the header fields, the customer details, the line
' items and the totals by VAT rate. riempifattura reads the DDT and ClienteDDT rows and then calls
' riempirighefattura for the lines. After that it reads optional extra fields from Table02. Both
' methods share objConnection: each opens it when it is closed and closes it when done, which is
' why riempifattura reopens it after riempirighefattura returns. A runtime error jumps to a
' handler that closes the connection, shows a message and appends a line to Error.log in the
' startup folder.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.SqlTypes
Imports System.Math

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the whole form for the selected delivery note, reading only the first matching row of
    ''' each lookup. It hands the note's ID to RiempicomboIVA and runs riempicampicliente and
    ''' riempirighefattura in that order.
    ''' </summary>
    Private Sub riempifattura()

        ' Error handler
        On Error GoTo myerror

        Dim ris As Integer

        Dim rs0 As MySqlDataReader
        Dim rs1 As MySqlDataReader
        Dim rs4 As MySqlDataReader


        Dim cm0 As MySqlCommand
        Dim cm1 As MySqlCommand
        Dim cm5 As MySqlCommand

        cancellafattura()

        cm0 = New MySqlCommand()
        ' The connection serves one open reader at a time, so each reader below is closed before
        ' the next command runs on it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cm0.Connection = objConnection

        Dim sql As String
        Dim rs5 As MySqlDataReader
        Dim cm6 As MySqlCommand
        ' Item indexes 0 to 4 follow this column list. nota01 goes to TextBox23, which a Table02
        ' row may overwrite further down.
        sql = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        cm6 = New MySqlCommand(sql, objConnection)
        cm6.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cm6.Parameters.AddWithValue("@anno", ComboBox1.Text)
        rs5 = cm6.ExecuteReader

        ' The result of Read is not checked: when no note matches the number and year, Item(0)
        ' raises and control goes to myerror before any field is set.
        rs5.Read()
        ComboBox4.Text = CStr(rs5.Item(0).ToString)


        TextBox15.Text = CStr(rs5.Item(1).ToString)
        TextBox16.Text = CStr(rs5.Item(2).ToString)
        TextBox17.Text = CStr(rs5.Item(3).ToString)
        TextBox23.Text = CStr(rs5.Item(4).ToString)

        rs5.Close()
        ' The ID is the key that RiempicomboIVA, ClienteDDT and Table02 use for this note, read
        ' with the same filter as the header query.
        sql = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        cm5 = New MySqlCommand(sql, objConnection)
        cm5.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cm5.Parameters.AddWithValue("@anno", ComboBox1.Text)
        rs4 = cm5.ExecuteReader

        rs4.Read()
        Dim idddt As Integer
        idddt = CInt(rs4.Item(0))
        rs4.Close()
        RiempicomboIVA(idddt)
        sql = "SELECT Giorno FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        Dim rs6 As MySqlDataReader
        Dim cm7 As MySqlCommand
        cm7 = New MySqlCommand(sql, objConnection)
        cm7.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cm7.Parameters.AddWithValue("@anno", ComboBox1.Text)
        rs6 = cm7.ExecuteReader
        rs6.Read()
        ' GIORNO is assigned on the form rather than in a local, so the value outlasts this call.
        GIORNO = CInt(rs6.Item(0))
        rs6.Close()

        ris = 0


        ' idddt is an Integer, so concatenating it into the SQL text always yields a plain number.
        sql = "SELECT RagSociale,Cognome,Nome FROM ClienteDDT WHERE Fattura=" & idddt & ""
        cm0 = New MySqlCommand(sql, objConnection)
        rs0 = cm0.ExecuteReader
        rs0.Read()
        ' ComboBox8 only selects an entry whose text equals the built string. With RagSociale "A",
        ' Cognome "B" and Nome "C" the string is "A (B C)". With RagSociale empty it is "B C".
        ' With Cognome empty it is just "A".
        If rs0.Item(0).ToString <> "" And rs0.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = rs0.Item(0).ToString() & " (" & rs0.Item(1).ToString() & " " & rs0.Item(2).ToString() & ")"
        ElseIf rs0.Item(0).ToString = "" And rs0.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = rs0.Item(1).ToString() & " " & rs0.Item(2).ToString()
        Else
            ComboBox8.SelectedItem = rs0.Item(0).ToString()
        End If

        rs0.Close()

        ' Creash o apro la connessione se non esiste ancora
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' Indexes follow this column list, not the TextBox order: for example index 5 (CAP) goes
        ' to TextBox3 and index 3 (Via) goes to TextBox5.
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & idddt & ""
        cm1 = New MySqlCommand(sql, objConnection)
        rs1 = cm1.ExecuteReader
        rs1.Read()

        TextBox20.Text = rs1.Item(0).ToString
        TextBox19.Text = rs1.Item(1).ToString
        TextBox21.Text = rs1.Item(2).ToString
        TextBox3.Text = rs1.Item(5).ToString
        TextBox4.Text = rs1.Item(4).ToString
        TextBox5.Text = rs1.Item(3).ToString
        TextBox7.Text = rs1.Item(6).ToString
        TextBox18.Text = rs1.Item(7).ToString
        TextBox8.Text = rs1.Item(8).ToString
        TextBox9.Text = rs1.Item(9).ToString
        TextBox22.Text = rs1.Item(10).ToString
        rs1.Close()


        ' ris is set to 1 unconditionally, so riempicampicliente runs on every call that gets past
        ' the customer query.
        ris = 1
        If ris = 1 Then
            Call riempicampicliente()
        End If


        ' Carica campi dinamici se esistono
        riempirighefattura()

        ' Creash o apro la connessione se non esiste ancora
        If objConnection.State = ConnectionState.Closed Then
            ' Needed because riempirighefattura closes objConnection when it finishes, both on
            ' success and in its error handler.
            objConnection.Open()
        End If
        Dim rs02 As MySqlDataReader

        Dim cm080 As MySqlCommand
        Dim i As Integer
        Dim sqlTrv As String
        ' Table02 holds optional extra fields whose CampoA1 matches the note ID, compared here as
        ' text. Each of the five blocks below counts the matching rows first and reads only when
        ' the count is above zero, so a note without a Table02 row leaves those controls as they
        ' were.
        sqlTrv = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & idddt & "'"
        cm080 = New MySqlCommand(sqlTrv, objConnection)
        rs02 = cm080.ExecuteReader
        rs02.Read()

        i = CInt(rs02.Item(0))
        rs02.Close()
        If i > 0 Then
            sqlTrv = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & idddt & "'"
            Dim cmT08 As MySqlCommand
            Dim rsT02 As MySqlDataReader
            cmT08 = New MySqlCommand(sqlTrv, objConnection)
            rsT02 = cmT08.ExecuteReader
            rsT02.Read()
            ' Replaces the nota01 value loaded from DDT whenever a Table02 row exists, even one
            ' whose CampoA2 is empty.
            TextBox23.Text = rsT02.Item(0).ToString
            rsT02.Close()
        End If


        Dim j As Integer
        Dim cm081 As MySqlCommand
        Dim rs021 As MySqlDataReader

        ' The same count is repeated for each field. When more than one row matches, only the
        ' first row returned is read.
        sqlTrv = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & idddt & "'"
        cm081 = New MySqlCommand(sqlTrv, objConnection)
        rs021 = cm081.ExecuteReader
        rs021.Read()

        j = CInt(rs021.Item(0))
        rs021.Close()
        If j > 0 Then
            sqlTrv = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & idddt & "'"
            Dim cmT081 As MySqlCommand
            Dim rsT021 As MySqlDataReader
            cmT081 = New MySqlCommand(sqlTrv, objConnection)
            rsT021 = cmT081.ExecuteReader
            rsT021.Read()

            TextBox26.Text = rsT021.Item(0).ToString
            rsT021.Close()
        End If


        Dim k As Integer
        Dim cm082 As MySqlCommand
        Dim rs022 As MySqlDataReader

        sqlTrv = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & idddt & "'"
        cm082 = New MySqlCommand(sqlTrv, objConnection)
        rs022 = cm082.ExecuteReader
        rs022.Read()

        k = CInt(rs022.Item(0))
        rs022.Close()
        If k > 0 Then
            sqlTrv = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & idddt & "'"
            Dim cmT082 As MySqlCommand
            Dim rsT022 As MySqlDataReader
            cmT082 = New MySqlCommand(sqlTrv, objConnection)
            rsT022 = cmT082.ExecuteReader

            rsT022.Read()

            TextBox25.Text = rsT022.Item(0).ToString
            rsT022.Close()
        End If



        Dim l As Integer
        Dim cm083 As MySqlCommand
        Dim rs023 As MySqlDataReader

        sqlTrv = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & idddt & "'"
        cm083 = New MySqlCommand(sqlTrv, objConnection)
        rs023 = cm083.ExecuteReader
        rs023.Read()

        l = CInt(rs023.Item(0))
        rs023.Close()
        If l > 0 Then
            sqlTrv = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & idddt & "'"
            Dim cmT083 As MySqlCommand
            Dim rsT023 As MySqlDataReader
            cmT083 = New MySqlCommand(sqlTrv, objConnection)
            rsT023 = cmT083.ExecuteReader

            rsT023.Read()

            TextBox24.Text = rsT023.Item(0).ToString
            rsT023.Close()
        End If


        Dim l1 As Integer
        Dim cm083r As MySqlCommand
        Dim rs023r As MySqlDataReader

        sqlTrv = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & idddt & "'"
        cm083r = New MySqlCommand(sqlTrv, objConnection)
        rs023r = cm083r.ExecuteReader
        rs023r.Read()

        l1 = CInt(rs023r.Item(0))
        rs023r.Close()
        If l1 > 0 Then
            sqlTrv = "SELECT Data01 FROM Table02 WHERE CampoA1='" & idddt & "'"
            Dim cmT083r As MySqlCommand
            Dim rsT023r As MySqlDataReader
            cmT083r = New MySqlCommand(sqlTrv, objConnection)
            rsT023r = cmT083r.ExecuteReader

            rsT023r.Read()

            Dim str As String
            str = rsT023r.Item(0).ToString

            Dim dt As DateTime
            ' An empty or unparsable Data01 falls back to today's date. The fallback text is built
            ' as day/month/year and parsed by CDate with the current culture.
            If Date.TryParse(str, dt) Then
                dt = CDate(str)
            Else
                dt = CDate(Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year)

            End If
            DateTimePicker1.Value = dt
            rsT023r.Close()
        End If

        ' Close the connection
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' On the normal path raised errors have already gone to myerror, so this shows the message
        ' only if Err still holds a nonzero number.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim text1 As String = Application.StartupPath & "\Error.log"
            ' Day, month, year, hour and minute are written without zero padding, followed by the
            ' error number, Err.Erl, the form name and the description, as one line per error.
            File.AppendAllText(text1, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & " Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If

        Exit Sub
myerror:
        ' The handler closes the connection first, so the next call finds it closed and opens it
        ' again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
           "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim text1 As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(text1, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & " Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with one row per ContenutoDDT line and sums the lines into DataGridView2
    ''' (one row per VAT rate) and DataGridView3 (one totals row). It reads the note ID from the
    ''' same two combo boxes rather than taking it as a parameter.
    ''' </summary>
    Private Sub riempirighefattura()

        ' Error handler
        On Error GoTo myerror

        Dim rs1a As MySqlDataReader
        Dim rs2a As MySqlDataReader
        Dim rs2 As MySqlDataReader

        Dim cm1a As MySqlCommand
        Dim cm2a As MySqlCommand
        Dim cm2 As MySqlCommand


        Dim sql As String
        Dim rigafatt, contatore, idfatt As Integer
        Dim rs0 As Double

        Dim cm As MySqlCommand




        cm = New MySqlCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()

        End If
        cm.Connection = objConnection

        sql = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        cm2a = New MySqlCommand(sql, objConnection)
        cm2a.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cm2a.Parameters.AddWithValue("@anno", ComboBox1.Text)
        rs2a = cm2a.ExecuteReader

        rs2a.Read()
        idfatt = CInt(rs2a.Item(0))

        rs2a.Close()

        ' The count decides both how many grid rows are added and how many times the loop below
        ' reads. The row query uses the same filter, so the two match.
        sql = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=" & idfatt & ""
        cm2 = New MySqlCommand(sql, objConnection)
        rs2 = cm2.ExecuteReader


        rs2.Read()

        rigafatt = CInt(rs2.Item(0))

        ' Rows.Add with a count needs at least 1, so a delivery note with no lines adds none. Row
        ' indexes below start at 0, so all three grids are expected to be empty on entry.
        If rigafatt > 0 Then DataGridView1.Rows.Add(rigafatt)
        ' Four summary rows, which the loop indexes 0 to 3 for Esente, 4, 10 and 20 percent.
        DataGridView2.Rows.Add(4)
        ' One row that collects the discount total and the grand total of all lines.
        DataGridView3.Rows.Add(1)
        rs2.Close()


        ' Columns are read by position, so their order in ContenutoDDT decides what each cell
        ' shows.
        sql = "SELECT * FROM ContenutoDDT WHERE Fattura=" & idfatt & ""
        cm1a = New MySqlCommand(sql, objConnection)
        rs1a = cm1a.ExecuteReader

        For contatore = 0 To rigafatt - 1

            rs1a.Read()
            ' Cell 1 holds the quantity (column 4) and cell 4 the unit price (column 5). Cell 5 is
            ' their product rounded to 2 decimals: quantity 4 and price 2.5 give 10.
            DataGridView1.Rows(contatore).Cells(0).Value = CStr(rs1a.Item(3).ToString)
            DataGridView1.Rows(contatore).Cells(1).Value = CStr(rs1a.Item(4).ToString)
            DataGridView1.Rows(contatore).Cells(2).Value = CStr(rs1a.Item(8).ToString)
            DataGridView1.Rows(contatore).Cells(3).Value = CStr(rs1a.Item(2).ToString)
            rs0 = CDbl(rs1a.Item(5).ToString)
            DataGridView1.Rows(contatore).Cells(4).Value = Math.Round(rs0, 2, MidpointRounding.AwayFromZero)
            rs0 = CDbl(rs1a.Item(4) * rs1a.Item(5))
            DataGridView1.Rows(contatore).Cells(5).Value = Math.Round(rs0, 2, MidpointRounding.AwayFromZero)
            ' Column 6 holds the rate as a fraction, so 0.2 becomes 20, while a zero rate is
            ' stored as the string "0". The checks below match the rate in the cell by value or by
            ' text.
            If rs1a.Item(6) = 0 Then
                DataGridView1.Rows(contatore).Cells(6).Value = CStr("0")
            Else
                DataGridView1.Rows(contatore).Cells(6).Value = rs1a.Item(6) * 100
            End If

            DataGridView1.Rows(contatore).Cells(7).Value = rs1a.Item(7)

            rs0 = CDbl((rs1a.Item(4) * rs1a.Item(5) - rs1a.Item(7)) + (rs1a.Item(4) * rs1a.Item(5) - rs1a.Item(7)) * rs1a.Item(6))

            ' Any discount other than 0, one below 1 included, takes this branch.
            If DataGridView1.Rows(contatore).Cells(7).Value <> 0 Then

                Dim prezzonetto As Double = DataGridView1.Rows(contatore).Cells(4).Value
                Dim sconto As Double = DataGridView1.Rows(contatore).Cells(7).Value
                Dim qta As Double = DataGridView1.Rows(contatore).Cells(1).Value
                Dim xx As Object = DataGridView1.Rows(contatore).Cells(6).Value
                Dim percIva As Integer

                ' percIva stays 0 for any rate not listed.
                Select Case xx
                    Case 0
                        percIva = 0
                    Case 4
                        percIva = 4
                    Case 10
                        percIva = 10
                    Case 20
                        percIva = 20
                End Select

                Dim ivacalc As Double = Math.Round(prezzonetto * qta - sconto, 2, MidpointRounding.AwayFromZero)
                Dim ivacalself As Double = Math.Round(ivacalc * percIva / 100, 2, MidpointRounding.AwayFromZero)

                ' This equals (price × qty − discount) × (1 + rate/100). With price 10, discount
                ' 2, qty 2 and rate 20 it is (10 + 9 × 0.2) × 2 − 2 = 21.60, the same as 18 × 1.2.
                ' A quantity of 0 makes sconto / qta infinite and the result NaN.
                Dim ivalself As Object = Math.Round((prezzonetto + (prezzonetto - (sconto / qta)) * percIva / 100) * qta - sconto, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows(contatore).Cells(8).Value = ivalself

            Else

                Dim xx As String
                xx = DataGridView1.Rows(contatore).Cells(6).Value.ToString()
                Dim percIva As Integer = 0

                ' Matched as text, so a rate stored as "0", or any value not listed, keeps percIva
                ' at 0.
                Select Case xx


                    Case Is = "Esente"
                        percIva = 0

                    Case Is = "4"
                        percIva = 4

                    Case Is = "10"
                        percIva = 10

                    Case Is = "20"
                        percIva = 20

                End Select


                ' Here the unit price plus VAT minus the discount is rounded first and then
                ' multiplied by the quantity. Example: price 10, VAT 20, no discount, qty 2
                ' gives 12.00 × 2 = 24.00.
                DataGridView1.Rows(contatore).Cells(8).Value = Math.Round((DataGridView1.Rows(contatore).Cells(4).Value + (DataGridView1.Rows(contatore).Cells(4).Value * (percIva / 100)) - DataGridView1.Rows(contatore).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(contatore).Cells(1).Value
            End If


            Dim perciva1 As Integer
            Dim index1 As Integer = 0

            Dim xx1 As String
            xx1 = DataGridView1.Rows(contatore).Cells(6).Value.ToString()

            ' Picks the summary row. Unlisted rates, "0" included, fall into row 0 together with
            ' Esente because index1 starts at 0.
            Select Case xx1

                Case Is = "Esente"
                    perciva1 = 0
                    index1 = 0
                Case Is = "4"
                    index1 = 1
                    perciva1 = 4

                Case Is = "10"
                    index1 = 2
                    perciva1 = 10

                Case Is = "20"
                    index1 = 3
                    perciva1 = 20

            End Select

            ' Running totals per rate across the loop: amount before VAT in cell 0, discounts in
            ' cell 2 and amount with VAT in cell 3.
            DataGridView2.Rows(index1).Cells(0).Value = (DataGridView2.Rows(index1).Cells(0).Value + DataGridView1.Rows(contatore).Cells(5).Value) * 1
            DataGridView2.Rows(index1).Cells(2).Value = DataGridView2.Rows(index1).Cells(2).Value + (DataGridView1.Rows(contatore).Cells(7).Value * 1)
            DataGridView2.Rows(index1).Cells(3).Value = (DataGridView2.Rows(index1).Cells(3).Value + DataGridView1.Rows(contatore).Cells(8).Value) * 1

            ' Calcolo riepilogo iva finale
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(contatore).Cells(7).Value * 1)
            ' Grand total of every line's amount with VAT, whatever its rate.
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(contatore).Cells(8).Value * 1)


        Next contatore

        rs1a.Close()
        ' Closing here is why riempifattura must reopen the connection after calling this method.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim text1 As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(text1, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & " Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If

        Exit Sub
myerror:
        ' An error mid-loop leaves the rows filled so far and partial totals in the grids. Because
        ' the error is handled here, the caller carries on with its Table02 reads.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
           "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim text1 As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(text1, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & " Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If

    End Sub
End Class
