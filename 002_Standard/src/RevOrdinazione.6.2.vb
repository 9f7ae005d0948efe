' Drives the order-review form's cascading selection and its order-goods bookkeeping, all over the
' shared OleDb connection objConnection. Choosing a year in ComboBox1 fills ComboBox9 with that
' year's months from Ordinazioni. Choosing a month fills ComboBox7 with order numbers, and
' choosing a number loads the invoice into DataGridView1 and works out its 20-row page count.
' RiempicomboIVA shows an invoice's four VAT rates in DataGridView2 and falls back to FIVA1 to
' FIVA4 when the lookup fails. controllaMerceOrdinata deletes and optionally reinserts the
' MerceOrdinata row for one grid line, using the form's date fields.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Imports System.IO.File
Imports System.Data.SqlClient

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Syncs MerceOrdinata for order IDOrd with grid row ii. Existing rows for the order are
    ''' counted and any found are deleted. A fresh row is inserted only when CheckBox4 is checked,
    ''' so unchecking it leaves the order with no goods rows. Each inserted row has Consegnata 'NO'
    ''' and IDCOrdinazione set to contrnumero.
    ''' </summary>
    Private Sub controllaMerceOrdinata(ByVal IDOrd As Integer, ByVal ii As Integer)

        ' The shared connection is opened only if closed, and this method does not close it again.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim NuovoAnno As Integer
        Dim NuovoMese As Integer
        Dim NuovoGiorno As Integer

        Dim LeggiAnno As Integer
        Dim LeggiMese As Integer
        Dim LeggiGiorno As Integer

        Dim DataN As Date
        Dim DataV As Date
        Dim Data2 As String

        Dim query

        Dim QtaXMerce As Integer

        Dim schedula As OleDbCommand
        Dim lettore As OleDbDataReader

        Dim contrnumero As Integer

        'Controllo sequenza Ordinazione
        query = "SELECT max(ID) FROM ContenutoOrdinazione WHERE fattura=" & IDOrd
        ' contrnumero is the highest ContenutoOrdinazione ID for this invoice, written into
        ' IDCOrdinazione of the inserted row.
        Dim schedula0 As New OleDbCommand(query, objConnection)
        Dim lettore0 As OleDbDataReader

        lettore0 = schedula0.ExecuteReader()
        lettore0.Read()
        contrnumero = lettore0.Item(0)
        lettore0.Close()

        ' The order date is built from the day (TextBox1), month (ComboBox9) and year (ComboBox1)
        ' text and converted to Date using the current culture's rules, so the three controls must
        ' hold a valid day, month and year.
        DataV = TextBox1.Text & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        NuovoGiorno = DataV.Day
        NuovoMese = DataV.Month
        NuovoAnno = DataV.Year

        ' Data2 is rebuilt in day/month/year order without zero padding, for example day 5 of
        ' month 3 becomes 5/3 followed by the year. It goes into the SQL as a quoted literal, not
        ' a parameter.
        Data2 = NuovoGiorno & "/" & NuovoMese & "/" & NuovoAnno


        ' The delivery date is the order date shifted by NumericUpDown1 days. Day, month and year
        ' are read back from the shifted value, so rollovers come out right: day 30 of month 4
        ' plus 5 days gives day 5 of month 5.
        DataN = DataV.AddDays(NumericUpDown1.Value)
        LeggiGiorno = DataN.Day
        LeggiMese = DataN.Month
        LeggiAnno = DataN.Year


        Dim DataTrasf As String
        DataTrasf = LeggiGiorno & "/" & LeggiMese & "/" & LeggiAnno

        Dim DataTrasf2 As String
        ' DataConsegna and DataPrevista both receive this same shifted date.
        DataTrasf2 = LeggiGiorno & "/" & LeggiMese & "/" & LeggiAnno

        ' This count decides whether old rows have to be deleted before anything is inserted.
        query = "SELECT Count(*) FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd
        schedula = New OleDbCommand(query, objConnection)
        lettore = schedula.ExecuteReader()
        lettore.Read()
        QtaXMerce = lettore.Item(0)
        lettore.Close()

        If QtaXMerce > 0 Then
            If CheckBox4.Checked = True Then
                query = "DELETE FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd
                Dim comando1 As New OleDbCommand(query, objConnection)
                Dim adattatore1 As OleDbDataAdapter

                ' The order's existing goods are removed first, so the insert below replaces them
                ' rather than adding a second copy.
                adattatore1 = comando1.ExecuteScalar()

                ' A blank goods cell (column 2) stores IDMerce 0. Otherwise RicavaIDMerce looks up
                ' the ID from the cell's value.
                If DataGridView1.Rows(ii).Cells(2).Value.ToString.TrimEnd(" ") = "" Then

                    query = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione)" _
                  & " " & "VALUES (" _
                  & IDOrd & "," & "'" & Data2 & "'" & "," & "'" & DataTrasf & "'" & "," & "'" & DataTrasf2 & "'," & "0" & ",?,'NO',?," & contrnumero & ")"

                    Dim rivenditore As OleDbCommand
                    Dim adattatore2 As OleDbDataAdapter

                    rivenditore = New OleDbCommand(query, objConnection)
                    ' OleDb binds ? placeholders by position, so the quantity (column 1) must be
                    ' added before the description (column 3) to match Qta and Descrizione in the
                    ' column list.
                    rivenditore.Parameters.AddWithValue("?", DataGridView1.Rows(ii).Cells(1).Value)
                    rivenditore.Parameters.AddWithValue("?", DataGridView1.Rows(ii).Cells(3).Value.ToString)

                    adattatore2 = rivenditore.ExecuteScalar()

                Else
                    query = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione)" _
                    & " " & "VALUES (" _
                    & IDOrd & "," & "'" & Data2 & "'" & "," & "'" & DataTrasf & "'" & "," & "'" & DataTrasf2 & "'," & RicavaIDMerce(DataGridView1.Rows(ii).Cells(2).Value) & ",?,'NO',?," & contrnumero & ")"

                    Dim rivenditore As OleDbCommand
                    Dim adattatore2 As OleDbDataAdapter

                    rivenditore = New OleDbCommand(query, objConnection)
                    rivenditore.Parameters.AddWithValue("?", DataGridView1.Rows(ii).Cells(1).Value)
                    rivenditore.Parameters.AddWithValue("?", DataGridView1.Rows(ii).Cells(3).Value.ToString)

                    adattatore2 = rivenditore.ExecuteScalar()
                End If

            Else

                ' With CheckBox4 unchecked, the order's goods are only deleted and nothing is
                ' inserted.
                query = "DELETE FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd
                Dim comando1 As New OleDbCommand(query, objConnection)
                Dim adattatore1 As OleDbDataAdapter

                adattatore1 = comando1.ExecuteScalar()
            End If
        Else
            ' No rows exist yet, so the insert runs directly when CheckBox4 is checked, and
            ' nothing happens otherwise.
            If CheckBox4.Checked = True Then
                If DataGridView1.Rows(ii).Cells(2).Value.ToString.TrimEnd(" ") = "" Then

                    query = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione)" _
              & " " & "VALUES (" _
              & IDOrd & "," & "'" & Data2 & "'" & "," & "'" & DataTrasf & "'" & "," & "'" & DataTrasf2 & "'," & "0" & ",?,'NO',?," & contrnumero & ")"

                    Dim rivenditore As OleDbDataAdapter
                    Dim cmd1 As OleDbCommand

                    cmd1 = New OleDbCommand(query, objConnection)
                    cmd1.Parameters.AddWithValue("?", DataGridView1.Rows(ii).Cells(1).Value)
                    cmd1.Parameters.AddWithValue("?", DataGridView1.Rows(ii).Cells(3).Value.ToString)

                    rivenditore = cmd1.ExecuteScalar()
                Else

                    query = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione)" _
                     & " " & "VALUES (" _
                     & IDOrd & "," & "'" & Data2 & "'" & "," & "'" & DataTrasf & "'" & "," & "'" & DataTrasf2 & "'," & RicavaIDMerce(DataGridView1.Rows(ii).Cells(2).Value) & ",?,'NO',?," & contrnumero & ")"

                    Dim rivenditore As OleDbDataAdapter

                    Dim cmd1 As OleDbCommand

                    cmd1 = New OleDbCommand(query, objConnection)
                    cmd1.Parameters.AddWithValue("?", DataGridView1.Rows(ii).Cells(1).Value)
                    cmd1.Parameters.AddWithValue("?", DataGridView1.Rows(ii).Cells(3).Value.ToString)

                    rivenditore = cmd1.ExecuteScalar()

                End If
            End If
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (code 8) and comma (code 44) get through. Comma is the decimal
        ' separator used by the 0,00 default, and every other typed character is swallowed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking a box that still shows the 0,00 default empties it, so a new amount can be
        ' typed without deleting first.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same digit, backspace and comma filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Clears the 0,00 default on click, as for TextBox15.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same digit, backspace and comma filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Swallowing every key makes the year combo selection-only, so its text comes from the
        ' list or from code before it is concatenated into the month queries.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Selezionare is the placeholder. Any other year enables the month combo and resets the
        ' order-number combo and the shown invoice, so nothing from the previous year stays on
        ' screen.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = "" 'svuoto anche combo ordinazioni perchè riempina mesi lo svuota solo se la riempie
            cancellafattura()
        End If
    End Sub
    Private Sub riempimesi()

        ' Any runtime error jumps to the handler at the end, which shows a message and appends to
        ' Error.log.
        On Error GoTo exception
        Dim comando As New OleDbCommand
        Dim query As String


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        ' The distinct-month count is read first because the loop below reads exactly that many
        ' rows from the second query.
        query = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=" & ComboBox1.Text & ")"
        Dim schedula0 As New OleDbCommand(query, objConnection)
        Dim lettore As OleDbDataReader
        Dim lettore0 As OleDbDataReader
        Dim QtaOrdinazioni As Integer

        lettore0 = schedula0.ExecuteReader()
        lettore0.Read()
        QtaOrdinazioni = lettore0.Item(0)
        lettore0.Close()
        ' The list is cleared before either branch, so a year without orders keeps no months from
        ' the previous year.
        ComboBox9.Items.Clear()
        If QtaOrdinazioni <> 0 Then
            query = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=" & ComboBox1.Text & ")"
            Dim schedula1 As New OleDbCommand(query, objConnection)
            lettore = schedula1.ExecuteReader()

            For i As Integer = 0 To (QtaOrdinazioni - 1) Step 1
                lettore.Read()
                ComboBox9.Items.Add(lettore.Item(0))
            Next

            lettore.Close()

            ' The placeholder is the text the month handler tests for, so that handler does not
            ' load order numbers while it is showing.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else

            ComboBox9.Text = "Nessuna ordinazione"
            ComboBox9.Enabled = False

        End If

        ' The connection is closed only on the success path. controllaMerceOrdinata and
        ' RiempicomboIVA reopen it when they find it closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

