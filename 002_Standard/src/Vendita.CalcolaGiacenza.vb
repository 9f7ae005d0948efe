' Works out the stock on hand for an item and checks barcodes typed into TextBox1 as EAN-13 or
' UPC-A by their check digit. TextBox1_TextChanged calls controllaseUPC and controllaseEAN, sets
' the form state through the fill and enable helpers, then calls calcolagiacenza. calcolagiacenza
' looks the item up in Merce by barcode or internal code and adds up its Movimenti rows up to the
' picked date for the selected warehouse. The result goes into TextBox14. When CheckBox2 is
' checked, a valid code also runs Vendi straight after the stock is computed. Both handlers show
' errors in a message box and append them to Error.log.
Partial Public Class Vendita
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Length of an EAN-13 code as used in TextBox1_TextChanged; controllaseEAN tests the literal
    ''' 13, so changing this alone makes the two disagree.
    ''' </summary>
    Dim LUNGHEZZA As Integer = 13
    ''' <summary>
    ''' Set to 1 by TextBox1_TextChanged when the text is a valid UPC or EAN code and to 0
    ''' otherwise.
    ''' </summary>
    Dim VenditaOK As Integer

    ''' <summary>
    ''' Stock = loads + transfers in − (unloads + transfers out), counting rows dated on or before
    ''' DateTimePicker1 for warehouse MAGAZZINO(ComboBox1.SelectedIndex); e.g. CARICO 10, SCARICO 3,
    ''' SPOSTAMENTO in 2 and out 4 gives 10 + 2 − (3 + 4) = 5.
    ''' </summary>
    Private Sub calcolagiacenza()
        ' Any runtime error jumps to esci, which closes whatever readers and connection are still
        ' open.
        On Error GoTo esci
        Dim intRecordCount As Integer
        Dim strSQL As String
        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim dt As String
        Dim dataoggi As Object
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        Dim rsmovimenti As System.Data.OleDb.OleDbCommand
        Dim rsmovimenti1, rsmovimenti1a, rsmovimenti2, rsmovimenti2a, rsmovimenti3, rsmovimenti3a, rsmovimenti4, rsmovimenti4a As System.Data.OleDb.OleDbDataReader
        Dim IdMerce As Object
        Dim incarico, incaricoa, scarico, scaricoa, spostamentoa, spostamento, totale As Double
        TextBox14.Text = ""
        ' With both code boxes empty nothing is queried and TextBox14 stays blank.
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            dataoggi = Date.Today
            dt = dataoggi.Month & "/" & dataoggi.Day & "/" & dataoggi.Year
            ' Only the picker date is used, since the line above is overwritten; month/day/year
            ' order matches how the #...# date literal in the queries is read.
            dt = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
            ' The <>'' conditions stop an empty box from matching every item whose code is also
            ' empty.
            strSQL = "SELECT count(*) FROM Merce WHERE (CODBAR=? AND CODBAR<>'') OR (CODINT=? AND CODINT<>'')"

            objCommand = New OleDb.OleDbCommand(strSQL, objConnection)
            objCommand.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
            objCommand.Parameters.AddWithValue("@CODINT", TextBox2.Text)
            ' GET DATA READER OBJECT
            objDataReader = objCommand.ExecuteReader

            objDataReader.Read() 'Read the record from database
            intRecordCount = objDataReader(0)

            objDataReader.Close()
            ' With no matching item, "0" is shown and no movement query runs.
            If intRecordCount < 1 Then
                TextBox14.Text = "0"
            Else
                TextBox13.Enabled = True
                ' If several items match, only the first ID returned is used.
                strSQL = "SELECT ID FROM Merce WHERE (CODBAR=? AND CODBAR<>'') OR (CODINT=? AND CODINT<>'')"

                rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                rsmovimenti.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
                rsmovimenti.Parameters.AddWithValue("@CODINT", TextBox2.Text)
                ' GET DATA READER OBJECT
                rsmovimenti4a = rsmovimenti.ExecuteReader

                rsmovimenti4a.Read() 'Read the record from database
                IdMerce = rsmovimenti4a(0)
                rsmovimenti4a.Close()

                ' Se ho un carico significa che ho aggiunto della merce 
                strSQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & IdMerce & " and DAta<=#" & dt & "# and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                ' IdMerce, dt and the warehouse value are concatenated into the SQL text rather
                ' than passed as parameters.
                rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                ' GET DATA READER OBJECT
                rsmovimenti3 = rsmovimenti.ExecuteReader

                rsmovimenti3.Read() 'Read the record from database
                intRecordCount = rsmovimenti3(0)
                rsmovimenti3.Close()
                incarico = 0
                ' The count is checked first because SUM over no rows returns Null, which cannot
                ' go into a Double; with no rows incarico stays 0.
                If intRecordCount > 0 Then
                    strSQL = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IdMerce & " and DAta<=#" & dt & "# and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                    ' GET DATA READER OBJECT
                    rsmovimenti3a = rsmovimenti.ExecuteReader

                    rsmovimenti3a.Read() 'Read the record from database
                    incarico = rsmovimenti3a(0)
                    rsmovimenti3a.Close()
                End If

                strSQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & IdMerce & " and DAta<=#" & dt & "# and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                ' GET DATA READER OBJECT
                rsmovimenti2 = rsmovimenti.ExecuteReader

                rsmovimenti2.Read() 'Read the record from database
                intRecordCount = rsmovimenti2(0)
                rsmovimenti2.Close()
                scarico = 0
                ' Same Null guard as for CARICO; CARICO and SCARICO rows are both filtered on
                ' Magazzino2.
                If intRecordCount > 0 Then
                    strSQL = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IdMerce & " and DAta<=#" & dt & "# and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                    ' GET DATA READER OBJECT
                    rsmovimenti2a = rsmovimenti.ExecuteReader

                    rsmovimenti2a.Read() 'Read the record from database
                    scarico = rsmovimenti2a(0)
                    rsmovimenti2a.Close()
                End If

                ' A SPOSTAMENTO row whose Magazzino1 is this warehouse is stock leaving it.
                strSQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & IdMerce & " and DAta<=#" & dt & "# and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                ' GET DATA READER OBJECT
                rsmovimenti1 = rsmovimenti.ExecuteReader

                rsmovimenti1.Read() 'Read the record from database
                intRecordCount = rsmovimenti1(0)
                rsmovimenti1.Close()
                spostamentoa = 0
                If intRecordCount > 0 Then
                    strSQL = "SELECT Quantita FROM Movimenti WHERE Merce=" & IdMerce & " and DAta<=#" & dt & "# and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                    ' GET DATA READER OBJECT
                    rsmovimenti1a = rsmovimenti.ExecuteReader

                    Dim bidone1 As Object
                    ' Reads exactly as many rows as the earlier count returned and adds up
                    ' Quantita one by one; bidone1 only holds the value.
                    For i = 0 To intRecordCount - 1
                        rsmovimenti1a.Read() 'Read the record from database
                        bidone1 = rsmovimenti1a(0)
                        spostamentoa = spostamentoa + rsmovimenti1a(0)
                    Next i
                    rsmovimenti1a.Close()
                End If

                ' A SPOSTAMENTO row whose Magazzino2 is this warehouse is stock arriving at it.
                strSQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & IdMerce & " and DAta<=#" & dt & "# and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                ' GET DATA READER OBJECT
                rsmovimenti4 = rsmovimenti.ExecuteReader

                rsmovimenti4.Read() 'Read the record from database
                intRecordCount = rsmovimenti4(0)
                rsmovimenti4.Close()

                spostamento = 0
                If intRecordCount > 0 Then
                    strSQL = "SELECT Quantita FROM Movimenti WHERE Merce=" & IdMerce & " and DAta<=#" & dt & "# and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    rsmovimenti = New OleDb.OleDbCommand(strSQL, objConnection)
                    ' GET DATA READER OBJECT
                    rsmovimenti4a = rsmovimenti.ExecuteReader

                    Dim bidone As Object
                    For i = 0 To intRecordCount - 1
                        rsmovimenti4a.Read() 'Read the record from database
                        bidone = rsmovimenti4a(0)
                        spostamento = spostamento + rsmovimenti4a(0)
                    Next i
                    rsmovimenti4a.Close()
                End If

                ' Transfers into the warehouse add like loads, and transfers out subtract like
                ' unloads.
                totale = incarico + spostamento - (scarico + spostamentoa)
                TextBox14.Text = totale
            End If

            ' Normal path: the connection is closed here, so each call opens and closes it again.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If

esci:
        ' Execution also falls through this label after success; Err.Number is non-zero only when
        ' an error caused the jump.
        If Err.Number <> 0 Then
            ' Readers never assigned are Nothing and readers already closed are skipped, so only a
            ' reader left open by the failure gets closed.
            For Each lettore As System.Data.OleDb.OleDbDataReader In New System.Data.OleDb.OleDbDataReader() {objDataReader, rsmovimenti1, rsmovimenti1a, rsmovimenti2, rsmovimenti2a, rsmovimenti3, rsmovimenti3a, rsmovimenti4, rsmovimenti4a}
                If lettore IsNot Nothing AndAlso Not lettore.IsClosed Then lettore.Close()
            Next
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(myFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Accepts digits, backspace (8) and Enter (13); any other key is discarded.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' CheckBox2 can only be toggled while TextBox1 is empty.
        If TextBox1.TextLength > 0 Then CheckBox2.Enabled = False Else CheckBox2.Enabled = True
        Dim codbarupc As Integer = 0
        Dim codbarean As Integer = 0
        On Error GoTo esci
        ' A 12-digit code with a correct UPC check digit fills the item fields and enables UPC
        ' printing.
        If TextBox1.Text.Length = 12 And controllaseUPC() = 1 Then
            riempicampidamerce()
            provabottone()
            attivasecondostep()
            Button3.Text = "Stampa UPC"
            Button3.Enabled = True
            VenditaOK = 1
            codbarupc = 1
            ' Automatic sale mode: select warehouse index 0, compute stock, then call Vendi.
            If CheckBox2.Checked Then
                ComboBox1.SelectedIndex = 0
                calcolagiacenza()
                Vendi()
            End If
        Else
            ' The reset is skipped when the text is a valid EAN, so the EAN block below is not
            ' undone.
            If Not (TextBox1.Text.Length = LUNGHEZZA And controllaseEAN() = 1) Then
                provabottone()
                disattivasecondostep()
                Button3.Text = "No Cod Bar"
                Button3.Enabled = False
                VenditaOK = 0
            End If
        End If
        If TextBox1.Text.Length = LUNGHEZZA And controllaseEAN() = 1 Then
            riempicampidamerce()
            provabottone()
            attivasecondostep()
            Button3.Text = "Stampa EAN-13"
            Button3.Enabled = True
            VenditaOK = 1
            codbarean = 1
            If CheckBox2.Checked Then
                ComboBox1.SelectedIndex = 0
                calcolagiacenza()
                Vendi()
            End If
        Else
            If Not (TextBox1.Text.Length = 12 And controllaseUPC() = 1) Then
                provabottone()
                disattivasecondostep()
                Button3.Text = "No Cod Bar"
                Button3.Enabled = False
                VenditaOK = 0
            End If
        End If
        ' Non-empty text that is not a valid UPC or EAN still fills the item fields, but printing
        ' stays disabled and VenditaOK is 0.
        If Not TextBox1.Text.TrimEnd(" "c).Length = 0 And codbarupc = 0 And codbarean = 0 Then
            riempicampidamerce()
            provabottone()
            attivasecondostep()
            Button3.Text = "No Cod Bar"
            Button3.Enabled = False
            VenditaOK = 0
        End If
        ' Every text change resets the warehouse to index 0 and recomputes stock, so in automatic
        ' sale mode calcolagiacenza runs twice.
        ComboBox1.SelectedIndex = 0
        calcolagiacenza()

esci:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(myFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' EAN-13 check: digits in positions 1,3,…,11 weigh 1 and positions 2,4,…,12 weigh 3; the check
    ''' digit is what brings the sum up to a multiple of 10. E.g. 1234567890128: 26 + 3×22 = 92,
    ''' plus 8 gives 100, and digit 13 is 8, so it returns 1.
    ''' </summary>
    Public Function controllaseEAN()
        Dim CB, peso, appo As Integer
        ' Index 0 is unused so that positions run from 1 to 13.
        Dim CodiceBarra(0 To 13) As Integer
        If TextBox1.Text.Length = 13 Then
            For i = 1 To 13
                ' A non-digit character makes this conversion raise, and the error is handled by
                ' the caller's On Error handler.
                CodiceBarra(i) = Int(TextBox1.Text(i - 1).ToString)
            Next
            peso = CodiceBarra(1) + CodiceBarra(3) + CodiceBarra(5) + CodiceBarra(7) + CodiceBarra(9) + CodiceBarra(11)
            appo = CodiceBarra(2) + CodiceBarra(4) + CodiceBarra(6) + CodiceBarra(8) + CodiceBarra(10) + CodiceBarra(12)
            CB = 3 * appo + peso
            Dim MULTIPLO As Integer
            ' The first i from 0 to 9 that makes CB + i divisible by 10 is the expected check
            ' digit; it is 0 when CB is already a multiple of 10.
            For i = 0 To 10
                MULTIPLO = CB + i
                Dim resto As Integer
                Math.DivRem(CInt(MULTIPLO), 10, resto)
                If resto = 0 Then
                    appo = i
                    Exit For
                End If
            Next
            If appo = CodiceBarra(13) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' UPC-A check: digits in positions 1,3,…,11 weigh 3 and positions 2,4,…,10 weigh 1; digit 12
    ''' must bring the sum to a multiple of 10. E.g. 123456789012: 3×26 + 20 = 98, plus 2 gives 100,
    ''' and digit 12 is 2, so it returns 1.
    ''' </summary>
    Public Function controllaseUPC()
        Dim CB, peso, appo As Integer
        Dim CodiceBarra(0 To 12) As Integer
        If TextBox1.Text.Length = 12 Then
            For i = 1 To 12
                CodiceBarra(i) = Int(TextBox1.Text(i - 1).ToString)
            Next
            peso = CodiceBarra(1) + CodiceBarra(3) + CodiceBarra(5) + CodiceBarra(7) + CodiceBarra(9) + CodiceBarra(11)
            appo = CodiceBarra(2) + CodiceBarra(4) + CodiceBarra(6) + CodiceBarra(8) + CodiceBarra(10)
            CB = 3 * peso + appo
            Dim MULTIPLO As Integer
            For i = 0 To 10
                MULTIPLO = CB + i
                Dim resto As Integer
                Math.DivRem(CInt(MULTIPLO), 10, resto)
                If resto = 0 Then
                    appo = i
                    Exit For
                End If
            Next
            If appo = CodiceBarra(12) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
End Class
