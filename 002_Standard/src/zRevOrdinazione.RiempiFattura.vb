' Loads one order, chosen by the number in ComboBox7 and the year in ComboBox1, into this form.
' riempifattura reads the order header, its Table03 entry, its day and its customer record, and
' inserts a placeholder customer row when none exists. It then calls riempirighefattura for the
' line items and finally checks Table01 for a value that replaces TextBox23. riempirighefattura
' fills DataGridView1 one line at a time and adds each line into one of the four rate rows of
' DataGridView2 and into the single totals row of DataGridView3. After every line it calls
' sistemadecimaliLOAD to pad those amounts to two comma decimals. Both database methods share
' objConnection, opening it only when it is closed and closing it again before they return.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything is keyed on the order ID looked up from Numero and Anno. That ID is used as
    ''' Fattura in ClienteOrdinazione, as Codice in Table03 and as CampoA3 in Table01.
    ''' RiempicomboIVA runs before the line items are loaded, and the Table01 lookup runs last.
    ''' </summary>
    Private Sub riempifattura()
        ' Any runtime error jumps to Err_Line, so every step after the failing one is skipped;
        ' the handler then closes the connection.
        On Error GoTo Err_Line
        'carica prima il db del cliente ad alto livello,cioè: nome e le altre variabili importanti come pagamento, etc

        Dim objCommand As New MySqlCommand
        Dim objReader As MySqlDataReader

        cancellafattura()

        Dim objcmdClientecontatto As MySqlCommand
        Dim objcmdClientecontatto2 As MySqlCommand
        Dim objReader1 As MySqlDataReader
        Dim objReader2 As MySqlDataReader
        Dim cerco3 As Integer
        Dim qcount8cliente As Integer
        Dim artivaOrdine

        ' The connection is opened only when it is closed, so a connection left open by the caller
        ' is reused.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        ComboBox1.Enabled = True

        Dim Protocollo As Integer

        Dim sSQL As String
        Dim objcmdMaxID As MySqlCommand
        Dim objReaderMaxID As MySqlDataReader
        ' The column order of this SELECT fixes the reader indexes below: Pagamento 0, ST 1, SIN
        ' 2, SIM 3, ARTIVA 4, Validita 5, Confermato 6, Consegnata 7, GiorniConsegna 8.
        sSQL = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objCommandMaxID As New MySqlCommand(sSQL, objConnection)
        objCommandMaxID.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommandMaxID.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReaderMaxID = objCommandMaxID.ExecuteReader()
        ' The result of Read() is not checked. If no order matches, the first column access raises
        ' an error and control goes to Err_Line, which skips the rest of the load.
        objReaderMaxID.Read()
        ComboBox4.Text = objReaderMaxID(0).ToString
        TextBox15.Text = objReaderMaxID(1).ToString
        TextBox16.Text = objReaderMaxID(2).ToString
        TextBox17.Text = objReaderMaxID(3).ToString
        TextBox23.Text = objReaderMaxID(5).ToString
        ' Only the exact text "SI" checks CheckBox4. Any other value clears it, including NULL,
        ' which ToString turns into an empty string.
        If objReaderMaxID(6).ToString = "SI" Then
            CheckBox4.Checked = True 'Confermato
        Else
            CheckBox4.Checked = False
        End If
        ' Only a Consegnata value equal to 1 checks CheckBox6.
        If objReaderMaxID(7) = 1 Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If
        artivaOrdine = objReaderMaxID(4).ToString
        NumericUpDown1.Value = objReaderMaxID(8)
        ' MySql.Data allows one open reader per connection, so each reader is closed before the
        ' next command runs on objConnection.
        objReaderMaxID.Close()

        sSQL = "SELECT ID FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        objcmdMaxID = New MySqlCommand(sSQL, objConnection)
        objcmdMaxID.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmdMaxID.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReaderMaxID = objcmdMaxID.ExecuteReader()
        objReaderMaxID.Read()
        ' Protocollo holds the order's ID and is the key for every later lookup in this method.
        Protocollo = objReaderMaxID(0)
        objReaderMaxID.Close()
        RiempicomboIVA(Protocollo)

        ' An empty or NULL ARTIVA skips this block, so ComboBox6 and TextBox13 keep their current
        ' visibility and text.
        If artivaOrdine <> "" Then
            ' Table03.Codice is compared as text, so the ID is quoted here. Table01.CampoA3 below
            ' is quoted the same way.
            sSQL = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & CStr(Protocollo) & "'"
            Dim objCommandArtIVA As New MySqlCommand(sSQL, objConnection)
            Dim objReaderArtIVA As MySqlDataReader

            objReaderArtIVA = objCommandArtIVA.ExecuteReader()
            objReaderArtIVA.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = objReaderArtIVA(1).ToString
            ComboBox6.Text = objReaderArtIVA(0).ToString
            objReaderArtIVA.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sSQL = "SELECT Giorno FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        objcmdMaxID = New MySqlCommand(sSQL, objConnection)
        objcmdMaxID.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmdMaxID.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReaderMaxID = objcmdMaxID.ExecuteReader()

        objReaderMaxID.Read()
        TextBox1.Text = objReaderMaxID(0).ToString

        objReaderMaxID.Close()

        ' This is the same query as the one above. Here the raw value goes into GIORNO, which is
        ' declared outside this method, rather than into a text box.
        sSQL = "SELECT Giorno FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        objcmdMaxID = New MySqlCommand(sSQL, objConnection)
        objcmdMaxID.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmdMaxID.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReaderMaxID = objcmdMaxID.ExecuteReader()
        objReaderMaxID.Read()
        GIORNO = objReaderMaxID(0)
        objReaderMaxID.Close()

        cerco3 = 0

        ' The count decides between showing the existing customer row and creating a placeholder
        ' one.
        sSQL = "SELECT count(*) FROM ClienteOrdinazione WHERE Fattura = " & CStr(Protocollo) & ""
        objcmdClientecontatto = New MySqlCommand(sSQL, objConnection)
        objReader1 = objcmdClientecontatto.ExecuteReader()
        objReader1.Read()
        qcount8cliente = objReader1(0)
        objReader1.Close()
        If qcount8cliente > 0 Then
            ' Only the first customer row found for this ID is read.
            sSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & CStr(Protocollo) & ""
            objcmdClientecontatto2 = New MySqlCommand(sSQL, objConnection)
            objReader2 = objcmdClientecontatto2.ExecuteReader()
            objReader2.Read()
            ' The label for ComboBox8 is "RagSociale (Cognome Nome)" when both company name and
            ' surname are present. It is "Cognome Nome" when only the surname is present, and
            ' otherwise the company name alone.
            If objReader2(0).ToString <> "" And objReader2(1).ToString <> "" Then
                ComboBox8.SelectedItem = objReader2(0).ToString & " (" & objReader2(1).ToString & " " & objReader2(2).ToString & ")"
            Else
                If objReader2(0).ToString = "" And objReader2(1).ToString <> "" Then
                    ComboBox8.SelectedItem = objReader2(1).ToString & " " & objReader2(2).ToString
                Else
                    ComboBox8.SelectedItem = objReader2(0).ToString
                End If
            End If
            objReader2.Close()
        Else
            ' The placeholder customer has RagSociale 'Nessun Dato', every other text field empty
            ' and Intestazione 'R'. ComboBox8 is not changed on this path.
            sSQL = "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & CStr(Protocollo) & ",'Nessun Dato','','','','','','','','','','','R')"
            objcmdClientecontatto = New MySqlCommand(sSQL, objConnection)
            objcmdClientecontatto2 = objcmdClientecontatto.ExecuteScalar

        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' This runs on both paths, so the text boxes are filled from either the existing row or
        ' the placeholder just inserted. The indexes follow this SELECT: for example, 6 is Città
        ' (TextBox3), 9 is Stato (TextBox18) and 10 is Provincia (TextBox22). Intestazione (11) is
        ' not shown.
        sSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & CStr(Protocollo) & ""
        objCommand = New MySqlCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteReader

        objReader.Read()
        TextBox20.Text = objReader(0).ToString
        TextBox19.Text = objReader(1).ToString
        TextBox21.Text = objReader(2).ToString
        TextBox3.Text = objReader(6).ToString
        TextBox4.Text = objReader(3).ToString
        TextBox5.Text = objReader(4).ToString
        TextBox7.Text = objReader(5).ToString
        TextBox18.Text = objReader(9).ToString
        TextBox8.Text = objReader(7).ToString
        TextBox9.Text = objReader(8).ToString
        TextBox22.Text = objReader(10).ToString
        objReader.Close()
        ' cerco3 is set to 1 just before the test, so riempicampicliente is called on every run
        ' that gets this far.
        cerco3 = 1
        If cerco3 = 1 Then
            riempicampicliente()
        End If

        ' riempirighefattura has its own error handler. An error inside it is reported there and
        ' does not jump to Err_Line here.
        riempirighefattura()
        Dim objcmdVerificaPagamenti As MySqlCommand
        Dim objReaderPagamenti As MySqlDataReader

        ' This reopen is required because riempirighefattura closes objConnection before it
        ' returns.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim numeropagamenti As Integer
        sSQL = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & CStr(Protocollo) & "'"
        objcmdVerificaPagamenti = New MySqlCommand(sSQL, objConnection)
        objReaderPagamenti = objcmdVerificaPagamenti.ExecuteReader
        objReaderPagamenti.Read()
        numeropagamenti = objReaderPagamenti(0)
        objReaderPagamenti.Close()
        ' Only the first CampoA4 found is used. When no Table01 row has CampoA3 equal to the ID,
        ' TextBox23 keeps the Validita value set earlier.
        If numeropagamenti > 0 Then
            sSQL = "SELECT CampoA4 FROM Table01 WHERE CampoA3='" & CStr(Protocollo) & "'"
            objcmdVerificaPagamenti = New MySqlCommand(sSQL, objConnection)
            objReaderPagamenti = objcmdVerificaPagamenti.ExecuteReader

            objReaderPagamenti.Read()
            TextBox23.Text = objReaderPagamenti(0).ToString
            objReaderPagamenti.Close()
        End If
        ' On success, execution falls through to Err_Line with Err.Number 0, so the handler does
        ' nothing.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Err_Line:   ' Error-handling routines.

        If Err.Number <> 0 Then
            ' The reader is closed before the connection that it is reading from.
            If objReaderMaxID IsNot Nothing AndAlso Not objReaderMaxID.IsClosed Then objReaderMaxID.Close()
            If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error appends one line to Error.log in the executable's folder. The date is
            ' written as day/month/year and the hour and minute are not padded, so 9:05 appears as
            ' 9:5.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If


    End Sub
    ''' <summary>
    ''' The order ID is looked up again from ComboBox7 and ComboBox1, so those boxes must still hold
    ''' the order being shown. The totals in DataGridView2 and DataGridView3 are added onto, never
    ''' reset, in this method.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim sconto1 As Double = 0
        Dim objCommand As New MySqlCommand


        On Error GoTo Err_Line
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        Dim sSQL As String
        Dim qcount6 As Integer
        Dim objcmd22 As MySqlCommand
        Dim objReader22 As MySqlDataReader
        Dim prot1 As Integer
        sSQL = "SELECT ID FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        objcmd22 = New MySqlCommand(sSQL, objConnection)
        objcmd22.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmd22.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader22 = objcmd22.ExecuteReader()
        objReader22.Read()
        prot1 = objReader22(0)
        objReader22.Close()
        ' The count sizes DataGridView1 before any line is read. The loop then reads exactly that
        ' many rows.
        sSQL = "SELECT count(*) FROM ContenutoOrdinazione WHERE Fattura=" & CStr(prot1) & ""
        Dim objcmdLinee1 As New MySqlCommand(sSQL, objConnection)
        Dim objReaderrighefattura1 As MySqlDataReader
        objReaderrighefattura1 = objcmdLinee1.ExecuteReader()
        objReaderrighefattura1.Read()
        qcount6 = objReaderrighefattura1(0)
        objReaderrighefattura1.Close()
        If qcount6 > 0 Then
            ' Rows(i) below starts at index 0, so DataGridView1 must be empty beforehand.
            DataGridView1.Rows.Add(qcount6)

            Dim objcmdLinea2 As MySqlCommand
            Dim objReaderrighefattura2 As MySqlDataReader

            ' SELECT * ties the loop to the table's column order. Columns 3, 4, 8, 2 and 10 go to
            ' cells 0, 1, 2, 3 and 9, and columns 4, 6, 7 and 10 feed the amount calculations.
            sSQL = "SELECT * FROM ContenutoOrdinazione WHERE Fattura=" & CStr(prot1) & ""
            objcmdLinea2 = New MySqlCommand(sSQL, objConnection)
            objReaderrighefattura2 = objcmdLinea2.ExecuteReader()
            Dim a10, a11 As Double
            Dim a12 As Double
            Dim i, j As Integer
            Dim a13 As Double
            ' Each pass fills row i of DataGridView1, adds it into the totals grids and pads their
            ' text.
            For i = 0 To qcount6 - 1
                objReaderrighefattura2.Read()
                DataGridView1.Rows(i).Cells(0).Value = objReaderrighefattura2(3).ToString
                DataGridView1.Rows(i).Cells(1).Value = objReaderrighefattura2(4).ToString
                DataGridView1.Rows(i).Cells(2).Value = objReaderrighefattura2(8).ToString
                DataGridView1.Rows(i).Cells(3).Value = objReaderrighefattura2(2).ToString
                DataGridView1.Rows(i).Cells(9).Value = objReaderrighefattura2(10).ToString
                ' Column 10 is the per-unit value. Cell 4 shows it rounded to two decimals, and
                ' cell 5 shows it times column 4; for example, 12.5 with column 4 equal to 3 gives
                ' 37.5.
                a10 = objReaderrighefattura2(10).ToString
                a13 = objReaderrighefattura2(10).ToString 'esente
                DataGridView1.Rows(i).Cells(4).Value = Math.Round(a10, 2, MidpointRounding.AwayFromZero)
                a10 = objReaderrighefattura2(4) * objReaderrighefattura2(10)
                DataGridView1.Rows(i).Cells(5).Value = Math.Round(a10, 2, MidpointRounding.AwayFromZero)
                ' Column 6 holds a fraction. Cell 6 shows it times 100 and sconto1 keeps the
                ' fraction itself, so 0.25 is shown as 25.
                If objReaderrighefattura2(6) = 0 Then
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                    sconto1 = 0
                Else
                    DataGridView1.Rows(i).Cells(6).Value = objReaderrighefattura2(6) * 100
                    sconto1 = objReaderrighefattura2(6)
                End If
                DataGridView1.Rows(i).Cells(7).Value = objReaderrighefattura2(7)
                a10 = objReaderrighefattura2(4) * objReaderrighefattura2(5) - objReaderrighefattura2(7) + (objReaderrighefattura2(4) * objReaderrighefattura2(5) - objReaderrighefattura2(7)) * objReaderrighefattura2(6) 'totale imponibile 
                ' When cell 7 is nonzero, that amount is subtracted from the whole line total
                ' before the percentage is applied. Otherwise the percentage is applied per unit
                ' and the result is then multiplied by cell 1.
                If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                    a11 = a13
                    a12 = DataGridView1.Rows(i).Cells(7).Value
                    a10 = DataGridView1.Rows(i).Cells(1).Value
                    Dim scontomolt2 As Integer
                    ' Converting to Integer rounds to a whole percent. A fraction of 0.125 gives
                    ' 12.5, which becomes 12 because halves round to the even number.
                    scontomolt2 = sconto1 * 100
                    Dim a12b As Double
                    Dim a13f As Double
                    a12b = Math.Round(((a11 * a10) - a12), 2, MidpointRounding.AwayFromZero)
                    a12b = Math.Round((a12b * scontomolt2) / 100, 2, MidpointRounding.AwayFromZero)
                    ' Example with unit value 10 (a11), quantity 2 (a10), cell-7 amount 4 (a12)
                    ' and 10 percent: 20 + (20 - 4) * 10 / 100 - 4 = 17.6. It does not divide by
                    ' the quantity, so a quantity of 0 gives a finite value.
                    a13f = Math.Round((a11 * a10) + ((a11 * a10) - a12) * scontomolt2 / 100 - a12, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(i).Cells(8).Value = a13f
                Else
                    Dim scontomolt2 As Integer
                    scontomolt2 = sconto1 * 100
                    ' Here the rounding happens before the multiplication by cell 1. A unit value
                    ' of 10, a fraction of 0.25 and cell 1 equal to 3 give (10 + 2.5 - 0) × 3 =
                    ' 37.5.
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round((a13 + (a13 * (scontomolt2 / 100))) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value

                End If

                Dim k As Integer
                k = 0
                Dim FIVA As String
                FIVA = DataGridView1.Rows(i).Cells(6).Value.ToString

                ' The text of cell 6 is compared with the text of FIVA1 to FIVA4 in that order,
                ' and the first match picks the DataGridView2 row k. When none matches, k stays 0
                ' and the line is added to the first row.
                If FIVA = CStr(FIVA1) Then
                    k = 0
                    j = FIVA1
                ElseIf FIVA = CStr(FIVA2) Then
                    k = 1
                    j = FIVA2
                ElseIf FIVA = CStr(FIVA3) Then
                    k = 2
                    j = FIVA3
                ElseIf FIVA = CStr(FIVA4) Then
                    k = 3
                    j = FIVA4
                End If

                ' After the previous line's sistemadecimaliLOAD, these totals hold text. Because
                ' the other operand is numeric, the late-bound + converts that text back to a
                ' number under the current culture and adds it. The * 1 on the cell 7 and cell 8
                ' operands keeps them numeric, so + never joins two strings.
                DataGridView2.Rows(k).Cells(0).Value = (DataGridView2.Rows(k).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                DataGridView2.Rows(k).Cells(2).Value = DataGridView2.Rows(k).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                DataGridView2.Rows(k).Cells(3).Value = (DataGridView2.Rows(k).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

                ' This is called once per line, so the running totals are padded again after each
                ' addition. Padding a value that is already padded changes nothing.
                sistemadecimaliLOAD(i)
            Next i


            objReaderrighefattura2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Err_Line:   ' Error-handling routines.
        If Err.Number <> 0 Then
            ' Closing the connection on this path also ends any reader that is still open on it.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Each amount is turned into text with exactly two digits after a comma, working only on the
    ''' string form. One comma with one digit after it gets "0" ("12,5" becomes "12,50"), and a
    ''' trailing comma gets "00" ("12," becomes "12,00"). One comma followed by two or more digits
    ''' is left as is. No comma, or more than one comma, gets ",00" ("12" becomes "12,00"). Numbers
    ''' become text in the current culture, so the decimal mark is a comma only where that culture
    ''' writes one.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim stringacrip1 As String
        Dim stringacrip0 As Object
        Dim stringacrip2 As Integer
        Dim stringacrip3 As Integer
        stringacrip0 = ""
        ' Cells 4, 5, 7 and 8 of row riga go through four identical blocks.
        stringacrip1 = DataGridView1.Rows(riga).Cells(4).Value
        If UBound(Split(stringacrip1, ",")) = 1 Then
            If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 2 Then
                stringacrip0 = "0"
            Else : If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 1 Then
                    stringacrip0 = "00"
                Else
                    stringacrip0 = ""
                End If
            End If
        Else
            stringacrip0 = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = stringacrip1 & stringacrip0

        '--------------------------------------
        stringacrip1 = DataGridView1.Rows(riga).Cells(5).Value
        stringacrip0 = ""
        If UBound(Split(stringacrip1, ",")) = 1 Then
            If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 2 Then
                stringacrip0 = "0"
            Else : If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 1 Then
                    stringacrip0 = "00"
                Else
                    stringacrip0 = ""
                End If
            End If
        Else
            stringacrip0 = ",00"
        End If

        DataGridView1.Rows(riga).Cells(5).Value = stringacrip1 & stringacrip0
        '--------------------------------------
        stringacrip1 = DataGridView1.Rows(riga).Cells(7).Value
        stringacrip0 = ""
        If UBound(Split(stringacrip1, ",")) = 1 Then
            If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 2 Then
                stringacrip0 = "0"
            Else : If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 1 Then
                    stringacrip0 = "00"
                Else
                    stringacrip0 = ""
                End If
            End If
        Else
            stringacrip0 = ",00"
        End If

        DataGridView1.Rows(riga).Cells(7).Value = stringacrip1 & stringacrip0
        '--------------------------------------
        stringacrip1 = DataGridView1.Rows(riga).Cells(8).Value
        stringacrip0 = ""
        If UBound(Split(stringacrip1, ",")) = 1 Then
            If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 2 Then
                stringacrip0 = "0"
            Else : If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 1 Then
                    stringacrip0 = "00"
                Else
                    stringacrip0 = ""
                End If
            End If
        Else
            stringacrip0 = ",00"
        End If

        DataGridView1.Rows(riga).Cells(8).Value = stringacrip1 & stringacrip0
        '--------------------------------------
        'SUDDIVISIONE IVA
        '--------------------------------------
        stringacrip1 = ""
        ' All four rate rows of DataGridView2 are padded in columns 0, 2 and 3. Column 1 is left
        ' unchanged.
        For stringacrip2 = 0 To 3
            For stringacrip3 = 0 To 3
                If stringacrip3 <> 1 Then
                    stringacrip1 = DataGridView2.Rows(stringacrip2).Cells(stringacrip3).Value
                    stringacrip0 = ""
                    If UBound(Split(stringacrip1, ",")) = 1 Then
                        If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 2 Then
                            stringacrip0 = "0"
                        Else : If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 1 Then
                                stringacrip0 = "00"
                            Else
                                stringacrip0 = ""
                            End If
                        End If
                    Else
                        stringacrip0 = ",00"
                    End If
                    DataGridView2.Rows(stringacrip2).Cells(stringacrip3).Value = stringacrip1 & stringacrip0

                End If

            Next stringacrip3
        Next stringacrip2
        '--------------------------------------LORDO E SPESE
        '--------------------------------------
        stringacrip1 = ""
        ' These are the two cells of the single DataGridView3 row, which hold the overall totals
        ' built in riempirighefattura.
        For stringacrip3 = 0 To 1
            stringacrip1 = DataGridView3.Rows(0).Cells(stringacrip3).Value
            stringacrip0 = ""
            If UBound(Split(stringacrip1, ",")) = 1 Then
                If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 2 Then
                    stringacrip0 = "0"
                Else : If stringacrip1.LastIndexOf(",") = stringacrip1.Length - 1 Then
                        stringacrip0 = "00"
                    Else
                        stringacrip0 = ""
                    End If
                End If
            Else
                stringacrip0 = ",00"
            End If

            DataGridView3.Rows(0).Cells(stringacrip3).Value = stringacrip1 & stringacrip0

        Next stringacrip3

    End Sub
End Class
