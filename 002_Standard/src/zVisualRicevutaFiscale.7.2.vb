' Loads a saved receipt and its customer data from MySQL into this form. It also fills a year
' list. The receipt is found by the number in ComboBox7 and the year in ComboBox1. Its lines go
' into DataGridView1 with computed line amounts. riempirighefattura adds those amounts into four
' per-rate rows of DataGridView2 and one totals row of DataGridView3. After each line it calls
' sistemadecimaliLOAD, which pads every touched cell to two comma decimals. Each method opens the
' shared objConnection only when it is closed and closes it again on exit. The rate buckets are
' chosen by comparing against the FIVA1 to FIVA4 values.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports System.Math
Imports System.Convert
Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

#Region "Dichiarazione Variabili"


#End Region

    ''' <summary>
    ''' Builds the line grid and both total grids for the receipt chosen in ComboBox7/ComboBox1. Any
    ''' runtime error jumps to errHandler, which logs it and closes the connection.
    ''' </summary>
    Private Sub riempirighefattura()
        On Error GoTo errHandler
        Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim SQLQ As String


        ' The open state is checked first because the connection is shared by every method here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        SQLQ = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"

        ' If no receipt matches, Read returns False and Item(0) raises an error. Control then goes
        ' to errHandler and no grid is touched.
        Dim objCommand0 As New MySql.Data.MySqlClient.MySqlCommand(SQLQ, objConnection)
        objCommand0.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand0.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objReader0 As MySql.Data.MySqlClient.MySqlDataReader = objCommand0.ExecuteReader
        objReader0.Read()
        Dim Nfatt As Integer = CInt(objReader0.Item(0)) 'Contiene Indice della Fattura
        ' Each reader is closed before the next ExecuteReader because MySQL Connector allows only
        ' one open reader per connection.
        objReader0.Close()


        ' The line count sizes the grid and bounds the read loop below. Nfatt is an Integer, so
        ' concatenating it into the SQL yields a plain number.
        SQLQ = "SELECT count(*) FROM ContenutoRicevutaFiscale" & " WHERE Fattura=" & Nfatt & ""
        Dim objCommand3 As New MySql.Data.MySqlClient.MySqlCommand(SQLQ, objConnection)
        Dim objReader3 As MySql.Data.MySqlClient.MySqlDataReader = objCommand3.ExecuteReader
        objReader3.Read()
        Dim nrecord As Integer
        nrecord = CInt(objReader3.Item(0))    'Contiene Num.Record estratti


        objReader3.Close()

        ' A receipt with no lines leaves all three grids unchanged.
        If nrecord > 0 Then

            'Ridimensiono la Griglia
            DataGridView1.Rows.Add(nrecord)
            ' DataGridView2 gets exactly four rows, one per rate bucket selected by c_fiva below.
            ' DataGridView3 gets a single totals row. Writes start at row 0, so any rows already
            ' present would be written over, not extended.
            DataGridView2.Rows.Add(4)
            DataGridView3.Rows.Add(1)

            SQLQ = "SELECT * FROM ContenutoRicevutaFiscale" & " WHERE Fattura=" & Nfatt & ""
            Dim objCommand2 As New MySql.Data.MySqlClient.MySqlCommand(SQLQ, objConnection)
            Dim objReader2 As MySql.Data.MySqlClient.MySqlDataReader = objCommand2.ExecuteReader

            Dim nriva As Double = 0
            Dim c_fiva As Integer
            Dim ndecimali As Integer
            Dim sc_fiva1, sc_fiva2 As Double
            Dim sc_fiva3 As Object


            ' Reads exactly nrecord rows, so the loop depends on the earlier count still matching
            ' the content rows.
            For i = 0 To nrecord - 1 Step 1
                'legge il record
                objReader2.Read()


                'SCRIVE NELLA GRIGLIA

                'Descrizione
                DataGridView1.Rows(i).Cells(0).Value = objReader2.Item(3).ToString
                'Codice
                DataGridView1.Rows(i).Cells(1).Value = objReader2.Item(4).ToString
                'Quantità
                DataGridView1.Rows(i).Cells(2).Value = objReader2.Item(8).ToString
                'Prezzo
                DataGridView1.Rows(i).Cells(3).Value = objReader2.Item(2).ToString


                'SCONTO
                'Sconto
                sc_fiva1 = CDbl(objReader2.Item(9).ToString)
                ' sc_fiva2 keeps column 9 as the unit amount for the line total, because sc_fiva1
                ' is reused for other values below.
                sc_fiva2 = CDbl(objReader2.Item(9).ToString)
                DataGridView1.Rows(i).Cells(4).Value = Math.Round(sc_fiva1, 2, MidpointRounding.AwayFromZero)

                '*******************************************************************************************************
                'Imponibile= prezzo * codouto * qtà ripulito dallo sconto  (Da Col.4 a Col.5)
                sc_fiva1 = objReader2.Item(4) * objReader2.Item(9)
                ' Cell 5 is column 4 times column 9, rounded to 2 decimals away from zero. For
                ' example, 3 × 10,125 = 30,375 becomes 30,38.
                DataGridView1.Rows(i).Cells(5).Value = Math.Round(sc_fiva1, 2, MidpointRounding.AwayFromZero)


                'IVA 
                'Riporto il valore come percentuale. mentre Imposta viene calcolata come segue:
                'Imp x IVA/100
                If objReader2.Item(6) = 0 Then
                    ' A zero rate is shown as the text "0" and gives nriva = 0.
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                    nriva = 0
                Else
                    ' The stored rate is a fraction: the grid shows it times 100 (0,22 shows as
                    ' 22), while nriva keeps the fraction for later calculations.
                    DataGridView1.Rows(i).Cells(6).Value = objReader2.Item(6) * 100
                    nriva = CDbl(objReader2.Item(6))
                End If


                'Sconto da Riga
                DataGridView1.Rows(i).Cells(7).Value = objReader2.Item(7)

                'SCONTO REALE (SCONTO - SCONTO RIGA)
                sc_fiva1 = objReader2.Item(4) * objReader2.Item(5) - objReader2.Item(7) + (objReader2.Item(4) * objReader2.Item(5) - objReader2.Item(7)) * objReader2.Item(6)

                'IMPONIBILE di RIGA=QTà*Prezzo - SCONTO RIGA
                '********************************************************
                If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
                    ' Taken when cell 7 holds a nonzero deduction. Cell 1 (column 4) is used as
                    ' the quantity.
                    Dim mpreziva As Double = sc_fiva2
                    Dim mscontoriga As Double = DataGridView1.Rows(i).Cells(7).Value
                    Dim mqta As Double = DataGridView1.Rows(i).Cells(1).Value
                    ' Assigning to an Integer rounds the percentage to a whole number, so a rate
                    ' such as 0,225 would be used as 22 or 23.
                    Dim mnriva As Integer = nriva * 100
                    Dim impo As Double = Math.Round(mpreziva * mqta - mscontoriga, 2, MidpointRounding.AwayFromZero)
                    Dim ivat As Double = Math.Round(impo * mnriva / 100, 2, MidpointRounding.AwayFromZero)
                    '**********************************************************
                    sc_fiva3 = Math.Round((mpreziva + (mpreziva - (mscontoriga / mqta)) * mnriva / 100) * mqta - mscontoriga, 2, MidpointRounding.AwayFromZero)
                    ' Computes (p + (p − s/q) × r/100) × q − s. The rate applies to the unit
                    ' amount after the deduction is spread over the quantity. Example: p=10, q=3,
                    ' s=6, r=22 gives (10 + 8 × 0,22) × 3 − 6 = 29,28.
                    DataGridView1.Rows(i).Cells(8).Value = sc_fiva3
                Else
                    Dim mnriva As Integer
                    mnriva = nriva * 100

                    ' With no deduction, the gross unit amount is rounded before it is multiplied
                    ' by the quantity. Example: 10 at 22% gives 12,2, times 3 = 36,6. Rounding per
                    ' unit can differ from rounding the whole line.
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round(CDbl(sc_fiva2) + (CDbl(sc_fiva2) * (mnriva / 100)) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                End If


                '*******************************************************************************************************


                'RIEMPIO LE TABELLE DEL TOTALE PROVVISORIE


                'Cerco di quale aliquota IVA si tratta e alzo di val l'array relativo per poi trasferirlo su griglia in basso
                c_fiva = 0
                ' Compares the displayed percentage text with FIVA1 to FIVA4 to choose a
                ' DataGridView2 row. A rate matching none of them keeps c_fiva = 0 and is added to
                ' the first row. That row then accumulates cell 5 into column 0, cell 7 into
                ' column 2 and cell 8 into column 3. Cells 7 and 8 are also added into
                ' DataGridView3 columns 0 and 1. After the first line those running totals are
                ' padded comma text, so each addition relies on that text converting back to a
                ' number.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1
                        c_fiva = 0
                        ndecimali = FIVA1

                    Case FIVA2
                        c_fiva = 1
                        ndecimali = FIVA2

                    Case FIVA3
                        c_fiva = 2
                        ndecimali = FIVA3

                    Case FIVA4
                        c_fiva = 3
                        ndecimali = FIVA4

                End Select
                'Imponibile
                DataGridView2.Rows(c_fiva).Cells(0).Value = (DataGridView2.Rows(c_fiva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                'Impos
                DataGridView2.Rows(c_fiva).Cells(2).Value = DataGridView2.Rows(c_fiva).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                'Tot
                DataGridView2.Rows(c_fiva).Cells(3).Value = ((DataGridView2.Rows(c_fiva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1)


                'RIEMPIO IL TOTALE di GRIGLIA in BASSO   (Row 0 - sia di imponibile che di tot che di imposta)
                'Imponibile
                DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1)
                'Totale
                DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1)

                'Formattazione dei valori
                sistemadecimaliLOAD(i)

            Next
            ' The content reader stays open across the whole loop and is closed only afterwards.
            objReader2.Close()

        End If

        ' On the normal path the connection is closed here before leaving.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = (Application.StartupPath & "\Error.log")
            System.IO.File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

' Shows a message and appends one line to Error.log in the application folder. The line holds
' day/month/year, hour:minute, Err.Number, Err.Erl and Err.Description. The connection is then
' closed. AppendAllText creates the file if it does not exist.
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = (Application.StartupPath & "\Error.log")
            System.IO.File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Pads the row's cells 4, 5, 7 and 8, all DataGridView2 totals and the DataGridView3 totals to
    ''' two decimals, using a comma as the separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        'PREZZO
        Dim Numero As String, ND As Object
        ND = ""
        Numero = DataGridView1.Rows(riga).Cells(4).Value
        ' Only a comma counts as the separator. With exactly one comma, "12,5" becomes "12,50",
        ' "12," becomes "12,00" and "12,34" stays unchanged. With no comma (or more than one),
        ' ",00" is appended, so "12" becomes "12,00".
        If UBound(Split(Numero, ",")) = 1 Then
            If Numero.LastIndexOf(",") = Numero.Length - 2 Then
                ND = "0"
            ElseIf Numero.LastIndexOf(",") = Numero.Length - 1 Then
                ND = "00"
            Else
                ND = ""
            End If
        Else
            ND = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = Numero & ND


        'TOTALE
        Dim Numer As String
        ' Cells 5, 7 and 8 follow the same padding rule as cell 4.
        Numer = DataGridView1.Rows(riga).Cells(5).Value
        ND = ""
        If UBound(Split(Numer, ",")) = 1 Then
            If Numer.LastIndexOf(",") = Numer.Length - 2 Then
                ND = "0"
            ElseIf Numer.LastIndexOf(",") = Numer.Length - 1 Then
                ND = "00"
            Else
                ND = ""
            End If
        Else
            ND = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = Numer & ND

        'Imposta
        Dim Numero1 As String
        Numero1 = DataGridView1.Rows(riga).Cells(7).Value
        ND = ""
        If UBound(Split(Numero1, ",")) = 1 Then
            If Numero1.LastIndexOf(",") = Numero1.Length - 2 Then
                ND = "0"
            ElseIf Numero1.LastIndexOf(",") = Numero1.Length - 1 Then
                ND = "00"
            Else
                ND = ""
            End If
        Else
            ND = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = Numero1 & ND

        'Totale+Imposta
        Dim Numero2 As String
        Numero2 = DataGridView1.Rows(riga).Cells(8).Value
        ND = ""
        If UBound(Split(Numero2, ",")) = 1 Then
            If Numero2.LastIndexOf(",") = Numero2.Length - 2 Then
                ND = "0"
            ElseIf Numero2.LastIndexOf(",") = Numero2.Length - 1 Then
                ND = "00"
            Else
                ND = ""
            End If
        Else
            ND = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = Numero2 & ND


        Dim Numero3 As String
        Numero3 = ""
        ' Covers all four bucket rows on every call and skips column 1, which riempirighefattura
        ' never fills. Repeating this is harmless: text already padded, like "30,38", has its
        ' comma at Length−3 and is left as is.
        For x = 0 To 3
            For y = 0 To 3
                If y <> 1 Then
                    Numero3 = DataGridView2.Rows(x).Cells(y).Value
                    ND = ""
                    If UBound(Split(Numero3, ",")) = 1 Then
                        If Numero3.LastIndexOf(",") = Numero3.Length - 2 Then
                            ND = "0"
                        ElseIf Numero3.LastIndexOf(",") = Numero3.Length - 1 Then
                            ND = "00"
                        Else
                            ND = ""
                        End If
                    Else
                        ND = ",00"
                    End If
                    DataGridView2.Rows(x).Cells(y).Value = Numero3 & ND
                End If
            Next
        Next


        Numero3 = ""
        ' Both DataGridView3 total cells get the same padding.
        For y = 0 To 1
            Numero3 = DataGridView3.Rows(0).Cells(y).Value
            ND = ""
            If UBound(Split(Numero3, ",")) = 1 Then
                If Numero3.LastIndexOf(",") = Numero3.Length - 2 Then
                    ND = "0"
                ElseIf Numero3.LastIndexOf(",") = Numero3.Length - 1 Then
                    ND = "00"
                Else
                    ND = ""
                End If
            Else
                ND = ",00"
            End If
            DataGridView3.Rows(0).Cells(y).Value = Numero3 & ND
        Next


    End Sub
    ''' <summary>
    ''' Fills the customer text boxes for the receipt chosen in ComboBox7/ComboBox1. It uses the
    ''' same ID lookup and error handling as riempirighefattura.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errHandler
        Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim SQLQ As String


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        SQLQ = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"

        Dim objCommand0 As New MySql.Data.MySqlClient.MySqlCommand(SQLQ, objConnection)
        objCommand0.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand0.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objReader0 As MySql.Data.MySqlClient.MySqlDataReader = objCommand0.ExecuteReader
        objReader0.Read()
        Dim Nfatt As Integer = CInt(objReader0.Item(0)) 'Contiene Indice della Fattura
        objReader0.Close()


        ' Only the first matching customer row is read. If there is none, Item(4) raises the error
        ' before any text box changes.
        SQLQ = "SELECT * FROM ClienteRicevutaFiscale WHERE Fattura=" & Nfatt & ""
        Dim objCommand1 As New MySql.Data.MySqlClient.MySqlCommand(SQLQ, objConnection)
        Dim objReader1 As MySql.Data.MySqlClient.MySqlDataReader = objCommand1.ExecuteReader
        objReader1.Read()
        TextBox3.Text = objReader1.Item(4).ToString
        TextBox4.Text = objReader1.Item(5).ToString
        TextBox5.Text = objReader1.Item(6).ToString
        TextBox7.Text = objReader1.Item(7).ToString
        ' Column 10 goes to TextBox18. Columns 8 and 9 go to TextBox8 and TextBox9, so the column
        ' order differs from the assignment order.
        TextBox18.Text = objReader1.Item(10).ToString
        TextBox8.Text = objReader1.Item(8).ToString
        TextBox9.Text = objReader1.Item(9).ToString
        objReader1.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = (Application.StartupPath & "\Error.log")
            System.IO.File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = (Application.StartupPath & "\Error.log")
            System.IO.File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Enables Button3 on every selection change, then calls riempidaticlienti.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged

        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 is enabled only when the line grid has rows and ComboBox4 is not empty. And
        ' evaluates both sides every time.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Fills ComboBox10 with each distinct year in RicevuteFiscali, newest first, appending to any
    ''' items it already holds.
    ''' </summary>
    Private Sub filtroanno()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand10 As MySqlCommand
        Dim objReader10 As MySqlDataReader
        Dim SQLQ As Object
        Dim Ntotalerecord1 As Integer
        ' The distinct-year count bounds the read loop below.
        SQLQ = "SELECT count(*) FROM (SELECT distinct(Anno) FROM RicevuteFiscali) as T1"
        objCommand10 = New MySqlCommand(SQLQ, objConnection)
        objReader10 = objCommand10.ExecuteReader
        objReader10.Read()
        Ntotalerecord1 = CInt(objReader10.Item(0))
        objReader10.Close()
        If Ntotalerecord1 <> 0 Then
            SQLQ = "SELECT distinct(Anno) FROM RicevuteFiscali ORDER BY ANNO DESC"
            Dim objCommand11 As MySqlCommand
            Dim objReader11 As MySqlDataReader
            objCommand11 = New MySqlCommand(SQLQ, objConnection)
            objReader11 = objCommand11.ExecuteReader
            For ii = 0 To Ntotalerecord1 - 1 Step 1
                objReader11.Read()
                ComboBox10.Items.Add(objReader11.Item(0).ToString())
            Next
            objReader11.Close()
            ' Index 0 is the highest Anno because of ORDER BY DESC. The selection is skipped when
            ' there are no years, since selecting index 0 of an empty list would throw.
            ComboBox10.SelectedIndex = 0
        End If
        ' There is no error handler here, so a failure passes to the caller before this closing
        ' line runs.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub


End Class
