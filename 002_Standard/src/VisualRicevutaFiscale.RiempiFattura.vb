' Loads a saved fiscal receipt, picked by the number in ComboBox7 and the year in ComboBox1, from
' an OleDb database into the form's controls and grids. riempifattura drives the load: it reads
' the header and the record ID, fills the VAT rates through RiempicomboIVA, then the optional
' extra fields, the day, the customer and, through riempirighefattura, the item lines.
' riempirighefattura computes each line's amounts and adds them into per-rate totals in
' DataGridView2 and grand totals in DataGridView3, calling sistemadecimaliLOAD after each line to
' pad amounts to two comma decimals. All methods share objConnection, opening it when closed;
' riempirighefattura closes it before returning, so riempifattura reopens it afterwards.
Imports System.Data.OleDb
Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True at the start of riempifattura and set False by the error handler of riempifattura
    ''' or riempirighefattura, so a failure while loading the lines also marks the whole load as
    ''' failed.
    ''' </summary>
    Private riempifatturaRiuscita As Boolean

    ''' <summary>
    ''' Reads the four rates stored for receipt IDF, writes them with a "%" suffix into column 1 of
    ''' the first four DataGridView2 rows and passes them to riempiiva. If the query fails or finds
    ''' no row, the reader's indexer throws and the Catch uses FIVA1 to FIVA4 instead, so errors
    ''' here never reach the caller's handler.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)

        ' The connection is left open on return because riempifattura keeps issuing commands on
        ' it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objDataReader1 As OleDbDataReader = Nothing
        Try

            Dim sqlstring1
            sqlstring1 = "SELECT iva1,iva2,iva3,iva4 FROM IvaRicFisc WHERE IDfattura=" & IDF & ""
            Dim objCommand1 As New OleDbCommand(sqlstring1, objConnection)
            objDataReader1 = objCommand1.ExecuteReader()
            objDataReader1.Read()
            DataGridView2.Rows(0).Cells(1).Value = objDataReader1(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objDataReader1(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objDataReader1(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objDataReader1(3) & "%"
            riempiiva(objDataReader1(0), objDataReader1(1), objDataReader1(2), objDataReader1(3))
            objDataReader1.Close()
        Catch ex As Exception
            ' Closes a reader left open by a failure after ExecuteReader, so it does not stay
            ' attached to the shared connection.
            If objDataReader1 IsNot Nothing AndAlso Not objDataReader1.IsClosed Then objDataReader1.Close()
            DataGridView2.Rows(0).Cells(1).Value = CStr(FIVA1) & "%"
            DataGridView2.Rows(1).Cells(1).Value = CStr(FIVA2) & "%"
            DataGridView2.Rows(2).Cells(1).Value = CStr(FIVA3) & "%"
            DataGridView2.Rows(3).Cells(1).Value = CStr(FIVA4) & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

        End Try

    End Sub

    ''' <summary>
    ''' Uses On Error GoTo: any runtime error jumps to GESTIONE_ERRORE, and a successful run also
    ''' falls through to that label, where Err.Number is 0 and nothing happens.
    ''' </summary>
    Private Sub riempifattura()

        'Questa Sub è soggetta a gestione errori generalizzata
        On Error GoTo GESTIONE_ERRORE
        riempifatturaRiuscita = True

        ' riempirighefattura adds grid rows and sums into existing DataGridView2 and DataGridView3
        ' cells, so the state cancellafattura leaves is the starting point for those rows and
        ' totals.
        cancellafattura()
        Dim objCommand, objCommand2, objCommand3, objCommand4, objCommand5, objCommand6 As OleDbCommand
        Dim objDataReader, objDataReader2, objDataReader3, objDataReader4, objDataReader5, objDataReader6 As OleDbDataReader
        Dim ID As Integer
        Dim sqlstring1 As String
        '--- Dichiaro la variabile che contiene il codice della tabella per gestire i campi scelti per il parcella ---
        Dim ARTIVA1

        Dim IP As Integer
        Dim objcomando As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objcomando.Connection = objConnection


        Dim sqlstring As String

        ' CInt on the combo texts raises an error for non-numeric text, which lands in the
        ' handler. If no receipt matches, Read returns False and the first indexer access fails
        ' the same way.
        sqlstring = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        objCommand6 = New OleDbCommand(sqlstring, objConnection)
        objCommand6.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objCommand6.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objDataReader6 = objCommand6.ExecuteReader()
        objDataReader6.Read()

        ComboBox4.Text = objDataReader6(0)
        TextBox15.Text = objDataReader6(1)
        TextBox16.Text = objDataReader6(2)
        TextBox17.Text = objDataReader6(3)
        ARTIVA1 = objDataReader6(4).ToString
        objDataReader6.Close()

        ' This ID is the key for every later lookup: IvaRicFisc, Table03RF, ClienteRicevutaFiscale
        ' and Table01.
        sqlstring = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"


        objCommand4 = New OleDbCommand(sqlstring, objConnection)
        objCommand4.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objCommand4.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objDataReader4 = objCommand4.ExecuteReader()
        objDataReader4.Read()

        ID = CInt(objDataReader4(0))
        objDataReader4.Close()

        ' RiempicomboIVA handles its own errors, so a missing rate row does not stop this load.
        RiempicomboIVA(ID)


        ' ARTIVA1 is untyped and holds the field as text. Only a non-empty value shows ComboBox6
        ' and TextBox13 and fills them from Table03RF, where the ID is compared as a quoted
        ' string. When it is empty, their visibility is left as it was.
        If ARTIVA1 <> "" Then

            sqlstring = "SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" & ID & "'"
            Dim objCommand22222 As OleDbCommand
            Dim objDataReader222 As OleDbDataReader
            objCommand22222 = New OleDbCommand(sqlstring, objConnection)
            objDataReader222 = objCommand22222.ExecuteReader()
            objDataReader222.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True

            TextBox13.Text = objDataReader222(1).ToString
            ComboBox6.Text = objDataReader222(0).ToString


            objDataReader222.Close()

        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sqlstring = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        objCommand5 = New OleDbCommand(sqlstring, objConnection)
        objCommand5.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objCommand5.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objDataReader5 = objCommand5.ExecuteReader()
        objDataReader5.Read()
        ' GIORNO is a form-level field, so the day read here stays available to other code in the
        ' form.
        GIORNO = CInt(objDataReader5(0))
        objDataReader5.Close()
        IP = 0

        ' This first customer read only chooses the ComboBox8 entry. The second query below fills
        ' the text boxes.
        sqlstring = "SELECT RagSociale,Cognome,Nome FROM ClienteRicevutaFiscale WHERE Fattura=" & ID & ""
        objCommand = New OleDbCommand(sqlstring, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()



        ' The entry text is built from RagSociale R, Cognome C and Nome N: both R and C present
        ' gives "R (C N)", only C gives "C N", and otherwise just R is used. When both are empty,
        ' that last case selects an empty string.
        If objDataReader(0).ToString <> "" And objDataReader(1).ToString <> "" Then

            ComboBox8.SelectedItem = objDataReader(0).ToString & " (" & objDataReader(1).ToString & " " & objDataReader(2).ToString & ")"
        ElseIf objDataReader(0).ToString = "" And objDataReader(1).ToString <> "" Then
            ComboBox8.SelectedItem = objDataReader(1).ToString & " " & objDataReader(2).ToString

        Else
            ComboBox8.SelectedItem = objDataReader(0).ToString


        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        ' The columns are not read in SELECT order: index 5 goes to TextBox3, 4 to TextBox4 and 3
        ' to TextBox5.
        sqlstring1 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & ID & ""
        objCommand2 = New OleDbCommand(sqlstring1, objConnection)
        objDataReader2 = objCommand2.ExecuteReader()
        objDataReader2.Read()

        TextBox20.Text = objDataReader2(0).ToString
        TextBox19.Text = objDataReader2(1).ToString
        TextBox21.Text = objDataReader2(2).ToString

        TextBox3.Text = objDataReader2(5).ToString
        TextBox4.Text = objDataReader2(4).ToString
        TextBox5.Text = objDataReader2(3).ToString
        TextBox7.Text = objDataReader2(6).ToString

        TextBox18.Text = objDataReader2(7).ToString

        TextBox8.Text = objDataReader2(8).ToString
        TextBox9.Text = objDataReader2(9).ToString
        TextBox22.Text = objDataReader2(10).ToString

        objDataReader2.Close()

        ' IP becomes 1 only after both customer reads succeed. An earlier error jumps to the
        ' handler, so riempicampicliente is reached only with the customer fields filled.
        IP = 1


        objDataReader.Close()
        If IP = 1 Then
            riempicampicliente()
        End If

        ' riempirighefattura closes the connection when it finishes, which is why it is reopened
        ' just below.
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The count comes first so that the value is read only when a row exists. With zero rows
        ' TextBox23 keeps its current text; with several, the first row returned is used.
        sqlstring1 = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & ID & "'"
        objCommand3 = New OleDbCommand(sqlstring1, objConnection)
        objDataReader3 = objCommand3.ExecuteReader()
        objDataReader3.Read()
        Dim IP1 As Integer
        IP1 = objDataReader3(0)
        objDataReader3.Close()

        If IP1 > 0 Then
            sqlstring1 = "SELECT CampoA8 FROM Table01 WHERE CampoA7='" & ID & "'"
            Dim objCommand2222222 As OleDbCommand
            Dim objDataReader2222222 As OleDbDataReader
            objCommand2222222 = New OleDbCommand(sqlstring1, objConnection)
            objDataReader2222222 = objCommand2222222.ExecuteReader()
            objDataReader2222222.Read()

            TextBox23.Text = objDataReader2222222(0).ToString

            objDataReader2222222.Close()

        End If

        ' Normal-path close; execution then falls through to the handler label with no error set.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' On error: closes the connection, flags the load as failed, shows the error number and appends a
' line to Error.log in the startup folder. The timestamp is written as day/month/year and
' hour:minute without zero padding.
GESTIONE_ERRORE: '------ INIZIO GESTIONE EVENTUALI ERRORI > VIS FORM NON TRADOTTA ---------
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            riempifatturaRiuscita = False

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfile As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(pathfile, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        Else

        End If


    End Sub

    ''' <summary>
    ''' Fetches the receipt ID again from the combo values, adds one DataGridView1 row per stored
    ''' line and reads the line fields by ordinal position. Field 4 multiplied by field 9 gives
    ''' column 5, field 6 times 100 gives the rate in column 6, and field 7 is subtracted when the
    ''' VAT-inclusive total in column 8 is computed.
    ''' </summary>
    Private Sub riempirighefattura()

        Dim objCommand, objCommand2 As OleDbCommand
        Dim objDataReader, objDataReader2 As OleDbDataReader
        Dim ID As Integer
        Dim Iva As Double = 0

        'Questa Sub è soggetta a gestione errori generalizzata
        On Error GoTo GESTIONE_ERRORE

        Dim IP As Integer
        Dim sqlstring As String
        Dim objcomando As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objcomando.Connection = objConnection

        Dim objCommand22 As OleDbCommand
        Dim objDataReader22 As OleDbDataReader
        sqlstring = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        objCommand2 = New OleDbCommand(sqlstring, objConnection)
        objCommand2.Parameters.AddWithValue("Numero", CInt(ComboBox7.Text))
        objCommand2.Parameters.AddWithValue("Anno", CInt(ComboBox1.Text))
        objDataReader2 = objCommand2.ExecuteReader()
        objDataReader2.Read()
        ID = CInt(objDataReader2(0))
        objDataReader2.Close()

        sqlstring = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=" & ID & ""
        objCommand = New OleDbCommand(sqlstring, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        Dim righe = CInt(objDataReader(0))
        objDataReader.Close()

        If righe > 0 Then
            ' The loop writes rows 0 to righe-1 and calls Read exactly righe times, so it relies
            ' on the count matching the SELECT * result and on these being the grid's first rows.
            DataGridView1.Rows.Add(righe)


            sqlstring = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=" & ID & ""
            objCommand22 = New OleDbCommand(sqlstring, objConnection)
            objDataReader22 = objCommand22.ExecuteReader()

            For p = 0 To righe - 1
                objDataReader22.Read()

                DataGridView1.Rows(p).Cells(0).Value = objDataReader22(3).ToString
                DataGridView1.Rows(p).Cells(1).Value = objDataReader22(4).ToString
                DataGridView1.Rows(p).Cells(2).Value = objDataReader22(8).ToString
                DataGridView1.Rows(p).Cells(3).Value = objDataReader22(2).ToString

                Dim lddP, lddN, lddJ, lddC As Double
                ' Both take the unit value in field 9. lddN keeps it for the total in the Else
                ' branch below.
                lddP = CDbl(objDataReader22(9).ToString)
                lddN = CDbl(objDataReader22(9).ToString)
                DataGridView1.Rows(p).Cells(4).Value = Math.Round(lddP, 2, MidpointRounding.AwayFromZero)
                ' Example: field 4 equal to 2 and field 9 equal to 10 give 20 in column 5.
                lddP = CDbl(objDataReader22(4) * objDataReader22(9))
                DataGridView1.Rows(p).Cells(5).Value = Math.Round(lddP, 2, MidpointRounding.AwayFromZero)

                ' Field 6 is a fraction, so a stored 0.25 shows as 25. Iva keeps the fraction for
                ' the percentage used below.
                If objDataReader22(6) = 0 Then
                    DataGridView1.Rows(p).Cells(6).Value = "0"
                    Iva = 0
                Else
                    DataGridView1.Rows(p).Cells(6).Value = objDataReader22(6) * 100
                    Iva = objDataReader22(6)
                End If
                DataGridView1.Rows(p).Cells(7).Value = objDataReader22(7)


                lddP = CDbl(objDataReader22(4) * objDataReader22(5) - objDataReader22(7) + (objDataReader22(4) * objDataReader22(5) - objDataReader22(7)) * objDataReader22(6))

                ' With a non-zero column 7 amount C, unit J, quantity N and rate lip: ((J + (J -
                ' C/N)·lip/100)·N) - C, which equals (J·N - C)·(1 + lip/100). Example: J=10, N=2,
                ' C=4, lip=20 gives (10 + 8·0.2)·2 - 4 = 19.2, the same as 16 plus 20%.
                If CDbl(DataGridView1.Rows(p).Cells(7).Value) <> 0 Then
                    lddJ = lddN
                    lddC = CDbl(DataGridView1.Rows(p).Cells(7).Value)
                    lddN = CDbl(DataGridView1.Rows(p).Cells(1).Value)
                    Dim lip As Integer
                    Dim L1, L2 As Double
                    ' CInt rounds Iva·100 to the nearest whole percent, absorbing floating error
                    ' in the stored fraction.
                    lip = CInt(Iva * 100)
                    L1 = Math.Round(lddJ * lddN - lddC, 2, MidpointRounding.AwayFromZero)
                    L2 = Math.Round(L1 * lip / 100, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(p).Cells(8).Value = Math.Round(((lddJ + (lddJ - lddC / lddN) * lip / 100) * lddN) - lddC, 2, MidpointRounding.AwayFromZero)
                Else

                    Dim IP1 As Integer
                    IP1 = CInt(Iva * 100)
                    ' Rounds the VAT-inclusive unit value first and only then multiplies by the
                    ' quantity in column 1. Example: unit 10 at 20% gives 12, and quantity 2 gives
                    ' 24.
                    DataGridView1.Rows(p).Cells(8).Value = Math.Round(((lddN + (lddN * (IP1 / 100))) - DataGridView1.Rows(p).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(p).Cells(1).Value
                End If
                Dim PI As Integer
                PI = 0

                ' Compares the rate text in column 6 with FIVA1 to FIVA4. The first matching case
                ' wins, and a rate matching none keeps PI at 0, so its amounts go into the first
                ' row of DataGridView2.
                Select Case DataGridView1.Rows(p).Cells(6).Value.ToString
                    Case CStr(FIVA1)
                        PI = 0
                        IP = FIVA1

                    Case CStr(FIVA2)
                        PI = 1
                        IP = FIVA2

                    Case CStr(FIVA3)
                        PI = 2

                        IP = FIVA3

                    Case CStr(FIVA4)
                        PI = 3

                        IP = FIVA4

                End Select

                ' After the first line, these cells hold strings padded by sistemadecimaliLOAD.
                ' The addition then uses Visual Basic late-bound conversion, which parses them
                ' with the current culture, and "* 1" forces a numeric result.
                DataGridView2.Rows(PI).Cells(0).Value = (DataGridView2.Rows(PI).Cells(0).Value + DataGridView1.Rows(p).Cells(5).Value) * 1

                DataGridView2.Rows(PI).Cells(2).Value = DataGridView2.Rows(PI).Cells(2).Value + (DataGridView1.Rows(p).Cells(7).Value * 1)

                DataGridView2.Rows(PI).Cells(3).Value = (DataGridView2.Rows(PI).Cells(3).Value + DataGridView1.Rows(p).Cells(8).Value) * 1


                ' DataGridView3 row 0 holds the running totals across all lines: column 7 amounts
                ' in cell 0 and column 8 totals in cell 1.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(p).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(p).Cells(8).Value * 1)
                ' Called after the sums above, so they use row p's unpadded numbers. It also
                ' re-pads all of DataGridView2 and DataGridView3 on each line.
                sistemadecimaliLOAD(p)
            Next

            objDataReader22.Close()
        End If

        ' Closed on the normal path; riempifattura reopens it for its Table01 read.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Same handling as in riempifattura. The error is handled here, so riempifattura continues after
' this call with riempifatturaRiuscita already False.
GESTIONE_ERRORE: '------ INIZIO GESTIONE EVENTUALI ERRORI > VIS FORM NON TRADOTTA ---------
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            riempifatturaRiuscita = False

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfile As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(pathfile, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        Else

        End If


    End Sub
    ''' <summary>
    ''' Pads amounts so they show two comma decimals. Assigning a cell value to che converts numbers
    ''' with the current culture, and only a comma counts as a decimal separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim decimali As Object = ""

        Dim che As String
        che = DataGridView1.Rows(riga).Cells(4).Value
        ' Exactly one comma: one digit after it, e.g. "12,5", gains "0"; a trailing comma gains
        ' "00"; "12,34" stays as it is. Any other count, including an empty value from an empty
        ' cell, gets ",00", so "12" becomes "12,00" and "" becomes ",00".
        If UBound(Split(che, ",", -1, CompareMethod.Binary)) = 1 Then
            If che.LastIndexOf(",") = che.Length - 2 Then
                decimali = "0"
            ElseIf che.LastIndexOf(",") = che.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = che & decimali
        che = DataGridView1.Rows(riga).Cells(5).Value
        decimali = ""
        If UBound(Split(che, ",", -1, CompareMethod.Binary)) = 1 Then
            If che.LastIndexOf(",") = che.Length - 2 Then
                decimali = "0"
            ElseIf che.LastIndexOf(",") = che.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = che & decimali
        che = DataGridView1.Rows(riga).Cells(7).Value
        decimali = ""
        If UBound(Split(che, ",", -1, CompareMethod.Binary)) = 1 Then
            If che.LastIndexOf(",") = che.Length - 2 Then
                decimali = "0"
            ElseIf che.LastIndexOf(",") = che.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = che & decimali
        che = DataGridView1.Rows(riga).Cells(8).Value
        decimali = ""
        If UBound(Split(che, ",", -1, CompareMethod.Binary)) = 1 Then
            If che.LastIndexOf(",") = che.Length - 2 Then
                decimali = "0"
            ElseIf che.LastIndexOf(",") = che.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = che & decimali

        '--- DECIMALI IVA
        che = ""
        Dim p As Integer = 0
        Dim i As Integer = 0
        ' Rows 0 to 3 of DataGridView2, skipping column 1, which holds the rate text with "%"
        ' written by RiempicomboIVA. Cells of rates with no lines are padded too, becoming ",00"
        ' when empty.
        For i = 0 To 3
            For p = 0 To 3
                If p <> 1 Then
                    che = CStr(DataGridView2.Rows(i).Cells(p).Value)
                    decimali = ""
                    If UBound(Split(che, ",", -1, CompareMethod.Binary)) = 1 Then
                        If che.LastIndexOf(",") = che.Length - 2 Then
                            decimali = "0"
                        ElseIf che.LastIndexOf(",") = che.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(p).Value = che & decimali
                End If
            Next
        Next
        che = ""
        ' Pads the two DataGridView3 totals by the same rule.
        For p = 0 To 1
            che = CStr(DataGridView3.Rows(0).Cells(p).Value)
            decimali = ""
            If UBound(Split(che, ",", -1, CompareMethod.Binary)) = 1 Then
                If che.LastIndexOf(",") = che.Length - 2 Then
                    decimali = "0"
                ElseIf che.LastIndexOf(",") = che.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(p).Value = che & decimali
        Next
    End Sub

End Class
