' Loads one fiscal receipt from MySQL into the form, picking it by the number in ComboBox7 and the
' year in ComboBox1. riempifattura reads the header fields and the client record, creating a
' placeholder client row when none exists. It then calls riempicampicliente and riempirighefattura
' and ends with a lookup in Table01. riempirighefattura fills DataGridView1 with one row per line
' and sums amounts per VAT rate into DataGridView2 and overall into DataGridView3. Both methods
' share objConnection, open it only when it is closed and close it when they finish, so the caller
' reopens it after riempirighefattura returns.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs cancellafattura before any query, then reloads the selected receipt. Each query reads
    ''' only its first row and never tests the result of Read, so when no receipt matches, the first
    ''' column access raises an error and control goes to Handler with nothing else loaded.
    ''' </summary>
    Private Sub riempifattura()
        ' Any runtime error jumps to Handler and skips every later step; Handler then closes the
        ' connection and with it any open reader. The State checks before each block only open a
        ' connection that is closed.
        On Error GoTo Handler
        '-----------------------------------------------------------------------
        cancellafattura()
        Dim cmd2 As New MySqlCommand
        ' Open is called only on a closed connection, because opening one that is already open
        ' raises an error.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection
        '---------------------------------------------------------
        ComboBox1.Enabled = True
        Dim sql3 As String
        Dim cmd52 As MySqlCommand
        Dim cmd8A As MySqlCommand
        Dim cmd8B As MySqlCommand
        Dim myReader52 As MySqlDataReader
        Dim myReader8A As MySqlDataReader
        Dim myReader8B As MySqlDataReader
        ' ARTIVA is untyped, so it is late bound; storing the ToString of the column makes a NULL
        ' value compare as empty in the test below.
        Dim ARTIVA
        '---------------------------------------------------------
        sql3 = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        cmd52 = New MySqlCommand(sql3, objConnection)
        cmd52.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd52.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        ' Columns map by position: Pagamento goes to ComboBox4, ST, SIN and SIM go to TextBox15 to
        ' TextBox17, and ARTIVA is kept for the Table03RF step.
        myReader52 = cmd52.ExecuteReader()
        myReader52.Read()
        ComboBox4.Text = myReader52(0).ToString
        TextBox15.Text = myReader52(1).ToString
        TextBox16.Text = myReader52(2).ToString
        TextBox17.Text = myReader52(3).ToString
        ARTIVA = myReader52(4).ToString
        myReader52.Close()
        '-------------------------------------------------------
        Dim numeropreventivo As Integer
        sql3 = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        ' The ID of the same receipt is the key for every later read here (Table03RF,
        ' ClienteRicevutaFiscale, Table01), and RiempicomboIVA receives it before those reads.
        cmd8A = New MySqlCommand(sql3, objConnection)
        cmd8A.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd8A.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myReader8A = cmd8A.ExecuteReader()
        myReader8A.Read()
        numeropreventivo = CInt(myReader8A(0))
        myReader8A.Close()
        RiempicomboIVA(numeropreventivo)
        '-------------------------------------------
        If ARTIVA <> "" Then
            ' Runs only when ARTIVA is non-empty, and Codice is matched against the ID as a quoted
            ' string. Only this branch makes ComboBox6 and TextBox13 visible, so with an empty
            ' ARTIVA they keep their previous visibility and text.
            sql3 = "SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" & numeropreventivo & "'"
            cmd8B = New MySqlCommand(sql3, objConnection)
            myReader8B = cmd8B.ExecuteReader()
            myReader8B.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = myReader8B(1).ToString
            ComboBox6.Text = myReader8B(0).ToString
            myReader8B.Close()
        End If
        '-----------------------------------------------------------------------
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        Dim cmd7 As MySqlCommand
        Dim myReader7 As MySqlDataReader
        ' Giorno is shown as text in TextBox1 here and read again below for the integer field.
        sql = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        cmd7 = New MySqlCommand(sql, objConnection)
        cmd7.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd7.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myReader7 = cmd7.ExecuteReader()
        myReader7.Read()
        TextBox1.Text = myReader7(0).ToString
        myReader7.Close()
        'Carica GIORNO-----------------------------------
        sql = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        ' CInt on a NULL or non-numeric Giorno raises an error and sends control to Handler,
        ' leaving the client and the lines unloaded.
        cmd7 = New MySqlCommand(sql, objConnection)
        cmd7.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd7.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myReader7 = cmd7.ExecuteReader()
        myReader7.Read()
        GIORNO = CInt(myReader7(0))
        myReader7.Close()
        '-----------------------------------------------------------------------
        Dim Occorrenza2 As Integer
        Dim Contatore2 As Integer
        Dim myReader10 As MySqlDataReader
        Dim myAdapter10 As MySqlDataAdapter
        Dim cmd10 As MySqlCommand
        Contatore2 = 0
        ' The count decides between showing the existing client and inserting a placeholder, so
        ' that the read further down always finds a row.
        sql = "SELECT count(*) FROM ClienteRicevutaFiscale WHERE Fattura = " & numeropreventivo & ""
        cmd10 = New MySqlCommand(sql, objConnection)
        myReader10 = cmd10.ExecuteReader()
        myReader10.Read()
        Occorrenza2 = CInt(myReader10(0))
        myReader10.Close()
        If Occorrenza2 > 0 Then
            sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & numeropreventivo & ""
            cmd10 = New MySqlCommand(sql, objConnection)
            myReader10 = cmd10.ExecuteReader()
            myReader10.Read()
            ' Builds the ComboBox8 selection from the first client row. For example, RagSociale X,
            ' Nome A and Cognome B give "X (A B)". An empty RagSociale with Cognome B gives "A B".
            ' An empty Cognome gives RagSociale alone.
            If myReader10(0).ToString <> "" And myReader10(1).ToString <> "" Then
                ComboBox8.SelectedItem = myReader10(0).ToString & " (" & myReader10(2).ToString & " " & myReader10(1).ToString & ")"
            Else
                If myReader10(0).ToString = "" And myReader10(1).ToString <> "" Then
                    ComboBox8.SelectedItem = myReader10(2).ToString & " " & myReader10(1).ToString
                Else
                    ComboBox8.SelectedItem = myReader10(0).ToString
                End If
            End If
            myReader10.Close()
        Else
            ' The placeholder has RagSociale 'Nessun Dato', Intestazione 'R' and empty text
            ' elsewhere. Because it is inserted, the next load of this receipt finds a count of 1
            ' and takes the branch above.
            sql = "INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & numeropreventivo & ",'Nessun Dato','','','','','','','','','','','R')"
            cmd10 = New MySqlCommand(sql, objConnection)
            myAdapter10 = cmd10.ExecuteScalar()
        End If
        '-----------------------------------------------------------------------
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd3 As MySqlCommand
        Dim myReader3 As MySqlDataReader
        ' SELECT positions differ from the text box order. Index 6 (Città) goes to TextBox3, 3 and
        ' 4 (Via, N) go to TextBox4 and TextBox5, 5 (CAP) goes to TextBox7, 9 (Stato) goes to
        ' TextBox18, and Intestazione at 11 goes to no control. Only the first matching row is
        ' used.
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & numeropreventivo & ""
        cmd3 = New MySqlCommand(sql, objConnection)
        myReader3 = cmd3.ExecuteReader()
        myReader3.Read()
        TextBox20.Text = myReader3(0).ToString
        TextBox19.Text = myReader3(1).ToString
        TextBox21.Text = myReader3(2).ToString
        TextBox3.Text = myReader3(6).ToString
        TextBox4.Text = myReader3(3).ToString
        TextBox5.Text = myReader3(4).ToString
        TextBox7.Text = myReader3(5).ToString
        TextBox18.Text = myReader3(9).ToString
        TextBox8.Text = myReader3(7).ToString
        TextBox9.Text = myReader3(8).ToString
        TextBox22.Text = myReader3(10).ToString
        myReader3.Close()
        '-------------------------------------------------------
        Contatore2 = 1
        ' Contatore2 is set to 1 just before the test, so riempicampicliente runs every time
        ' control gets here.
        If Contatore2 = 1 Then
            Call riempicampicliente()
        End If
        '------------------------------------------------------------------------
        Call riempirighefattura()
        '----------------------------------------------------------------------------------
        If objConnection.State = ConnectionState.Closed Then
            ' riempirighefattura closes objConnection before it returns, so it is reopened here
            ' for the Table01 lookup.
            objConnection.Open()
        End If
        '-----------------------------------------------------------------------
        Dim cmd3A As MySqlCommand
        Dim myReader3A As MySqlDataReader
        Dim Occorrenza1 As Integer
        ' count(CampoA8) counts only non-NULL CampoA8 values, and CampoA7 is matched against the
        ' ID as a quoted string. When the count is zero, TextBox23 keeps whatever text it already
        ' had.
        sql = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & numeropreventivo & "'"
        cmd3A = New MySqlCommand(sql, objConnection)
        myReader3A = cmd3A.ExecuteReader()
        myReader3A.Read()
        Occorrenza1 = myReader3A(0)
        myReader3A.Close()
        If Occorrenza1 > 0 Then 'esiste
            sql = "SELECT CampoA8 FROM Table01 WHERE CampoA7='" & numeropreventivo & "'"
            Dim cmd As MySqlCommand
            Dim myReader As MySqlDataReader
            cmd = New MySqlCommand(sql, objConnection)
            myReader = cmd.ExecuteReader()
            myReader.Read()
            TextBox23.Text = myReader(0).ToString
            myReader.Close()
        Else
        End If
        ' The connection is closed at the end of the normal path, leaving it closed for the next
        ' method that checks State.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        '-----------------------------------------------------------------------
        If Err.Number <> 0 Then
            ' The message shows the error number and form name. The log line records
            ' day/month/year and hour:minute without zero padding, Err.Number, Erl, the form name
            ' and Err.Description, and goes into Error.log in the startup folder.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", _
            DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour _
            & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl _
            & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Exit Sub keeps the normal path from falling through into Handler.
        Exit Sub
Handler:  ' Error-handling routine.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            ' Handler gives the same message and log line as the normal path, after closing the
            ' connection.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", _
            DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour _
            & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl _
            & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Fills the line grid and the per-rate and overall total grids for the selected receipt. It
    ''' looks up the receipt ID again from ComboBox7 and ComboBox1 instead of taking it from the
    ''' caller, and it closes objConnection on both the normal and the error path.
    ''' </summary>
    Private Sub riempirighefattura()
        On Error GoTo Handler
        '-----------------------------------------------------------------------
        Dim numeropreventivo As Integer
        Dim cmd11 As MySqlCommand
        Dim cmd12 As MySqlCommand
        Dim myReader11 As MySqlDataReader
        Dim myReader12 As MySqlDataReader
        Dim sql10 As String
        '--------------------------------------------------------------------------------------
        Dim righe As Integer
        Dim cmd10 As MySqlCommand
        Dim myReader10 As MySqlDataReader
        Dim i As Integer
        Dim pos As String
        Dim IVA As Double = 0
        '-----------------------------------
        Dim NumeroIVA As Integer
        Dim p As Double
        Dim index As Integer
        Dim l As Double
        Dim prezzo, quantita, sconto As Double
        Dim ALIQUOTA As Integer
        Dim imponibile, importoIVA As Double
        Dim newrec
        Dim percentualeIVA As Integer
        '-----------------------------------------------------------------------
        Dim cmd2 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection
        '---------------------------------------------------------
        sql10 = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        cmd12 = New MySqlCommand(sql10, objConnection)
        cmd12.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd12.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myReader12 = cmd12.ExecuteReader()
        myReader12.Read()
        numeropreventivo = CInt(myReader12(0))
        myReader12.Close()
        '---------------------------------------------------------
        sql10 = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=" & numeropreventivo & ""
        ' The count sizes the grids before the lines are read. With zero lines, none of the three
        ' grids gets rows and no totals are computed.
        cmd11 = New MySqlCommand(sql10, objConnection)
        myReader11 = cmd11.ExecuteReader()
        myReader11.Read()
        righe = CInt(myReader11(0))
        myReader11.Close()
        If righe > 0 Then
            ' Rows.Add appends, so Rows(i) lines up with the new rows only when DataGridView1
            ' starts empty. DataGridView2 gets one row per rate, FIVA1 to FIVA4, and DataGridView3
            ' gets a single totals row.
            DataGridView1.Rows.Add(righe)
            DataGridView2.Rows.Add(4)
            DataGridView3.Rows.Add(1)
            ' SELECT * is read by position. Column 3 goes to cell 0, 4 is the quantity in cell 1,
            ' 8 goes to cell 2 and 2 goes to cell 3. Column 9 is the unit price, 6 the VAT rate as
            ' a fraction and 7 the discount amount, so a change in column order changes every cell
            ' below.
            sql10 = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=" & numeropreventivo & ""
            cmd10 = New MySqlCommand(sql10, objConnection)
            myReader10 = cmd10.ExecuteReader()
            ' Reads exactly the counted number of rows from the one reader, which stays open
            ' across the loop.
            For i = 0 To righe - 1
                myReader10.Read()
                DataGridView1.Rows(i).Cells(0).Value = myReader10(3).ToString
                DataGridView1.Rows(i).Cells(1).Value = myReader10(4).ToString
                DataGridView1.Rows(i).Cells(2).Value = myReader10(8).ToString
                DataGridView1.Rows(i).Cells(3).Value = myReader10(2).ToString
                DataGridView1.Rows(i).Cells(9).Value = myReader10(9).ToString
                ' Cell 9 keeps the raw price text and cell 4 the price rounded to two decimals
                ' half away from zero, so 2.125 becomes 2.13. p keeps the unrounded price for the
                ' total with VAT.
                l = CDbl(myReader10(9).ToString)
                p = CDbl(myReader10(9).ToString)
                DataGridView1.Rows(i).Cells(4).Value = Math.Round(l, 2, MidpointRounding.AwayFromZero)
                ' Cell 5 is quantity times unit price, before discount and VAT: 3 × 2.5 gives 7.5.
                l = myReader10(4) * myReader10(9)
                DataGridView1.Rows(i).Cells(5).Value = Math.Round(l, 2, MidpointRounding.AwayFromZero)
                ' A zero rate is written as the text "0" and any other rate as a percentage, so
                ' 0.22 becomes 22. The rate bucket below is chosen by comparing this cell's text
                ' with the FIVA values.
                If myReader10(6) = 0 Then
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                    IVA = 0
                Else
                    DataGridView1.Rows(i).Cells(6).Value = myReader10(6) * 100
                    IVA = CDbl(myReader10(6))
                End If
                DataGridView1.Rows(i).Cells(7).Value = myReader10(7)
                l = myReader10(4) * myReader10(5) - myReader10(7) + (myReader10(4) * myReader10(5) - myReader10(7)) * myReader10(6)
                ' Any non-zero discount, including one under 1, takes this branch. In this
                ' branch the discount comes off the whole line once. For example,
                ' price 10, quantity 2, discount 4 and VAT 22 give (10 + (10 - 4/2) * 0.22) * 2 -
                ' 4 = 19.52, which equals taxable 16 plus VAT 3.52.
                If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                    prezzo = p
                    sconto = CDbl(DataGridView1.Rows(i).Cells(7).Value)
                    quantita = CDbl(DataGridView1.Rows(i).Cells(1).Value)
                    ALIQUOTA = CInt(IVA * 100)
                    imponibile = Math.Round(prezzo * quantita - sconto, 2, MidpointRounding.AwayFromZero)
                    importoIVA = Math.Round(imponibile * ALIQUOTA / 100, 2, MidpointRounding.AwayFromZero)
                    newrec = Math.Round((prezzo + (prezzo - sconto / quantita) * ALIQUOTA / 100) * quantita - sconto, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(i).Cells(8).Value = newrec
                Else
                    ' In this branch the discount comes off each unit before the result is
                    ' multiplied by quantity. It is reached only with no discount, so price 10,
                    ' VAT 22 and quantity 2 give (10 + 2.2 - 0) * 2 = 24.40.
                    percentualeIVA = CInt(IVA * 100)
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round(p + p * (percentualeIVA / 100) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                End If
                ' index starts at 0, so a line whose cell 6 text matches none of FIVA1 to FIVA4 is
                ' added to the first DataGridView2 row.
                index = 0
                pos = DataGridView1.Rows(i).Cells(6).Value.ToString
                If pos = CStr(FIVA1) Then
                    index = 0
                    NumeroIVA = FIVA1
                ElseIf pos = CStr(FIVA2) Then
                    index = 1
                    NumeroIVA = FIVA2
                ElseIf pos = CStr(FIVA3) Then
                    index = 2
                    NumeroIVA = FIVA3
                ElseIf pos = CStr(FIVA4) Then
                    index = 3
                    NumeroIVA = FIVA4
                End If
                ' Empty cells start as Nothing, which late-bound addition treats as zero, so the
                ' first line seeds each total. Per rate, cells 0, 2 and 3 collect the amount
                ' before discount, the discount and the total with VAT. DataGridView3 collects the
                ' overall discount and total.
                DataGridView2.Rows(index).Cells(0).Value = (DataGridView2.Rows(index).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                DataGridView2.Rows(index).Cells(2).Value = DataGridView2.Rows(index).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                DataGridView2.Rows(index).Cells(3).Value = (DataGridView2.Rows(index).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1
                ' sistemadecimaliLOAD runs once per line, after that line's values have been added
                ' to both total grids.
                sistemadecimaliLOAD(i)
            Next
            myReader10.Close()
        End If
        ' Closing here is why riempifattura checks the connection state again after calling this
        ' method.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        '-----------------------------------------------------------------------
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", _
            DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour _
            & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl _
            & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
Handler:  ' Error-handling routine.
        ' myReader10 is still Nothing when the error came before the line query, and checking
        ' IsClosed avoids closing it twice when the error came after the loop.
        If myReader10 IsNot Nothing AndAlso Not myReader10.IsClosed Then
            myReader10.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", _
            DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour _
            & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl _
            & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
