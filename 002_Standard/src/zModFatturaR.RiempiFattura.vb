' Loads a stored invoice from the MySQL FattureR tables into this form. Choosing a month lists
' that year and month's invoice numbers in ComboBox7, and choosing a number runs
' caricadatifattura, which calls riempifattura. riempifattura reads the header, the VAT rates
' (RiempicomboIVA) and the client, then the lines (riempirighefattura), which add per-rate totals
' into DataGridView2 and invoice totals into DataGridView3. Each method looks the invoice up again
' by Numero from ComboBox7, Anno from ComboBox1 and an empty Numerazione, all over the form's
' shared objConnection. Errors are shown to the user and appended to Error.log in the startup
' folder.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the Numero of every FattureR row with an empty Numerazione for the year in ComboBox1
    ''' and the month in ComboBox9. The count comes first so the second reader is read exactly that
    ''' many times; a count of zero disables the list and shows Nessuna fattura instead.
    ''' </summary>
    Private Sub riempinumeri()

        On Error GoTo errHandler

        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        Dim cmd1 As New MySqlCommand

        ' The form shares one connection: it is opened only when closed and closed again at the
        ' end of the success path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd1.Connection = objConnection


        Dim cmdw As MySqlCommand
        Dim readerw As MySqlDataReader
        Dim SelA As String
        Dim NumFattureA As Integer

        SelA = "SELECT count(*) FROM FattureR WHERE Anno=@Anno AND Mese=@Mese AND Numerazione=''"
        cmd = New MySqlCommand(SelA, objConnection)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        reader = cmd.ExecuteReader
        reader.Read()
        NumFattureA = reader(0)
        reader.Close()
        ComboBox7.Items.Clear()
        If NumFattureA <> 0 Then
            SelA = "SELECT Numero FROM FattureR WHERE Anno=@Anno AND Mese=@Mese AND Numerazione=''"
            cmdw = New MySqlCommand(SelA, objConnection)
            cmdw.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            cmdw.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            readerw = cmdw.ExecuteReader
            Dim cont1 As Integer
            For cont1 = 0 To (NumFattureA - 1)
                readerw.Read()
                ComboBox7.Items.Add(readerw(0))
            Next
            readerw.Close()
            ' Selecting index 0 raises ComboBox7_SelectedIndexChanged, so while the month box is
            ' enabled the first invoice loads at once; otherwise the user has to choose one.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

' Shows the error number and appends day/month/year, hour:minute, error number and description to
' Error.log. The parts are not zero-padded, so five past nine is written as 9:5.
errHandler:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim fileName As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(fileName, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute) & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else
        End If

    End Sub

    ''' <summary>
    ''' Discards every keystroke, so the month can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs cancellafattura while the number list is active, and again before reloading. It then
    ''' refills the invoice numbers for the new month. The placeholder text Selezionare skips the
    ''' reload.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged

        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If

        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If

    End Sub

    ''' <summary>
    ''' Discards typing, so only numbers that riempinumeri put in the list can be chosen.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        ' Builds day/month/year text from TextBox1 (the Giorno set by riempifattura), ComboBox9
        ' and ComboBox1. Assigning it to Value converts the string to a Date using the current
        ' culture's date order.
        DateTimePicker1.Value = TextBox1.Text & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        controlloradiobutton()
    End Sub

    Private Sub caricadatifattura()
        riempifattura()

        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows: 20 rows give Int(1 + 1 - 0.01) = Int(1.99) = 1 page, 21 rows give
        ' Int(2.04) = 2, and an empty grid gives Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))

        Button6.Enabled = True

    End Sub

    ''' <summary>
    ''' Writes the four rates stored for invoice IDF, with a % suffix, into column 1 of
    ''' DataGridView2 rows 0 to 3 and passes them to riempiiva. Any exception switches to FIVA1 to
    ''' FIVA4 instead. One such case is an invoice with no IvaFattureR row: Read returns False and
    ''' reader(0) throws.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim reader As MySqlDataReader = Nothing
        Try
            Dim Sel As Object
            Dim cmd As MySqlCommand

            Sel = "SELECT iva1,iva2,iva3,iva4 FROM IvaFattureR WHERE IDfattura=" & IDF & ""
            cmd = New MySqlCommand(Sel, objConnection)
            reader = cmd.ExecuteReader
            reader.Read()

            DataGridView2.Rows(0).Cells(1).Value = reader(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = reader(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = reader(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = reader(3) & "%"

            riempiiva(reader(0), reader(1), reader(2), reader(3))

            reader.Close()
        Catch ex As Exception
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub
    ''' <summary>
    ''' Reloads the whole invoice chosen in ComboBox7 for the year in ComboBox1; the month is not
    ''' part of any lookup key. cancellafattura runs before anything is filled. The ID found below
    ''' feeds the VAT, client and line queries, so the steps must keep this order.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errHandler
        Dim Sel As String
        Dim cmd1 As New MySqlCommand
        Dim objRecord As Object

        cancellafattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd1.Connection = objConnection


        ComboBox1.Enabled = True


        Dim cmd2 As MySqlCommand
        Dim reader2 As MySqlDataReader


        ' If no invoice matches, Read returns False, the first field access raises an error, and
        ' control jumps to errHandler, which also closes the connection.
        Sel = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,NumeroRBis FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione='')"
        cmd2 = New MySqlCommand(Sel, objConnection)
        cmd2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        reader2 = cmd2.ExecuteReader

        reader2.Read()

        ComboBox4.Text = reader2(0).ToString
        TextBox15.Text = reader2(1).ToString
        TextBox16.Text = reader2(2).ToString
        TextBox17.Text = reader2(3).ToString
        TextBox24.Text = reader2(5).ToString
        objRecord = reader2(4).ToString

        reader2.Close()

        '-----------------------------Cerco ID della Fattura
        Dim cmd4 As MySqlCommand
        Dim reader4 As MySqlDataReader
        Dim IDF As Integer


        Sel = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione='')"
        cmd4 = New MySqlCommand(Sel, objConnection)
        cmd4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        reader4 = cmd4.ExecuteReader
        reader4.Read()

        IDF = (reader4(0))

        reader4.Close()

        'chiamo la sottoRuotine per caricare gli IVA scorporati
        RiempicomboIVA(IDF)

        ' Checked again because the shared connection may no longer be open after RiempicomboIVA.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        '------------------------------Cerco il Giorno per la Data
        Dim cmd6 As MySqlCommand

        Dim reader6 As MySqlDataReader


        Sel = "SELECT Giorno FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione='')"
        cmd6 = New MySqlCommand(Sel, objConnection)
        cmd6.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd6.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        reader6 = cmd6.ExecuteReader
        reader6.Read()

        TextBox1.Text = reader6.Item(0).ToString

        reader6.Close()

        '------------------------------Cerco il Giorno per la Data
        Dim cmd7 As MySqlCommand

        Dim reader7 As MySqlDataReader


        ' Reads the same Giorno a second time into GIORNO, which keeps the raw value, while
        ' TextBox1 keeps its text.
        Sel = "SELECT Giorno FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione='')"
        cmd7 = New MySqlCommand(Sel, objConnection)
        cmd7.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd7.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        reader7 = cmd7.ExecuteReader
        reader7.Read()

        GIORNO = (reader7.Item(0))

        reader7.Close()

        Dim Clienti As Integer
        '------------------------------------------- PARTE DI CARICAMENTO CLIENTE
        Dim cmd3 As MySqlCommand
        Dim reader3 As MySqlDataReader
        Dim conta2 As Integer

        Clienti = 0

        ' The count decides between showing the stored client and inserting a placeholder client
        ' row.
        Sel = "SELECT count(*) FROM ClienteFatturaR WHERE Fattura = " & IDF & ""
        cmd3 = New MySqlCommand(Sel, objConnection)
        reader3 = cmd3.ExecuteReader()
        reader3.Read()

        conta2 = reader3(0)
        reader3.Close()


        If conta2 > 0 Then
            Sel = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDF & ""
            Dim cmdC As MySqlCommand
            Dim readerC As MySqlDataReader

            cmdC = New MySqlCommand(Sel, objConnection)
            readerC = cmdC.ExecuteReader

            readerC.Read()

            ' Builds the text to select in ComboBox8. With RagSociale R, Nome N and Cognome C it
            ' gives "R (N C)". With R empty it gives "N C". With C empty it gives just R, even
            ' when R is empty too.
            If readerC(0).ToString <> "" And readerC(1).ToString <> "" Then
                ComboBox8.SelectedItem = readerC(0).ToString & " (" & readerC(2).ToString & " " & readerC(1).ToString & ")"
            Else
                If readerC(0).ToString = "" And readerC(1).ToString <> "" Then
                    ComboBox8.SelectedItem = readerC(2).ToString & " " & readerC(1).ToString
                Else
                    ComboBox8.SelectedItem = readerC(0).ToString
                End If
            End If

            readerC.Close()

        Else
            'INSERISCO NUOVO CLIENTE SE VECCHIA FATTURA
            Sel = "INSERT INTO ClienteFatturaR (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & IDF & ",'Nessun Dato','','','','','','','','','','','R')"
            Dim CmdCliente As MySqlCommand
            Dim CmdVoci As MySqlDataAdapter

            CmdCliente = New MySqlCommand(Sel, objConnection)
            CmdVoci = CmdCliente.ExecuteScalar

        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'ARRIVATO QUI ANCHE NUOVI INSERIMENTI O CLIENTI GIA' INSERITI MANUALMENTE
        Dim cmdc1 As MySqlCommand
        Dim readerc1 As MySqlDataReader

        ' Read again after either branch, so the text boxes show either the stored client or the
        ' placeholder just inserted.
        Sel = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDF & ""
        cmdc1 = New MySqlCommand(Sel, objConnection)
        readerc1 = cmdc1.ExecuteReader

        readerc1.Read()

        TextBox20.Text = readerc1.Item(0).ToString
        TextBox19.Text = readerc1.Item(1).ToString
        TextBox21.Text = readerc1.Item(2).ToString
        TextBox3.Text = readerc1.Item(6).ToString
        TextBox4.Text = readerc1.Item(3).ToString
        TextBox5.Text = readerc1.Item(4).ToString
        TextBox7.Text = readerc1.Item(5).ToString
        TextBox18.Text = readerc1.Item(9).ToString
        TextBox8.Text = readerc1.Item(7).ToString
        TextBox9.Text = readerc1.Item(8).ToString
        TextBox22.Text = readerc1.Item(10).ToString

        readerc1.Close()
        ' Clienti is always 1 at this point, so riempicampicliente runs every time the client row
        ' has been read.
        Clienti = 1

        If Clienti = 1 Then
            riempicampicliente()
        End If

        ' Lines are loaded last, after the header, rates and client fields are in place.
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Together with the check above, this leaves the connection closed whenever the method
        ' returns normally.
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If

        Exit Sub

