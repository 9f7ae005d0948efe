' Loads a saved order, picked by number in ComboBox7 and year in ComboBox1, from an OleDb database
' into the form: header fields, the four VAT rates, the customer data and the item lines.
' riempifattura drives the load. It calls cancellafattura, reads the Ordinazioni header, resolves
' the order ID, and then calls RiempicomboIVA, riempicampicliente and riempirighefattura in that
' order. riempirighefattura fills DataGridView1 one line at a time and adds each line into
' DataGridView2, which has one row per rate, and into DataGridView3. After each line it calls
' sistemadecimaliLOAD to pad the texts to two decimals. All steps share objConnection, opening it
' when it is closed; riempifattura and riempirighefattura close it on success.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by riempifattura from the Giorno column of the loaded order.
    ''' </summary>
    Dim GIORNO As Integer
    ''' <summary>
    ''' FIVA1 to FIVA4 belong to rows 0 to 3 of DataGridView2. They are the fallback rates in
    ''' RiempicomboIVA and the match keys that choose a line's row in riempirighefattura.
    ''' </summary>
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer

    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Reads the four rates of order IDF from IvaOrdinazioni, shows them with "%" in column 1 of
    ''' DataGridView2 rows 0 to 3, and passes them to riempiiva. Any exception switches to FIVA1 to
    ''' FIVA4 for both.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim myQuery
            myQuery = "SELECT iva1,iva2,iva3,iva4 FROM IvaOrdinazioni WHERE IDfattura=" & IDF & ""
            myCommand = New OleDbCommand(myQuery, objConnection)
            myReader = myCommand.ExecuteReader()
            ' If no row matches IDF, Read returns False and reading myReader(0) throws, which
            ' sends control to the Catch defaults.
            myReader.Read()

            DataGridView2.Rows(0).Cells(1).Value = myReader(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = myReader(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = myReader(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = myReader(3) & "%"
            riempiiva(myReader(0), myReader(1), myReader(2), myReader(3))
            myReader.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub

    ''' <summary>
    ''' Entry point of the load. With On Error GoTo L0, the first runtime error skips every
    ''' remaining step, including the later fills and closing the connection on the success path.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo L0

        Dim myCommand As OleDbCommand
        Dim myReader As OleDbDataReader

        Dim myCommand2 As OleDbCommand
        Dim myReader2 As OleDbDataReader

        ' Runs before any field is filled from the database, then makes sure the shared connection
        ' is open.
        cancellafattura()
        Dim MyCommand4 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        MyCommand4.Connection = objConnection

        Dim ARTIVA
        Dim Query As String
        ' OleDb binds "?" placeholders by position, so the parameters must be added as Numero
        ' (ComboBox7) first and Anno (ComboBox1) second. The same order repeats in each query
        ' below.
        Query = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        Dim myCommand44 As OleDbCommand
        Dim myReader44 As OleDbDataReader
        myCommand44 = New OleDbCommand(Query, objConnection)
        myCommand44.Parameters.AddWithValue("?", ComboBox7.Text)
        myCommand44.Parameters.AddWithValue("?", ComboBox1.Text)
        myReader44 = myCommand44.ExecuteReader()
        myReader44.Read()
        ComboBox4.Text = myReader44(0).ToString
        TextBox15.Text = myReader44(1).ToString
        TextBox16.Text = myReader44(2).ToString
        TextBox17.Text = myReader44(3).ToString

        TextBox23.Text = myReader44(5).ToString

        ' Confermato is compared as the text "SI", while Consegnata is compared as the number 1.
        If myReader44(6).ToString = "SI" Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If
        If myReader44(7) = 1 Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If
        ' Setting NumericUpDown1.Value outside its Minimum and Maximum throws, which ends the load
        ' through L0.
        NumericUpDown1.Value = myReader44(8)
        ' ARTIVA is read before the reader closes. A non-empty value is what turns on the Table03
        ' lookup below.
        ARTIVA = myReader44(4).ToString
        myReader44.Close()


        'RECUPERO LE IVE E LE RIPORTO NEI VARI CAMPI
        Dim myCommandI As OleDbCommand
        Dim myReaderI As OleDbDataReader
        ' The ID found here is the key for IvaOrdinazioni, Table03, ClienteOrdinazione and
        ' Table01.
        Query = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        myCommandI = New OleDbCommand(Query, objConnection)
        myCommandI.Parameters.AddWithValue("?", ComboBox7.Text)
        myCommandI.Parameters.AddWithValue("?", ComboBox1.Text)
        myReaderI = myCommandI.ExecuteReader()
        myReaderI.Read()
        Dim ID_FATXIVA As Integer
        ID_FATXIVA = myReaderI(0)
        myReaderI.Close()
        ' Passes the resolved ID, so the rates shown belong to this order or, if that read fails,
        ' to FIVA1 to FIVA4.
        RiempicomboIVA(ID_FATXIVA)
        If ARTIVA <> "" Then
            ' Codice is compared as quoted text, so the numeric ID is inserted between single
            ' quotes.
            Query = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & ID_FATXIVA & "'"
            Dim myCommand33 As OleDbCommand
            Dim myReader33 As OleDbDataReader
            myCommand33 = New OleDbCommand(Query, objConnection)
            myReader33 = myCommand33.ExecuteReader()
            myReader33.Read()
            ' The two controls are made visible only in this branch; when ARTIVA is empty their
            ' visibility is left as it was.
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = myReader33(1).ToString
            ComboBox6.Text = myReader33(0).ToString
            myReader33.Close()
        End If

        'RECUPERO IL GIORNO DI CONSEGNA
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myCommandGIORNO As OleDbCommand
        Dim myReaderGIORNO As OleDbDataReader
        Query = "SELECT Giorno FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        myCommandGIORNO = New OleDbCommand(Query, objConnection)
        myCommandGIORNO.Parameters.AddWithValue("?", ComboBox7.Text)
        myCommandGIORNO.Parameters.AddWithValue("?", ComboBox1.Text)
        myReaderGIORNO = myCommandGIORNO.ExecuteReader()
        myReaderGIORNO.Read()
        GIORNO = myReaderGIORNO(0)
        myReaderGIORNO.Close()
        'RECUPERO IL GIORNO DI CONSEGNA


        Dim Ok_Cliente As Integer = 0
        ' Ok_Cliente stays 0 unless both customer reads below finish.
        Query = "SELECT RagSociale,Cognome,Nome FROM ClienteOrdinazione WHERE Fattura=" & ID_FATXIVA & ""
        myCommand = New OleDbCommand(Query, objConnection)
        myReader = myCommand.ExecuteReader
        myReader.Read()

        ' Picks the display text for the customer combo. For example, RagSociale "Rossi Srl",
        ' Cognome "Rossi" and Nome "Mario" give "Rossi Srl (Rossi Mario)". With no RagSociale they
        ' give "Rossi Mario", and with no Cognome just RagSociale.
        If myReader(0).ToString <> "" And myReader(1).ToString <> "" Then
            ComboBox8.SelectedItem = myReader(0).ToString + " " + "(" + myReader(1).ToString + " " + myReader(2).ToString + ")"
        Else
            If myReader(0).ToString = "" And myReader(1).ToString <> "" Then
                ComboBox8.SelectedItem = myReader(1).ToString + " " + myReader(2).ToString
            Else
                ComboBox8.SelectedItem = myReader(0).ToString
            End If
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Fields are copied by column position, so reordering this SELECT changes which text box
        ' gets which value. Intestazione (position 11) is read but not shown.
        Query = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & ID_FATXIVA & ""
        myCommand2 = New OleDbCommand(Query, objConnection)
        myReader2 = myCommand2.ExecuteReader
        myReader2.Read()

        TextBox20.Text = myReader2(0).ToString
        TextBox19.Text = myReader2(1).ToString
        TextBox21.Text = myReader2(2).ToString
        TextBox3.Text = myReader2(5).ToString
        TextBox4.Text = myReader2(4).ToString
        TextBox5.Text = myReader2(3).ToString
        TextBox7.Text = myReader2(6).ToString
        TextBox18.Text = myReader2(7).ToString
        TextBox8.Text = myReader2(8).ToString
        TextBox9.Text = myReader2(9).ToString
        TextBox22.Text = myReader2(10).ToString


        myReader2.Close()
        ' Errors jump straight to L0, so reaching this line means both customer reads succeeded
        ' and riempicampicliente will run.
        Ok_Cliente = 1
        myReader.Close()

        If Ok_Cliente = 1 Then
            riempicampicliente()
        End If

        ' riempirighefattura finds the order ID again by itself and closes the connection when it
        ' finishes, which is why the connection is checked and reopened next.
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Counts the Table01 rows first and reads CampoA4 only when there is at least one. The
        ' first row's value then replaces the Validita text put in TextBox23 earlier.
        Query = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & ID_FATXIVA & "'"
        Dim MyCommand0 As OleDbCommand
        Dim MyReader0 As OleDbDataReader
        MyCommand0 = New OleDbCommand(Query, objConnection)
        MyReader0 = MyCommand0.ExecuteReader()
        MyReader0.Read()
        Dim RigheOrdinazione As Integer = MyReader0(0)
        MyReader0.Close()
        If RigheOrdinazione > 0 Then
            Query = "SELECT CampoA4 FROM Table01 WHERE CampoA3='" & ID_FATXIVA & "'"
            myCommand = New OleDbCommand(Query, objConnection)
            myReader = myCommand.ExecuteReader
            myReader.Read()
            TextBox23.Text = myReader(0).ToString
            myReader.Close()
        End If
        ' Execution also falls into L0 on success, but Err.Number is then 0, so the error block is
        ' skipped.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        ' A nonzero Err.Number counts as True. The handler closes the connection, shows the
        ' message and appends one line with the time, number and description to Error.log in the
        ' startup folder.
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", "Il " & System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
    ''' <summary>
    ''' Finds the order ID, adds one DataGridView1 row per stored line and fills each row from
    ''' ContenutoOrdinazione. It then adds the line's amounts into the DataGridView2 row chosen by
    ''' its rate and into DataGridView3. Unlike riempifattura, its error path reports the error but
    ''' leaves the connection as it is.
    ''' </summary>
    Private Sub riempirighefattura()

        Dim myCommand3 As OleDbCommand
        Dim myReader3 As OleDbDataReader
        Dim myCommand4 As OleDbCommand
        Dim myReader4 As OleDbDataReader

        On Error GoTo L0

        Dim SCR_PERC As Double = 0

        Dim MyCommandBase As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        MyCommandBase.Connection = objConnection
        Dim Query As String
        Dim ID_FATXIVA As Integer
        Dim RIGHE_FATTURA As Integer


        'Recupero ID_FATXIVA per recuperare il qnt delle righe fattura
        Query = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        Dim myCommandI As OleDbCommand = New OleDbCommand(Query, objConnection)
        myCommandI.Parameters.AddWithValue("?", ComboBox7.Text)
        myCommandI.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim myReaderI As OleDbDataReader = myCommandI.ExecuteReader()
        myReaderI.Read()
        ID_FATXIVA = myReaderI(0)
        myReaderI.Close()


        ' The same count both adds the rows and bounds the loop, so rows and reader records line
        ' up as long as the count equals the records returned.
        Query = "SELECT count(*) FROM ContenutoOrdinazione WHERE Fattura=" & ID_FATXIVA & ""


        myCommand3 = New OleDbCommand(Query, objConnection)
        myReader3 = myCommand3.ExecuteReader()
        myReader3.Read()
        RIGHE_FATTURA = myReader3(0)
        ' Rows.Add(count) needs a count of at least 1, so an order with no lines adds none.
        If RIGHE_FATTURA > 0 Then DataGridView1.Rows.Add(RIGHE_FATTURA)
        myReader3.Close()


        ' SELECT * is read by ordinal: 3 to cell 0, 4 (the quantity multiplier) to cell 1, 8 to
        ' cell 2, 2 to cell 3, 10 is the unit price, 6 is a rate fraction and 7 goes to cell 7.
        ' Changing the table's column order changes the grid.
        Query = "SELECT * FROM ContenutoOrdinazione WHERE Fattura=" & ID_FATXIVA & ""
        myCommand4 = New OleDbCommand(Query, objConnection)
        myReader4 = myCommand4.ExecuteReader()


        For i As Integer = 0 To RIGHE_FATTURA - 1

            myReader4.Read()
            DataGridView1.Rows(i).Cells(0).Value = myReader4(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = myReader4(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = myReader4(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = myReader4(2).ToString

            ' PL and CST both start from column 10. Cell 4 shows it rounded to two decimals away
            ' from zero, for example 1,125 becomes 1,13.
            Dim PL As Double = CDbl(myReader4(10).ToString)
            Dim CST As Double = CDbl(myReader4(10).ToString)

            DataGridView1.Rows(i).Cells(4).Value = Math.Round(CDbl(PL), 2, MidpointRounding.AwayFromZero)
            'Prendo il Valore senza Titoli con Sconti
            PL = myReader4(4) * myReader4(10)

            ' Cell 5 is quantity times unit price, rounded. For example, 3 × 1,125 = 3,375 becomes
            ' 3,38.
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(CDbl(PL), 2, MidpointRounding.AwayFromZero)

            ' Column 6 is stored as a fraction. Cell 6 shows it times 100, for example 0,25 as 25,
            ' while SCR_PERC keeps 0,25 for the total.
            If myReader4(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                SCR_PERC = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = myReader4(6) * 100
                SCR_PERC = myReader4(6)
            End If

            DataGridView1.Rows(i).Cells(7).Value = myReader4(7)


            PL = ((((myReader4(4) * myReader4(5)) - myReader4(7))) + (((((myReader4(4) * myReader4(5)) - myReader4(7))) * myReader4(6))))
            ' When cell 7 is nonzero, the percentage applies to the unit price less cell 7's share
            ' per unit, and cell 7 is then subtracted from the line total.
            If Not CDbl(DataGridView1.Rows(i).Cells(7).Value) = 0 Then

                Dim PLIVATO As Double = CST
                Dim PSCONTATO As Double = CDbl(DataGridView1.Rows(i).Cells(7).Value)
                Dim PNETTO As Double = CDbl(DataGridView1.Rows(i).Cells(1).Value)

                ' Assigning the Double to an Integer rounds it to a whole percent.
                Dim PerSconto As Integer = SCR_PERC * 100
                Dim TotaleSenzaSconto As Double = Math.Round(PLIVATO * PNETTO - PSCONTATO, 2, MidpointRounding.AwayFromZero)
                Dim ScontoLinea As Double = Math.Round((TotaleSenzaSconto * PerSconto) / 100, 2, MidpointRounding.AwayFromZero)
                ' Example: CST 10, quantity 2, cell 7 4, PerSconto 25 gives 4/2 = 2, (10 − 2) ×
                ' 25/100 = 2, (10 + 2) × 2 − 4 = 20.
                Dim TOT_PL As Object = Math.Round((PLIVATO + (PLIVATO - (PSCONTATO / PNETTO)) * PerSconto / 100) * PNETTO - PSCONTATO, 2, MidpointRounding.AwayFromZero)


                DataGridView1.Rows(i).Cells(8).Value = TOT_PL
            Else

                Dim PerSconto As Integer = SCR_PERC * 100
                ' Rounding happens before multiplying by cell 1. Example: CST 10, PerSconto 22,
                ' cell 7 0, cell 1 2 gives (10 + 2,2) * 2 = 24,4.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round(((CST + (CST * (PerSconto / 100))) - DataGridView1.Rows(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value

            End If

            Dim IVAge As Integer = 0
            Dim surIVA As Integer
            ' The text of cell 6 is compared with the Integer rates through late-bound conversion,
            ' so "25" matches a FIVA of 25. If no rate matches, IVAge stays 0 and the line counts
            ' toward the first row.
            Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                Case FIVA1
                    IVAge = 0
                    surIVA = FIVA1
                Case FIVA2
                    IVAge = 1
                    surIVA = FIVA2
                Case FIVA3
                    IVAge = 2
                    surIVA = FIVA3
                Case FIVA4
                    IVAge = 3
                    surIVA = FIVA4
            End Select



            ' Columns 0, 2 and 3 of the chosen row collect cells 5, 7 and 8. After an earlier
            ' sistemadecimaliLOAD the running total is text, so each step relies on late-bound
            ' conversion to add it to this line's number.
            DataGridView2.Rows(IVAge).Cells(0).Value = (DataGridView2.Rows(IVAge).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            DataGridView2.Rows(IVAge).Cells(2).Value = (DataGridView2.Rows(IVAge).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value) * 1
            DataGridView2.Rows(IVAge).Cells(3).Value = (DataGridView2.Rows(IVAge).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
            'NUOVA TASSA
            '--------------------------------------------------------------------------
            DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1))
            DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1))
            '---------------------------------------------------------------------------
            sistemadecimaliLOAD(i)

        Next

        ' Reached only when every line loaded. On an error, L0 reports it without closing the
        ' reader or the connection.
        myReader4.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", "Il " & System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Pads comma-decimal texts to two digits: cells 4, 5, 7 and 8 of row riga, columns 0, 2 and 3
    ''' of every DataGridView2 row, and both DataGridView3 cells. It checks for a comma, so it only
    ''' pads as intended when numbers turn into text with a comma as decimal separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim MyCampo
        MyCampo = ""
        'Contollo quanti decimali ci sono 0,31 - 1,31
        Dim CampoPrezzoLinea As String = DataGridView1.Rows(riga).Cells(4).Value

        ' Examples: "12,5" becomes "12,50", "12," becomes "12,00", "12" becomes "12,00" and
        ' "12,345" stays as it is. An empty or unset cell splits into one empty piece and becomes
        ' ",00".
        If UBound(Split(CampoPrezzoLinea, ",")) = 1 Then
            'Ci Sono Decimali quindi Controllo quanti ce ne sono
            If CampoPrezzoLinea.LastIndexOf(",") = CampoPrezzoLinea.Length - 2 Then
                'Manca 1 Decimale lo aggiungo
                MyCampo = "0"
            Else
                If CampoPrezzoLinea.LastIndexOf(",") = CampoPrezzoLinea.Length - 1 Then
                    'Non Ci sono decimali
                    MyCampo = "00"
                Else
                    MyCampo = ""
                End If
            End If
        Else
            MyCampo = ",00"
        End If

        DataGridView1.Rows(riga).Cells(4).Value = CampoPrezzoLinea & MyCampo


        Dim CampoImportoLinea As String = DataGridView1.Rows(riga).Cells(5).Value
        MyCampo = ""
        If UBound(Split(CampoImportoLinea, ",")) = 1 Then
            'Ci Sono Decimali quindi Controllo quanti ce ne sono
            If CampoImportoLinea.LastIndexOf(",") = CampoImportoLinea.Length - 2 Then
                'Manca 1 Decimale lo aggiungo
                MyCampo = "0"
            Else
                If CampoImportoLinea.LastIndexOf(",") = CampoImportoLinea.Length - 1 Then
                    'Non Ci sono decimali
                    MyCampo = "00"
                Else
                    MyCampo = ""
                End If
            End If
        Else
            MyCampo = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = CampoImportoLinea & MyCampo

        Dim CampoSconto As String = DataGridView1.Rows(riga).Cells(7).Value
        MyCampo = ""
        If UBound(Split(CampoSconto, ",")) = 1 Then
            'Ci Sono Decimali quindi Controllo quanti ce ne sono
            If CampoSconto.LastIndexOf(",") = CampoSconto.Length - 2 Then
                'Manca 1 Decimale lo aggiungo
                MyCampo = "0"
            Else
                If CampoSconto.LastIndexOf(",") = CampoSconto.Length - 1 Then
                    'Non Ci sono decimali
                    MyCampo = "00"
                Else
                    MyCampo = ""
                End If
            End If
        Else
            MyCampo = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = CampoSconto & MyCampo


        Dim CampoTotaleLinea As String = DataGridView1.Rows(riga).Cells(8).Value
        MyCampo = ""
        If UBound(Split(CampoTotaleLinea, ",")) = 1 Then
            'Ci Sono Decimali quindi Controllo quanti ce ne sono
            If CampoTotaleLinea.LastIndexOf(",") = CampoTotaleLinea.Length - 2 Then
                'Manca 1 Decimale lo aggiungo
                MyCampo = "0"
            Else
                If CampoTotaleLinea.LastIndexOf(",") = CampoTotaleLinea.Length - 1 Then
                    'Non Ci sono decimali
                    MyCampo = "00"
                Else
                    MyCampo = ""
                End If
            End If
        Else
            MyCampo = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = CampoTotaleLinea & MyCampo


        Dim MyCampoB As String = ""
        Dim i As Integer = 0
        Dim j As Integer

        ' Rows 0 to 3 and columns 0 to 3, skipping column 1, which holds the rate text with "%".
        Do
            j = 0
            Do

                If Not j = 1 Then
                    MyCampoB = DataGridView2.Rows(i).Cells(j).Value
                    MyCampo = ""
                    If UBound(Split(MyCampoB, ",")) = 1 Then
                        'Ci Sono Decimali quindi Controllo quanti ce ne sono
                        If MyCampoB.LastIndexOf(",") = MyCampoB.Length - 2 Then
                            'Manca 1 Decimale lo aggiungo
                            MyCampo = "0"
                        Else
                            If MyCampoB.LastIndexOf(",") = MyCampoB.Length - 1 Then
                                'Non Ci sono decimali
                                MyCampo = "00"
                            Else
                                MyCampo = ""
                            End If
                        End If
                    Else
                        MyCampo = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = MyCampoB & MyCampo
                End If

                j = j + 1
            Loop Until j > 3
            i = i + 1
        Loop Until i > 3
        MyCampoB = ""
        Dim XXX As Integer = 0
        ' Covers cells 0 and 1 of DataGridView3 row 0, the two totals filled in
        ' riempirighefattura.
        Do
            MyCampoB = DataGridView3.Rows(0).Cells(XXX).Value
            MyCampo = ""
            If UBound(Split(MyCampoB, ",")) = 1 Then
                'Ci Sono Decimali quindi Controllo quanti ce ne sono
                If MyCampoB.LastIndexOf(",") = MyCampoB.Length - 2 Then
                    'Manca 1 Decimale lo aggiungo
                    MyCampo = "0"
                Else
                    If MyCampoB.LastIndexOf(",") = MyCampoB.Length - 1 Then
                        'Non Ci sono decimali
                        MyCampo = "00"
                    Else
                        MyCampo = ""
                    End If
                End If
            Else
                MyCampo = ",00"
            End If
            DataGridView3.Rows(0).Cells(XXX).Value = MyCampoB & MyCampo
            XXX = XXX + 1
        Loop Until XXX > 1

    End Sub
End Class
