' Loads a saved order into the form: the year and month combos fill the list of order numbers, and
' picking a number fills the header fields, customer, VAT summary and line grid from MySQL tables.
' Control runs from the ComboBox9 change to riempinumeri, then from the ComboBox7 change to
' caricadatifattura and riempifattura, which calls RiempicomboIVA, riempicampicliente and
' riempirighefattura. All queries share the form's objConnection; routines open it if closed and
' may close it at their end, so a caller re-checks its state after a nested call. Row amounts are
' summed into DataGridView2 by VAT rate and into DataGridView3 overall. The form-level GIORNO,
' NumeroRighe and NumPagine are also set.
Imports MySql.Data.MySqlClient
Imports System.IO


Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Refills ComboBox7 with the Numero of every order matching the year in ComboBox1 and the
    ''' month in ComboBox9, and enables it only when at least one exists. The count is read first so
    ''' the second reader is advanced exactly Cont times.
    ''' </summary>
    Private Sub riempinumeri()
        ' On a runtime error control jumps to ErrorHandler; on success execution also falls
        ' through to that label, where Err.Number is 0 and nothing happens.
        On Error GoTo ErrorHandler


        Dim cmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        cmd.Connection = objConnection

        'cerchiamo se esiste questo record

        Dim sql As String = "SELECT count(*) FROM Ordinazioni WHERE Anno=@anno AND Mese=@mese"

        Dim command1, command2 As MySqlCommand
        Dim dbReader1, dbReader2 As MySqlDataReader
        Dim Cont As Integer


        command1 = New MySqlCommand(sql, objConnection)
        command1.Parameters.AddWithValue("@anno", ComboBox1.Text)
        command1.Parameters.AddWithValue("@mese", ComboBox9.Text)

        dbReader1 = command1.ExecuteReader

        dbReader1.Read()
        Cont = dbReader1(0)

        dbReader1.Close()

        ' Cleared before either branch, so numbers from the previously chosen month never remain
        ' in the list.
        ComboBox7.Items.Clear()

        If Cont <> 0 Then

            sql = "SELECT Numero FROM Ordinazioni WHERE Anno=@anno AND Mese=@mese"

            command2 = New MySqlCommand(sql, objConnection)
            command2.Parameters.AddWithValue("@anno", ComboBox1.Text)
            command2.Parameters.AddWithValue("@mese", ComboBox9.Text)

            dbReader2 = command2.ExecuteReader
            For i As Integer = 0 To Cont - 1

                dbReader2.Read()
                ComboBox7.Items.Add(dbReader2(0))
            Next
            dbReader2.Close()

            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True

        Else
            ComboBox7.Text = "Nessuna ordinazione"
            ComboBox7.Enabled = False

        End If

        ' Leaves the connection closed; the next routine reopens it when needed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

ErrorHandler:
        ' Err.Number is nonzero only after a jump caused by an error; the message is shown and an
        ' entry with day/month/year, hour:minute, error number and description is appended to
        ' Error.log in the application folder.
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + CStr(Date.Now.Hour) + ":" + CStr(Date.Now.Minute) + " - " + "Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - " + "Descrizione Tecnica: " + Err.Description + vbNewLine)

        Else

        End If

    End Sub

    ''' <summary>
    ''' The placeholder "Selezionare" is ignored; otherwise the order numbers are reloaded for the
    ''' new month and only then is cancellafattura called.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then

            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()

        End If

    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Empty text is skipped, so a cleared combo does not start a load.
        If ComboBox7.Text <> "" Then
            caricadatifattura()
        End If

    End Sub

    ''' <summary>
    ''' Loads the chosen order, then derives the row and page counts from DataGridView1 and enables
    ''' Button6.
    ''' </summary>
    Private Sub caricadatifattura()


        riempifattura()

        NumeroRighe = DataGridView1.RowCount

        ' Pages of 20 rows, rounded up by the 0.01 offset: 20 rows gives Int(1 + 1 - 0.01) = 1, 21
        ' rows gives Int(1 + 1.05 - 0.01) = 2, and 0 rows gives Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))

        Button6.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the four VAT rates stored for order IDF in column 1 of DataGridView2 rows 0 to 3, each
    ''' with a "%" suffix, and passes them to riempiiva. If the query fails or no IvaOrdinazioni row
    ''' exists, reading a field throws and the Catch uses FIVA1 to FIVA4 instead. The connection is
    ''' left open for the caller.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Try
            Dim sql2 = "SELECT iva1,iva2,iva3,iva4 FROM IvaOrdinazioni WHERE IDfattura=" & IDF & ""
            Dim command2 As New MySqlCommand(sql2, objConnection)
            Dim dbReader2 As MySqlDataReader


            dbReader2 = command2.ExecuteReader
            dbReader2.Read()
            DataGridView2.Rows(0).Cells(1).Value = dbReader2(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = dbReader2(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = dbReader2(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = dbReader2(3) & "%"

            riempiiva(dbReader2(0), dbReader2(1), dbReader2(2), dbReader2(3))

            dbReader2.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

        End Try


    End Sub

    ''' <summary>
    ''' The order is looked up by Numero from ComboBox7 and Anno from ComboBox1 only; the month
    ''' takes no part in these queries.
    ''' </summary>
    Private Sub riempifattura()

        'questa routine serve per caricare gli eventuali dati presenti nel database relativo ad una determinata fattura

        Dim IDtemp As Integer

        On Error GoTo ErrorHandler


        ' Runs before any field is set, so everything it resets is then overwritten by this
        ' order's data.
        cancellafattura()

        Dim cmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        cmd.Connection = objConnection


        Dim sql As String

        Dim command1, command2, command4, command5, command6 As MySqlCommand
        Dim dbReader1, dbReader4, dbReader5, dbReader6 As MySqlDataReader
        Dim ARTIVA As Object


        'cerchiamo tutti gli altri dati

        sql = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna FROM Ordinazioni WHERE (Numero=@numero AND Anno=@anno)"
        command5 = New MySqlCommand(sql, objConnection)
        command5.Parameters.AddWithValue("@numero", ComboBox7.Text)
        command5.Parameters.AddWithValue("@anno", ComboBox1.Text)
        dbReader5 = command5.ExecuteReader

        ' The header reads assume the order exists; if Read finds no row, the first field access
        ' raises an error and the handler skips the rest of the load.
        dbReader5.Read()

        ComboBox4.Text = dbReader5(0).ToString
        TextBox15.Text = dbReader5(1).ToString
        TextBox16.Text = dbReader5(2).ToString
        TextBox17.Text = dbReader5(3).ToString

        TextBox23.Text = dbReader5(5).ToString

        ' Confermato is compared as text and only the exact value "SI" ticks CheckBox4; Consegnata
        ' is compared as a number and only 1 ticks CheckBox6.
        If dbReader5(6).ToString = "SI" Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If

        If dbReader5(7) = 1 Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If

        ' If the stored value lies outside NumericUpDown1's Minimum and Maximum, setting Value
        ' raises an error and the handler runs.
        NumericUpDown1.Value = CDec(dbReader5(8))

        ' Kept after the reader closes because it decides below whether the extra fields are
        ' loaded.
        ARTIVA = dbReader5(4).ToString

        dbReader5.Close()

        sql = "SELECT ID FROM Ordinazioni WHERE (Numero=@numero AND Anno=@anno)"

        command6 = New MySqlCommand(sql, objConnection)
        command6.Parameters.AddWithValue("@numero", ComboBox7.Text)
        command6.Parameters.AddWithValue("@anno", ComboBox1.Text)
        dbReader6 = command6.ExecuteReader

        dbReader6.Read()

        ' The internal ID, not Numero, is the key used by the IvaOrdinazioni, Table03,
        ' ClienteOrdinazione and Table01 queries that follow.
        IDtemp = dbReader6(0)

        dbReader6.Close()

        RiempicomboIVA(IDtemp)


        ' A non-empty ARTIVA makes ComboBox6 and TextBox13 visible and fills them from the Table03
        ' row whose Codice is this order's ID; when empty they are left as they were.
        If ARTIVA <> "" Then

            'carichiamo i campi aggiuntivi
            sql = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & IDtemp & "'"

            Dim command9 As New MySqlCommand(sql, objConnection)
            Dim dbReader9 As MySqlDataReader

            dbReader9 = command9.ExecuteReader
            dbReader9.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = dbReader9(1).ToString
            ComboBox6.Text = dbReader9(0).ToString

            dbReader9.Close()
        End If


        ' RiempicomboIVA leaves the connection open, so this check only acts if the connection has
        ' been closed in the meantime.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        sql = "SELECT Giorno FROM Ordinazioni WHERE (Numero=@numero AND Anno=@anno)"
        Dim command50 As New MySqlCommand(sql, objConnection)
        command50.Parameters.AddWithValue("@numero", ComboBox7.Text)
        command50.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim dbReader50 As MySqlDataReader


        dbReader50 = command50.ExecuteReader
        dbReader50.Read()

        ' GIORNO is form-level state, set here for use outside this routine.
        GIORNO = dbReader50(0)

        dbReader50.Close()


        'cerchiamo se esiste un cliente per questa ordinazione
        Dim ESISTE As Integer = 0

        sql = "SELECT RagSociale,Cognome,Nome FROM ClienteOrdinazione WHERE Fattura=" & IDtemp & ""

        command1 = New MySqlCommand(sql, objConnection)
        dbReader1 = command1.ExecuteReader

        dbReader1.Read()

        ' Builds the text ComboBox8 is expected to list for this customer: "RagSociale (Cognome
        ' Nome)" when both are present, "Cognome Nome" without a company name, otherwise
        ' RagSociale alone. Setting SelectedItem changes the selection only if an equal item
        ' already exists in the list.
        If dbReader1(0).ToString <> "" And dbReader1(1).ToString <> "" Then
            ComboBox8.SelectedItem = dbReader1(0).ToString & " (" & dbReader1(1).ToString & " " & dbReader1(2).ToString & ")"
        ElseIf dbReader1(0).ToString = "" And dbReader1(1).ToString <> "" Then
            ComboBox8.SelectedItem = dbReader1(1).ToString & " " & dbReader1(2).ToString

        Else
            ComboBox8.SelectedItem = dbReader1(0).ToString

        End If


        dbReader1.Close()


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        ' Reader indexes do not follow the text box order: index 5 goes to TextBox3, 4 to TextBox4
        ' and 3 to TextBox5.
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & IDtemp & ""
        command1 = New MySqlCommand(sql, objConnection)
        dbReader1 = command1.ExecuteReader

        dbReader1.Read()

        TextBox20.Text = dbReader1(0).ToString
        TextBox19.Text = dbReader1(1).ToString
        TextBox21.Text = dbReader1(2).ToString

        TextBox3.Text = dbReader1(5).ToString
        TextBox4.Text = dbReader1(4).ToString
        TextBox5.Text = dbReader1(3).ToString
        TextBox7.Text = dbReader1(6).ToString
        TextBox18.Text = dbReader1(7).ToString
        TextBox8.Text = dbReader1(8).ToString
        TextBox9.Text = dbReader1(9).ToString
        TextBox22.Text = dbReader1(10).ToString


        dbReader1.Close()
        ' ESISTE is set to 1 unconditionally, so riempicampicliente always runs once execution
        ' gets here; a missing client row instead raises an error above and jumps to the handler.
        ESISTE = 1

        If ESISTE = 1 Then

            'ESISTE, riempiamo tutto

            riempicampicliente()

        End If

        ' riempirighefattura closes the connection when it finishes, which is why the state is
        ' checked and the connection reopened right after.
        riempirighefattura()



        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'sevriamo il numero totale delle righe della fattura 
        sql = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & IDtemp & "'"
        command2 = New MySqlCommand(sql, objConnection)
        Dim dbReader2a As MySqlDataReader
        Dim Cont As Integer
        dbReader2a = command2.ExecuteReader
        dbReader2a.Read()
        Cont = dbReader2a(0)

        dbReader2a.Close()


        ' When Table01 has rows for this order, the first CampoA4 replaces the Validita value
        ' placed in TextBox23 earlier.
        If Cont > 0 Then
            sql = "SELECT CampoA4 FROM Table01 WHERE CampoA3='" & IDtemp & "'"
            command4 = New MySqlCommand(sql, objConnection)
            dbReader4 = command4.ExecuteReader

            dbReader4.Read()

            TextBox23.Text = dbReader4(0).ToString

            dbReader4.Close()
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()


ErrorHandler:
        If Err.Number Then
            ' This handler closes the connection first, since an error can stop the load while it
            ' is still open.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + CStr(Date.Now.Hour) + ":" + CStr(Date.Now.Minute) + " - " + "Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - " + "Descrizione Tecnica: " + Err.Description + vbNewLine)

        Else

        End If

    End Sub


    ''' <summary>
    ''' Adds one DataGridView1 row per ContenutoOrdinazione record of the selected order and, for
    ''' each row, adds its amounts into the VAT summary in DataGridView2 and the totals in
    ''' DataGridView3. SELECT * columns are read by position, so a change in the table's column
    ''' order changes what lands in each cell.
    ''' </summary>
    Private Sub riempirighefattura()

        Dim IDA As Integer
        Dim Y As Integer
        Dim X As Double
        Dim IVA As Double = 0

        On Error GoTo ErrorHandler

        Dim cmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        cmd.Connection = objConnection


        Dim sql As String

        Dim command1, command2, command3 As MySqlCommand
        Dim dbReader1, dbReader2, dbReader3 As MySqlDataReader
        Dim conto As Integer
        Dim IVATEMP As Integer
        Dim PrezzoNETTO As Double
        Dim Inuovoprezzo As Double
        Dim IVATEMP2 As Integer


        sql = "SELECT ID FROM Ordinazioni WHERE (Numero=@numero AND Anno=@anno)"

        command3 = New MySqlCommand(sql, objConnection)
        command3.Parameters.AddWithValue("@numero", ComboBox7.Text)
        command3.Parameters.AddWithValue("@anno", ComboBox1.Text)
        dbReader3 = command3.ExecuteReader

        dbReader3.Read()

        IDA = dbReader3(0)

        dbReader3.Close()


        sql = "SELECT count(*) FROM ContenutoOrdinazione WHERE Fattura=" & IDA & ""
        command1 = New MySqlCommand(sql, objConnection)
        dbReader1 = command1.ExecuteReader

        dbReader1.Read()

        conto = dbReader1(0)

        ' Rows.Add(count) needs a count of at least 1, so an order with no lines adds none.
        If conto > 0 Then DataGridView1.Rows.Add(conto)
        dbReader1.Close()


        sql = "SELECT * FROM ContenutoOrdinazione WHERE Fattura=" & IDA & ""
        command2 = New MySqlCommand(sql, objConnection)
        dbReader2 = command2.ExecuteReader


        ' The reader is advanced exactly conto times, matching the rows just added to the grid.
        For Y = 0 To conto - 1

            dbReader2.Read()

            DataGridView1.Rows(Y).Cells(0).Value = dbReader2(3).ToString
            DataGridView1.Rows(Y).Cells(1).Value = dbReader2(4).ToString

            DataGridView1.Rows(Y).Cells(2).Value = dbReader2(8).ToString

            DataGridView1.Rows(Y).Cells(3).Value = dbReader2(2).ToString

            ' Field 10 is the unit price; X keeps it unrounded for the gross figures below, while
            ' column 4 shows it rounded to 2 decimals and column 5 shows quantity (field 4) times
            ' that price.
            PrezzoNETTO = dbReader2(10).ToString
            X = dbReader2(10).ToString


            DataGridView1.Rows(Y).Cells(4).Value = Math.Round(PrezzoNETTO, 2, MidpointRounding.AwayFromZero)
            PrezzoNETTO = (dbReader2(4) * dbReader2(10))
            DataGridView1.Rows(Y).Cells(5).Value = Math.Round(PrezzoNETTO, 2, MidpointRounding.AwayFromZero)


            ' The rate is stored as a fraction; the grid shows it as a percentage (0.22 becomes
            ' 22) while IVA keeps the fraction.
            If dbReader2(6) = 0 Then
                DataGridView1.Rows(Y).Cells(6).Value = "0"
                IVA = 0
            Else
                DataGridView1.Rows(Y).Cells(6).Value = dbReader2(6) * 100
                IVA = dbReader2(6)

            End If

            DataGridView1.Rows(Y).Cells(7).Value = dbReader2(7)
            PrezzoNETTO = (dbReader2(4) * dbReader2(5)) - dbReader2(7) + (((dbReader2(4) * dbReader2(5)) - dbReader2(7)) * dbReader2(6))

            ' With a goods discount SCM in column 7, the gross total is (price×Q − SCM)×(1 +
            ' rate), rounded once. Example: price 10, Q 5, SCM 10, rate 22: (10 + (10 − 2)×0.22)×5
            ' − 10 = 48.8, the same as 40×1.22.
            If CDbl(DataGridView1.Rows(Y).Cells(7).Value) <> 0 Then
                'sconto merce
                Inuovoprezzo = X
                Dim SCM As Double = DataGridView1.Rows(Y).Cells(7).Value
                Dim Q As Double = DataGridView1.Rows(Y).Cells(1).Value
                Dim SCMP As Integer
                Dim PREZZOT As Double = Math.Round(Inuovoprezzo * Q - SCM, 2, MidpointRounding.AwayFromZero)


                ' Assigning to an Integer rounds the percentage to a whole number.
                SCMP = IVA * 100

                Dim PREZZOSCONTO As Double = Math.Round(PREZZOT * SCMP / 100, 2, MidpointRounding.AwayFromZero)

                PrezzoNETTO = Math.Round((Inuovoprezzo + (Inuovoprezzo - (SCM / Q)) * SCMP / 100) * Q - SCM, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(Y).Cells(8).Value = PrezzoNETTO

            Else

                ' Without a discount the gross price is rounded per unit before multiplying by the
                ' quantity: price 10 at 22% gives round(12.2, 2) × 5 = 61.
                IVATEMP2 = IVA * 100
                DataGridView1.Rows(Y).Cells(8).Value = Math.Round((X + (X * (IVATEMP2 / 100)) - DataGridView1.Rows(Y).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(Y).Cells(1).Value

            End If


            IVATEMP = 0
            ' Matches the displayed percentage text against FIVA1 to FIVA4 to pick DataGridView2
            ' row 0 to 3; a rate matching none leaves IVATEMP at 0 and is added to the first row.
            Select Case DataGridView1.Rows(Y).Cells(6).Value.ToString
                Case FIVA1
                    IVATEMP = 0
                    IVATEMP2 = FIVA1
                Case FIVA2
                    IVATEMP = 1
                    IVATEMP2 = FIVA2
                Case FIVA3
                    IVATEMP = 2
                    IVATEMP2 = FIVA3
                Case FIVA4
                    IVATEMP = 3
                    IVATEMP2 = FIVA4

            End Select

            ' Column 0 sums the net amount, column 2 the goods discount and column 3 the gross
            ' total for that rate; sums build across iterations, so these cells must hold zero or
            ' nothing before the loop starts.
            DataGridView2.Rows(IVATEMP).Cells(0).Value = (DataGridView2.Rows(IVATEMP).Cells(0).Value + DataGridView1.Rows(Y).Cells(5).Value) * 1

            DataGridView2.Rows(IVATEMP).Cells(2).Value = (DataGridView2.Rows(IVATEMP).Cells(2).Value + DataGridView1.Rows(Y).Cells(7).Value) * 1
            DataGridView2.Rows(IVATEMP).Cells(3).Value = (DataGridView2.Rows(IVATEMP).Cells(3).Value + DataGridView1.Rows(Y).Cells(8).Value) * 1


            'Sconto merce (applicato al commerciale)
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(Y).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(Y).Cells(8).Value * 1)
            ' Called after the row's amounts have been added to the totals, with the row index.
            sistemadecimaliLOAD(Y)
        Next


        dbReader2.Close()

        ' Closed here, which is why riempifattura reopens the connection after calling this
        ' routine.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


ErrorHandler:
        ' This handler reports and logs the error but does not close the connection.
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + CStr(Date.Now.Hour) + ":" + CStr(Date.Now.Minute) + " - " + "Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - " + "Descrizione Tecnica: " + Err.Description + vbNewLine)

        Else

        End If


    End Sub


End Class