errHandler:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim fileName As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(fileName, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute) & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        Else
        End If
    End Sub
    ''' <summary>
    ''' Fills DataGridView1 from the invoice's ContenutoFatturaR rows. For each line it adds amounts
    ''' into one of four rate rows of DataGridView2 and into the totals row of DataGridView3. The
    ''' invoice ID is looked up again from ComboBox7 and ComboBox1 instead of being passed in.
    ''' </summary>
    Private Sub riempirighefattura()

        Dim cmd, cmdN As MySqlCommand
        Dim reader, readerN As MySqlDataReader
        Dim IDF As Integer
        Dim Sconto As Double = 0

        On Error GoTo errHandler
        Dim NumRighe As Integer
        Dim cmd1 As New MySqlCommand
        Dim Sel As String
        Dim reader1 As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd1.Connection = objConnection

        '-----------------------------Cerco ID della Fattura
        Sel = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione='')"
        cmdN = New MySqlCommand(Sel, objConnection)
        cmdN.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmdN.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        readerN = cmdN.ExecuteReader
        readerN.Read()

        IDF = (readerN(0))

        readerN.Close()

        '------------------------------------------- PARTE DI CARICAMENTO RIGHE FATTURE
        Sel = "SELECT count(*) FROM ContenutoFatturaR WHERE Fattura=" & IDF & ""
        cmd = New MySqlCommand(Sel, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()

        NumRighe = reader(0)
        reader.Close()

        If NumRighe > 0 Then

            ' All rows are added at once and then written from index 0, so they line up with the
            ' reader only when DataGridView1 starts with no rows.
            DataGridView1.Rows.Add(NumRighe)

            ' Fields are read by position from SELECT *, so the table's column order is relied on
            ' throughout the loop.
            Sel = "SELECT * FROM ContenutoFatturaR WHERE Fattura=" & IDF & ""
            cmd1 = New MySqlCommand(Sel, objConnection)
            reader1 = cmd1.ExecuteReader
            Dim cont1 As Integer


            For cont1 = 0 To (NumRighe - 1)

                reader1.Read()

                DataGridView1.Rows.Item(cont1).Cells(0).Value = reader1(3).ToString

                DataGridView1.Rows.Item(cont1).Cells(1).Value = reader1(4).ToString
                DataGridView1.Rows.Item(cont1).Cells(2).Value = reader1(8).ToString
                DataGridView1.Rows.Item(cont1).Cells(3).Value = reader1(2).ToString
                DataGridView1.Rows.Item(cont1).Cells(9).Value = reader1(9).ToString
                ' Column 9 is the unit price. It is kept unrounded in cell 9 and in calc2 and
                ' rounded to cents in cell 4. Cell 5 is quantity (column 4) times that price.
                Dim calc As Double = reader1(9).ToString
                Dim calc2 As Double = reader1(9).ToString
                DataGridView1.Rows.Item(cont1).Cells(4).Value = Math.Round(calc, 2, MidpointRounding.AwayFromZero)
                'totale righe senza iva senza sconto
                calc = reader1(4) * reader1(9)


                DataGridView1.Rows.Item(cont1).Cells(5).Value = Math.Round(calc, 2, MidpointRounding.AwayFromZero)
                ' Column 6 holds a fraction: 0.22 is shown as 22 in cell 6 and kept as 0.22 in
                ' Sconto. The same cell 6 text later picks the DataGridView2 rate row.
                If reader1(6) = 0 Then
                    DataGridView1.Rows.Item(cont1).Cells(6).Value = "0"
                    Sconto = 0
                Else
                    DataGridView1.Rows.Item(cont1).Cells(6).Value = reader1(6) * 100
                    Sconto = reader1(6)
                End If


                'totale sconto
                DataGridView1.Rows.Item(cont1).Cells(7).Value = reader1(7)

                calc = (reader1(4) * reader1(5) - reader1(7)) + ((reader1(4) * reader1(5) - reader1(7)) * reader1(6))

                ' A nonzero cell 7 amount is spread per unit before the percentage is applied.
                ' Price 10, quantity 2, amount 4 and percent 22 give (10 + (10 - 4/2) × 0.22) × 2
                ' - 4 = 11.76 × 2 - 4 = 19.52.
                If CDbl(DataGridView1.Rows.Item(cont1).Cells(7).Value) <> 0 Then


                    Dim prezzo As Double = calc2
                    Dim spesa As Double = DataGridView1.Rows.Item(cont1).Cells(7).Value
                    Dim Qt As Double = DataGridView1.Rows.Item(cont1).Cells(1).Value
                    ' Converting to Integer rounds the percentage to a whole number with ties to
                    ' even, so 0.125 becomes 12.
                    Dim ScontoA As Integer = Sconto * 100
                    Dim iprimo As Double = Math.Round(prezzo * Qt - spesa, 2, MidpointRounding.AwayFromZero)
                    Dim isconto As Double = Math.Round(iprimo * ScontoA / 100, 2, MidpointRounding.AwayFromZero)
                    Dim ottieni As Object = Math.Round((prezzo + ((prezzo - (spesa / Qt)) * ScontoA / 100)) * Qt - spesa, 2, MidpointRounding.AwayFromZero)


                    DataGridView1.Rows.Item(cont1).Cells(8).Value = ottieni
                Else
                    ' Without that amount, price 10, percent 22 and quantity 3 give Round(10 + 2.2
                    ' - 0, 2) × 3 = 36.6.
                    Dim ScontoA As Integer = Sconto * 100
                    DataGridView1.Rows.Item(cont1).Cells(8).Value = Math.Round(Math.Round(calc2 + (calc2 * (ScontoA / 100)) - DataGridView1.Rows.Item(cont1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows.Item(cont1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

                End If

                ' j starts at 0, so a cell 6 value equal to none of FIVA1 to FIVA4 is added to the
                ' first rate row.
                Dim j As Integer = 0

                Dim ccIVA = DataGridView1.Rows.Item(cont1).Cells(6).Value.ToString
                Select Case ccIVA
                    Case FIVA1
                        j = 0
                        Dim ivaA As Integer = FIVA1

                    Case FIVA2
                        j = 1
                        Dim ivaA As Integer = FIVA2

                    Case FIVA3
                        j = 2
                        Dim ivaA As Integer = FIVA3

                    Case FIVA4
                        j = 3
                        Dim ivaA As Integer = FIVA4
                End Select

                ' Rate row j adds up cell 5 in column 0, cell 7 in column 2 and cell 8 in column
                ' 3. Multiplying by 1 makes each result numeric.
                DataGridView2.Rows.Item(j).Cells(0).Value = (DataGridView2.Rows.Item(j).Cells(0).Value + DataGridView1.Rows.Item(cont1).Cells(5).Value) * 1

                DataGridView2.Rows.Item(j).Cells(2).Value = DataGridView2.Rows.Item(j).Cells(2).Value + (DataGridView1.Rows.Item(cont1).Cells(7).Value * 1)
                DataGridView2.Rows.Item(j).Cells(3).Value = (DataGridView2.Rows.Item(j).Cells(3).Value + DataGridView1.Rows.Item(cont1).Cells(8).Value) * 1

                ' Row 0 of DataGridView3 adds up cells 7 and 8 over every line of the invoice.
                DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + (DataGridView1.Rows.Item(cont1).Cells(7).Value * 1)
                DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + (DataGridView1.Rows.Item(cont1).Cells(8).Value * 1)

                sistemadecimaliLOAD(cont1)
            Next
            reader1.Close()
        End If


        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If

        Exit Sub

' Same logging as the other handlers, and it also closes the shared connection, which would
' otherwise stay open after a failed read.
errHandler:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim fileName As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(fileName, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute) & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        Else
        End If

    End Sub

End Class