exception:
        ' Each log line holds day/month/year and hour:minute, plus the error number, Err.Erl, the
        ' form name and the description. It is appended to Error.log in the application's startup
        ' folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString &
                    vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            AppendAllText(Application.StartupPath & "\Error.log",
                          DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub
    Private Sub riempinumeri()
        On Error GoTo exception
        Dim comando As New OleDbCommand
        Dim query As String


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        ' Year and month are concatenated unquoted, so both combos must hold numeric text for the
        ' query to run.
        query = "SELECT count(*) FROM Ordinazioni WHERE Anno=" & ComboBox1.Text & " AND Mese=" & ComboBox9.Text & ""
        Dim schedula0 As New OleDbCommand(query, objConnection)
        Dim lettore As OleDbDataReader
        Dim lettore0 As OleDbDataReader
        Dim QtaOrdinazioni As Integer

        lettore0 = schedula0.ExecuteReader()
        lettore0.Read()
        QtaOrdinazioni = lettore0.Item(0)
        lettore0.Close()
        ComboBox7.Items.Clear()

        If QtaOrdinazioni <> 0 Then
            query = "SELECT Numero FROM Ordinazioni WHERE Anno=" & ComboBox1.Text & " AND Mese=" & ComboBox9.Text & ""
            Dim schedula1 As New OleDbCommand(query, objConnection)
            lettore = schedula1.ExecuteReader()

            ' The loop reads exactly the counted number of rows, filling ComboBox7 with every
            ' order number of that month.
            For i As Integer = 0 To (QtaOrdinazioni - 1) Step 1
                lettore.Read()
                ComboBox7.Items.Add(lettore.Item(0))
            Next

            lettore.Close()

            'ora che ha riempito la combo settiamo il primo elemento, e solo qualora sia enablata sennò lasciamo "selezionare"
            If ComboBox9.Enabled = True Then
                ' Setting SelectedIndex to 0 raises ComboBox7_SelectedIndexChanged, which loads
                ' the first order's invoice straight away.
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If

            ComboBox7.Enabled = True
        Else

            ComboBox7.Text = "Nessuna ordinazione"
            ComboBox7.Enabled = False

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

exception:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString &
                    vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            AppendAllText(Application.StartupPath & "\Error.log",
                          DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then 'se stavamo visualizzando un ordine e lo cambiamo ci cancella la tabella perchè? perchè se c'è l ordine enablato vul dire che noi abbiamo selez0 in precedenza.se è già disabilitato vuol dire che lo stiamo impostando con la procedura esempio il form si carica, gli viene fornita una data, il ciclo for la confronta con le date in tabella e gli carica automaticamente la relativa fattura.e lo impostiamo al primo disponibile<30 ordini
            cancellafattura()
        End If
        ' A real month refills the order numbers. riempinumeri may select the first number and
        ' load its invoice before cancellafattura runs on the next line.
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        ' Each new order number reloads the invoice, then enables ComboBox8 and calls
        ' controlloradiobutton.
        caricadatifattura()

        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    Private Sub caricadatifattura()

        riempifattura()

        ' NumeroRighe and NumPagine are stored in form fields, taken from the grid as
        ' riempifattura left it.
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows, and subtracting 0.01 before Int stops an exact multiple from adding
        ' a page. For example, 20 rows give Int(1.99) = 1, 21 give Int(2.04) = 2, 40 give
        ' Int(2.99) = 2, and 0 rows give 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))

        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the invoice's four VAT rates as percentages into column 1 of DataGridView2 rows 0 to
    ''' 3, so that grid needs at least four rows. The same values are then passed to riempiiva.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Try

            Dim query

            query = "SELECT iva1,iva2,iva3,iva4 FROM IvaOrdinazioni WHERE IDfattura=" & IDF & ""

            Dim comando As OleDbCommand
            Dim lettore As OleDbDataReader


            comando = New OleDbCommand(query, objConnection)



            lettore = comando.ExecuteReader()

            ' When no row exists the reader is closed, so the Item read below throws and control
            ' passes to the Catch with its fallback rates.
            If Not lettore.Read() Then lettore.Close()
            DataGridView2.Rows(0).Cells(1).Value = lettore.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = lettore.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = lettore.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = lettore.Item(3) & "%"

            ' riempiiva gets the raw stored values, without the % sign the grid shows.
            riempiiva(lettore.Item(0), lettore.Item(1), lettore.Item(2), lettore.Item(3))
            lettore.Close()
        Catch ex As Exception 'SE NON C'è RIPRENDE QUELLI PERMANENTI
            ' Any failure in the lookup, including a missing IvaOrdinazioni row, falls back to the
            ' FIVA1 to FIVA4 values, both in the grid and in riempiiva.
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"

            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub


End Class
