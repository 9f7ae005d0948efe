' Loads a saved order back into the form for review, picked by the number typed in ComboBox7 and
' the year in ComboBox1. riempifattura fills the header, the optional extra fields and the
' customer fields from several queries, then calls riempirighefattura. riempirighefattura rebuilds
' each order line in DataGridView1 and adds its amounts into the per-VAT rows of DataGridView2 and
' the footer row of DataGridView3. After each line it calls sistemadecimaliLOAD, which pads those
' cells to two comma decimals. Both methods share objConnection and look up the order ID again
' from the same number and year; riempirighefattura closes the connection before it returns.
Imports System.Data.OleDb

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

#Region "Caricamento Ordine"
    Private Sub riempifattura()
        ' Any failure jumps to the handler, which shows a message and appends to Error.log beside
        ' the executable. The remaining steps are skipped; the handler closes the order reader and
        ' the connection.
        On Error GoTo ERR_caricamento_Fatt
        ' Runs before any field is set. The totals grids are later added to rather than
        ' overwritten, so whatever they hold when the lines load becomes part of the sums.
        cancellafattura()
        Dim objComm As New OleDbCommand
        Dim ORDINE As Integer
        Dim ARTIVA As Object
        Dim cg, cg2 As OleDbCommand
        Dim dr00, dr02 As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objComm.Connection = objConnection
        ComboBox1.Enabled = True
        Dim query As String
        Dim c6 As OleDbCommand
        Dim dr6 As OleDbDataReader
        Dim c9 As OleDbCommand
        Dim dr9 As OleDbDataReader
        ' Each lookup on number and year reads only the first matching row. If no row matches,
        ' reading a column raises an error and the handler runs.
        query = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna FROM Ordinazioni WHERE (Numero=? AND Anno=?)"

        c9 = New OleDbCommand(query, objConnection)
        c9.Parameters.AddWithValue("?", ComboBox7.Text)
        c9.Parameters.AddWithValue("?", ComboBox1.Text)
        dr9 = c9.ExecuteReader()
        dr9.Read()
        ComboBox4.Text = dr9(0).ToString 'pagamento
        TextBox15.Text = dr9(1).ToString 'ST
        TextBox16.Text = dr9(2).ToString 'SIN
        TextBox17.Text = dr9(3).ToString 'SIM
        TextBox23.Text = dr9(5).ToString 'VALIDITA
        ' Confermato is compared as text with exactly "SI". Any other value, including null,
        ' clears the box.
        If dr9(6).ToString = "SI" Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If
        ' Consegnata is compared numerically through late binding, so a null value raises an error
        ' and jumps to the handler.
        If dr9(7) = 1 Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If
        ARTIVA = dr9(4).ToString
        ' A null GiorniConsegna, or one outside NumericUpDown1's Minimum to Maximum range, raises
        ' an error and the remaining steps are skipped.
        NumericUpDown1.Value = dr9(8)
        dr9.Close()

        query = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"

        c6 = New OleDbCommand(query, objConnection)
        c6.Parameters.AddWithValue("?", ComboBox7.Text)
        c6.Parameters.AddWithValue("?", ComboBox1.Text)
        dr6 = c6.ExecuteReader()
        dr6.Read()
        ' ORDINE is the order's ID. It is the key for the Table03, ClienteOrdinazione and Table01
        ' lookups below.
        ORDINE = dr6(0)
        dr6.Close()
        RiempicomboIVA(ORDINE)
        ' The extra fields are loaded and made visible only when ARTIVA is non-empty. Table03 is
        ' matched on Codice as text.
        If ARTIVA <> "" Then
            query = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & ORDINE & "'"
            Dim odcm56 As New OleDbCommand(query, objConnection)
            Dim dr56 As OleDbDataReader = odcm56.ExecuteReader
            dr56.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = dr56(1).ToString
            ComboBox6.Text = dr56(0).ToString
            dr56.Close()
        End If

        'data
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        query = "SELECT Giorno FROM Ordinazioni WHERE (Numero=? AND Anno=?)"

        Dim cc As New OleDbCommand(query, objConnection)
        cc.Parameters.AddWithValue("?", ComboBox7.Text)
        cc.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim drc As OleDbDataReader = cc.ExecuteReader
        drc.Read()
        TextBox1.Text = drc(0).ToString
        drc.Close()

        query = "SELECT Giorno FROM Ordinazioni WHERE (Numero=? AND Anno=?)"

        Dim ccza As New OleDbCommand(query, objConnection)
        ccza.Parameters.AddWithValue("?", ComboBox7.Text)
        ccza.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim drcza As OleDbDataReader = ccza.ExecuteReader
        drcza.Read()
        ' The same Giorno value is read again and kept in the class-level GIORNO as a raw value,
        ' alongside the text copy in TextBox1.
        GIORNO = drcza(0)
        drcza.Close()
        Dim TROVATO As Integer = 0

        ' Only the first customer row for the order is used. This reader stays open while dr02
        ' reads the same row again below.
        query = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & ORDINE & ""

        cg = New OleDbCommand(query, objConnection)
        dr00 = cg.ExecuteReader()
        dr00.Read()
        ' Uses one of three label forms: "RagSociale (Cognome Nome)", "Cognome Nome" or RagSociale
        ' alone. The text must equal an item already in ComboBox8 to be selected.
        If dr00(0).ToString <> "" And dr00(1).ToString <> "" Then
            ComboBox8.SelectedItem = dr00(0).ToString & " (" & dr00(1).ToString & " " & dr00(2).ToString & ")"
        Else
            If dr00(0).ToString = "" And dr00(1).ToString <> "" Then
                ComboBox8.SelectedItem = dr00(1).ToString & " " & dr00(2).ToString
            Else
                ComboBox8.SelectedItem = dr00(0).ToString
            End If

        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        query = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & ORDINE & ""

        cg2 = New OleDbCommand(query, objConnection)
        dr02 = cg2.ExecuteReader()
        dr02.Read()

        ' Column order differs from control order: Città goes to TextBox3 and Via to TextBox4.
        ' Intestazione is selected but not copied here.
        TextBox20.Text = dr02(0).ToString
        TextBox19.Text = dr02(1).ToString
        TextBox21.Text = dr02(2).ToString
        TextBox3.Text = dr02(6).ToString
        TextBox4.Text = dr02(3).ToString
        TextBox5.Text = dr02(4).ToString
        TextBox7.Text = dr02(5).ToString
        TextBox18.Text = dr02(9).ToString
        TextBox8.Text = dr02(7).ToString 'Piva
        TextBox9.Text = dr02(8).ToString
        TextBox22.Text = dr02(10).ToString
        dr02.Close()
        ' TROVATO is set only once the customer row has been read without error; an error jumps
        ' past it. So riempicampicliente runs only after a successful customer load.
        TROVATO = 1
        dr00.Close()

        If TROVATO = 1 Then riempicampicliente()

        ' riempirighefattura has its own error handler. An error there is shown and logged by it,
        ' and this method then continues with the Table01 lookup.
        riempirighefattura()

        ' riempirighefattura closes the connection before returning, so this reopen is required
        ' for the queries that follow.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        query = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & ORDINE & "'"

        Dim cp As New OleDbCommand(query, objConnection)
        Dim drp As OleDbDataReader = cp.ExecuteReader
        drp.Read()
        Dim totalerighesp As Integer = drp(0)
        drp.Close()
        ' With no Table01 rows, TextBox23 keeps the Validita value set earlier. Otherwise the
        ' first CampoA4 replaces it.
        If totalerighesp > 0 Then
            query = "SELECT CampoA4 FROM Table01 WHERE CampoA3='" & ORDINE & "'"

            Dim cpw As New OleDbCommand(query, objConnection)
            Dim drpw As OleDbDataReader = cpw.ExecuteReader
            drpw.Read()
            TextBox23.Text = drpw(0).ToString
            drpw.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

ERR_caricamento_Fatt:
        If dr9 IsNot Nothing AndAlso Not dr9.IsClosed Then dr9.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log",
     Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub

    ''' <summary>
    ''' Rebuilds the order lines and the totals for the current number and year. It recomputes each
    ''' line's value from the stored price, quantity and discounts rather than reading a stored
    ''' total.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim prezzo As Double = 0
        On Error GoTo ERRrigheFattura
        Dim objComm As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objComm.Connection = objConnection
        Dim ORDINE As Integer
        Dim query As String
        Dim c13, c14 As OleDbCommand
        Dim dr9, dr3 As OleDbDataReader
        Dim rowcount As Integer
        'fattura
        query = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        c14 = New OleDbCommand(query, objConnection)
        c14.Parameters.AddWithValue("?", ComboBox7.Text)
        c14.Parameters.AddWithValue("?", ComboBox1.Text)
        dr3 = c14.ExecuteReader()
        dr3.Read()
        ORDINE = dr3(0)
        dr3.Close()
        ' Counting first lets the grid get its exact number of rows up front. Rows are then
        ' written from index 0, so this relies on DataGridView1 being empty.
        query = "SELECT count(*) FROM ContenutoOrdinazione WHERE Fattura=" & ORDINE & ""
        c13 = New OleDbCommand(query, objConnection)
        dr9 = c13.ExecuteReader()
        dr9.Read()
        rowcount = dr9(0)
        dr9.Close()
        If rowcount > 0 Then
            DataGridView1.Rows.Add(rowcount)
            query = "SELECT * FROM ContenutoOrdinazione WHERE Fattura=" & ORDINE & ""
            Dim dc81 = New OleDbCommand(query, objConnection)
            Dim drcx As OleDbDataReader = dc81.ExecuteReader()
            Dim i As Integer
            Dim IVA As Integer
            Dim prezzoscout As Double
            Dim prezzoscout2 As Double
            ' Reads exactly rowcount rows. If fewer come back, reading a column on the missing row
            ' raises an error and the handler runs.
            For i = 0 To rowcount - 1
                drcx.Read()
                'CODICE
                DataGridView1.Rows(i).Cells(0).Value = drcx(3).ToString
                'QTà
                DataGridView1.Rows(i).Cells(1).Value = drcx(4).ToString
                'ETA
                DataGridView1.Rows(i).Cells(2).Value = drcx(8).ToString
                'OCCHIO
                DataGridView1.Rows(i).Cells(3).Value = drcx(2).ToString
                'LAVORAZIONE
                DataGridView1.Rows(i).Cells(9).Value = drcx(10).ToString
                'prezzo netto unitario
                prezzoscout = drcx(10).ToString
                ' The price is converted from text to Double using the current culture.
                prezzoscout2 = drcx(10).ToString
                DataGridView1.Rows(i).Cells(4).Value = (Math.Round(prezzoscout, 2, MidpointRounding.AwayFromZero))
                'CALCOLO PRZZO NETTO PERLE QTà
                prezzoscout = drcx(4) * drcx(10)
                ' Gross line amount, for example quantity 3 at 9,99 gives 29,97.
                DataGridView1.Rows(i).Cells(5).Value = (Math.Round(prezzoscout, 2, MidpointRounding.AwayFromZero))
                'scontii
                'PRIMO SCONTO
                If drcx(6) = 0 Then
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                    prezzo = 0
                Else
                    ' drcx(6) is held as a fraction; column 6 shows it as a percentage, so 0,22 is
                    ' shown as 22. prezzo keeps the fraction for the formulas below.
                    DataGridView1.Rows(i).Cells(6).Value = drcx(6) * 100
                    prezzo = drcx(6)
                End If
                'SECONDO SCONTO
                DataGridView1.Rows(i).Cells(7).Value = drcx(7)
                'CALCOLO PRZZO NETTO CON SECONDO SCONTO E PRIMO PERLE QTà
                prezzoscout = (drcx(4) * drcx(5) - drcx(7)) + ((drcx(4) * drcx(5) - drcx(7)) * drcx(6))
                ' The formula is chosen by whether the amount discount in column 7 is non-zero.
                If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                    Dim sc1, prim, secon As Double
                    Dim sc2 As Integer
                    prim = prezzoscout2
                    secon = DataGridView1.Rows(i).Cells(7).Value
                    sc1 = DataGridView1.Rows(i).Cells(1).Value
                    ' sc2 is an Integer, so the percentage is rounded to a whole number; a
                    ' fraction of 0,125 gives 12,5, which is stored as 12.
                    sc2 = prezzo * 100
                    Dim primoscon As Double
                    Dim totle2 As Double
                    primoscon = Math.Round(prim * sc1 - secon, 2, MidpointRounding.AwayFromZero)
                    totle2 = (Math.Round(primoscon * sc2 / 100, 2, MidpointRounding.AwayFromZero))
                    ' Applies the percentage to the line amount less the amount discount, adds it
                    ' to the line amount and subtracts the amount once. Example: price 10, quantity
                    ' 2, amount 4 and percentage 10 give 20 + (20 - 4) * 10 / 100 - 4 = 17,60. It
                    ' does not divide by the quantity, so a quantity of 0 gives a finite value.
                    Dim scIFS As Double = Math.Round((prim * sc1) + (((prim * sc1) - secon) * sc2) / 100 - secon, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(i).Cells(8).Value = scIFS
                Else
                    ' Column 7 is zero on this branch. Example: price 9,99 and fraction 0,15 give
                    ' pre 15, then 9,99 + 1,4985 = 11,4885, rounded to 11,49, then times quantity
                    ' 3 gives 34,47. The product is not rounded again.
                    Dim pre As Integer = prezzo * 100
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round((prezzoscout2 + prezzoscout2 * (pre / 100)) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                End If
                'CACOLO IVA
                'IVA
                Dim ivadare As Integer = 0
                ' The VAT row is picked by matching column 6's text against the text of FIVA1 to
                ' FIVA4, and the first matching Case wins. With no match, ivadare stays 0 and the
                ' line counts toward the first row of DataGridView2.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case CStr(FIVA1)
                        ivadare = 0
                        IVA = FIVA1
                    Case CStr(FIVA2)
                        ivadare = 1
                        IVA = FIVA2
                    Case CStr(FIVA3)
                        ivadare = 2
                        IVA = FIVA3
                    Case CStr(FIVA4)
                        ivadare = 3
                        IVA = FIVA4
                End Select
                ' Per VAT row, column 0 sums gross amounts, column 2 sums amount discounts and
                ' column 3 sums line values; column 1 is not touched. Multiplying by 1 keeps one
                ' operand numeric. The cells hold text after sistemadecimaliLOAD, and a late-bound
                ' + on two strings would join them. With a number on one side, the text is parsed
                ' and added, which relies on a comma decimal separator in the current culture.
                DataGridView2.Rows(ivadare).Cells(0).Value = (DataGridView2.Rows(ivadare).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                DataGridView2.Rows(ivadare).Cells(2).Value = DataGridView2.Rows(ivadare).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                DataGridView2.Rows(ivadare).Cells(3).Value = (DataGridView2.Rows(ivadare).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
                'RIEPILOGHI PIEDE
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

                'SISTEMAZIONE DECIMALI SEMPRE A 2 NELLE CELLE
                sistemadecimaliLOAD(i)
            Next
            drcx.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
' Closes only the connection, then returns normally to the caller.
ERRrigheFattura:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log",
     Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub
#End Region

    'GESTIONE DECIMALI DA FARE SEMPRE E COMUNQUE
    Private Sub sistemadecimaliLOAD(riga As Integer)
        ' Pads text to two decimals after a comma, without rounding. The same rule is applied to
        ' line cells 4, 5, 7 and 8 of row riga, then to the totals grids.
        Dim aggiungi As Object = ""
        Dim dato As String = CStr(DataGridView1.Rows(riga).Cells(4).Value)
        ' Exactly one comma gives UBound 1: "12,5" becomes "12,50", "12," becomes "12,00" and
        ' "12,345" is left as it is. No comma, or more than one, appends ",00": "12" becomes
        ' "12,00", an empty cell becomes ",00" and "12.5" becomes "12.5,00".
        If UBound(Split(dato, ",")) = 1 Then
            If dato.LastIndexOf(",") = dato.Length - 2 Then
                aggiungi = "0"
            ElseIf dato.LastIndexOf(",") = dato.Length - 1 Then
                aggiungi = "00"
            Else
                aggiungi = ""
            End If
        Else
            aggiungi = ",00"
        End If
        ' Padding again adds nothing to a value that already has two decimals, so reformatting the
        ' same totals after each line is harmless.
        DataGridView1.Rows(riga).Cells(4).Value = dato & aggiungi
        'seconda
        Dim dato2 As String = CStr(DataGridView1.Rows(riga).Cells(5).Value)
        aggiungi = ""
        If UBound(Split(dato2, ",")) = 1 Then
            If dato2.LastIndexOf(",") = dato2.Length - 2 Then
                aggiungi = "0"
            ElseIf dato2.LastIndexOf(",") = dato2.Length - 1 Then
                aggiungi = "00"
            Else
                aggiungi = ""
            End If
        Else
            aggiungi = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = dato2 & aggiungi
        'terza
        Dim dato3 As String = CStr(DataGridView1.Rows(riga).Cells(7).Value)
        aggiungi = ""
        If UBound(Split(dato3, ",")) = 1 Then
            If dato3.LastIndexOf(",") = dato3.Length - 2 Then
                aggiungi = "0"
            ElseIf dato3.LastIndexOf(",") = dato3.Length - 1 Then
                aggiungi = "00"
            Else
                aggiungi = ""
            End If
        Else
            aggiungi = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = dato3 & aggiungi
        'quarta
        Dim dato4 As String = CStr(DataGridView1.Rows(riga).Cells(8).Value)
        aggiungi = ""
        If UBound(Split(dato4, ",")) = 1 Then
            If dato4.LastIndexOf(",") = dato4.Length - 2 Then
                aggiungi = "0"
            ElseIf dato4.LastIndexOf(",") = dato4.Length - 1 Then
                aggiungi = "00"
            Else
                aggiungi = ""
            End If
        Else
            aggiungi = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = dato4 & aggiungi

        'GRIGLIE BASSO
        Dim dato5 As String = ""
        ' Needs at least four rows and four columns in DataGridView2. Column 1 is skipped,
        ' matching the columns riempirighefattura accumulates.
        For rigas As Integer = 0 To 3
            For cols As Integer = 0 To 3
                If cols <> 1 Then
                    dato5 = CStr(DataGridView2.Rows(rigas).Cells(cols).Value)
                    aggiungi = ""
                    If UBound(Split(dato5, ",")) = 1 Then
                        If dato5.LastIndexOf(",") = dato5.Length - 2 Then
                            aggiungi = "0"
                        ElseIf dato5.LastIndexOf(",") = dato5.Length - 1 Then
                            aggiungi = "00"
                        Else
                            aggiungi = ""
                        End If
                    Else
                        aggiungi = ",00"
                    End If
                    DataGridView2.Rows(rigas).Cells(cols).Value = dato5 & aggiungi
                End If
            Next
        Next
        Dim dato6 As String = ""
        ' Needs row 0 in DataGridView3 with the two footer totals in columns 0 and 1.
        For cols As Integer = 0 To 1
            dato6 = CStr(DataGridView3.Rows(0).Cells(cols).Value)
            aggiungi = ""
            If UBound(Split(dato6, ",")) = 1 Then
                If dato6.LastIndexOf(",") = dato6.Length - 2 Then
                    aggiungi = "0"
                ElseIf dato6.LastIndexOf(",") = dato6.Length - 1 Then
                    aggiungi = "00"
                Else
                    aggiungi = ""
                End If
            Else
                aggiungi = ",00"
            End If
            DataGridView3.Rows(0).Cells(cols).Value = dato6 & aggiungi
        Next
    End Sub
End Class
