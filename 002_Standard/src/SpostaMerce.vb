' Shows the stock that one warehouse holds and moves a chosen quantity of one article to another
' warehouse. Each move is written as a SPOSTAMENTO row in Movimenti and logged in Operazioni. The
' form runs in one of two modes, set at Shown by controllo2_0. In mode 1 the list comes from
' Table20 rows, and a move also rewrites the Table20 quantities of both warehouses (mostraNUOVA,
' SPOSTANUOVA). In mode 0 the stock is computed from the Movimenti rows up to the chosen date, so
' a move only adds the movement (mostraVECCHIA, SPOSTAVECCHIA). Both modes read the warehouse IDs
' from MAGAZZINO and MAGAZZINO2, which riempicombomagazzini fills in the same order as the two
' combo boxes.
Imports System.Net.Mail
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading
Imports System.ComponentModel


Public Class SpostaMerce
    Private LUNGHEZZA As Integer = 13
    ''' <summary>
    ''' Warehouse IDs for the source combo: entry t is the ID of the item at index t of ComboBox1,
    ''' so code reads it as MAGAZZINO(ComboBox1.SelectedIndex). It holds up to 50001 warehouses.
    ''' </summary>
    Dim MAGAZZINO(50000) As Integer
    ''' <summary>
    ''' Warehouse IDs for the destination combo, indexed by ComboBox2.SelectedIndex.
    ''' riempicombomagazzini fills it with the same IDs as MAGAZZINO, because both combos list the
    ''' same names in the same order.
    ''' </summary>
    Dim MAGAZZINO2(50000) As Integer
    Dim chiudi As Integer = 0
    ''' <summary>
    ''' 1 when Table19 holds exactly one row with CODICE '2.0' (see controllo2_0), otherwise 0.
    ''' Button2_Click and Button1_Click use it to choose between the Table20 path and the Movimenti
    ''' path.
    ''' </summary>
    Dim controlloDUE_ZERO As Integer = 0
    ''' <summary>
    ''' All three connections open the same Jet database, whose path is the text of
    ''' Principale.TextBox5. Extra connections are needed because a reader left open on one
    ''' connection blocks further commands on that connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnectionbis As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnectionbis2 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub SpostaMerce_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Loads the warehouse names into both combos and their IDs into MAGAZZINO and MAGAZZINO2. With
    ''' no warehouses, it disables both combos, shows a message and closes the form.
    ''' </summary>
    Private Sub riempicombomagazzini()
        ' Any error jumps to L0, where it is shown and appended to Error.log. The method then ends
        ' without rethrowing, so the caller goes on.
        On Error GoTo L0
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The warehouses are counted first so the loop below knows how many Read calls to make on
        ' the second reader.
        Dim Sql = "SELECT count(*) FROM Magazzino"
        Dim objCommand As New OleDbCommand(Sql, objConnection)
        Dim objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim righe As Integer = objReader(0)
        objReader.Close()
        If righe > 0 Then
            ComboBox1.Enabled = True
            ComboBox1.Text = ""
            ' Ordered by name, so the combo indexes follow the names, and the arrays are filled in
            ' the same order to keep index t pointing at the same warehouse.
            Sql = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim objCommand2 As New OleDbCommand(Sql, objConnection)
            Dim objReader2 = objCommand2.ExecuteReader()
            ' Each pass adds one name to both combos and stores the same ID in both arrays at
            ' index t.
            For t = 0 To righe - 1
                objReader2.Read()
                ComboBox1.Items.Add(objReader2(1))
                ComboBox2.Items.Add(objReader2(1))
                MAGAZZINO(t) = objReader2(0)
                MAGAZZINO2(t) = objReader2(0)
            Next
            objReader2.Close()
        Else
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
            ComboBox2.Enabled = False
            ComboBox2.Text = "Nessun magazzino"
            MsgBox("Prima di poter caricare la merce" & Chr(13) & "bisogna inserire almeno un magazzino.", MsgBoxStyle.Information)
            ' Closing here also ends the Shown handler's use of the form, since no move is
            ' possible without a warehouse.
            Me.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Reached on success too, by falling through. Err.Number is then 0 and nothing is logged.
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim writer As System.IO.StreamWriter
            ' The log is appended in the application's startup folder, one line per error, with
            ' the day, month and year unpadded.
            writer = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            writer.Write(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            writer.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Discarding every key keeps the combo to its listed items, so SelectedIndex always points
    ''' into MAGAZZINO once a choice is made.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Call checkbottone2()
    End Sub

    ''' <summary>
    ''' Enables the search button Button2. And binds tighter than Or, so the rule is (text given and
    ''' (all articles or a warehouse)) or (all articles and a warehouse). Example: RadioButton1
    ''' checked and no warehouse chosen gives False on both sides, so Button2 stays disabled.
    ''' </summary>
    Private Sub checkbottone2()
        If TextBox1.Text <> "" And (RadioButton1.Checked = True Or ComboBox1.Text <> "") Or RadioButton1.Checked = True And ComboBox1.Text <> "" Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
        ' Any change to the search settings turns off the destination and quantity inputs, so a
        ' row has to be clicked again before a move.
        ComboBox2.Enabled = False
        TextBox2.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables the move button Button1 only when both warehouses are chosen and differ, the search
    ''' button is on, and the quantity does not exceed the current row's available quantity in
    ''' column 1.
    ''' </summary>
    Private Sub checkbottone1()
        Dim quantitadaspostare As Integer
        If TextBox2.Text = "" Then
            quantitadaspostare = 0
        Else
            ' Int rounds down, so a typed 3.7 counts as 3 in the check below. Text that is not a
            ' number raises an error here, and this method has no handler for it.
            quantitadaspostare = Int(TextBox2.Text)
        End If
        ' When either combo is empty, Button1 keeps whatever state it had before.
        If ComboBox1.Text <> "" And ComboBox2.Text <> "" Then
            ' The two IDs are compared, not the names. Example: source ID 3 and destination ID 3
            ' disable the move, as does asking for 6 when column 1 shows 5.
            If Button2.Enabled = True And ComboBox2.Text <> "" And MAGAZZINO(ComboBox1.SelectedIndex) <> MAGAZZINO2(ComboBox2.SelectedIndex) And quantitadaspostare <= Int(DataGridView1.CurrentRow.Cells(1).Value.ToString()) Then
                Button1.Enabled = True
            Else
                Button1.Enabled = False
            End If
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Call checkbottone2()
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        Call checkbottone2()
    End Sub

    ''' <summary>
    ''' Runs the search for the current mode: mostraNUOVA in mode 1, mostraVECCHIA in mode 0.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If RadioButton1.Checked = True Then
            ' Only an unfiltered search in mode 1 asks for confirmation first. Since that branch
            ' already requires mode 1, a Yes always leads to mostraNUOVA, and a No leaves the list
            ' unchanged.
            If controlloDUE_ZERO = 1 Then
                If MsgBox("Selezionando tutti gli artricoli, senza applicare nessun filtro," & Chr(13) & "L'operazione potrebbe richiedere molto tempo. Proseguire comunque?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If controlloDUE_ZERO = 1 Then
                        Call mostraNUOVA()
                    Else
                        Call mostraVECCHIA()
                    End If
                End If
            Else
                If controlloDUE_ZERO = 1 Then
                    Call mostraNUOVA()
                Else
                    Call mostraVECCHIA()
                End If
            End If
        Else
            If controlloDUE_ZERO = 1 Then
                Call mostraNUOVA()
            Else
                Call mostraVECCHIA()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the list from the Table20 rows of the source warehouse. Grid column 0 gets the
    ''' matching Merce ID, column 1 the Table20 quantity, and column 2 a description built from the
    ''' row.
    ''' </summary>
    Private Sub mostraNUOVA()
        DataGridView1.Rows.Clear()
        Dim Sql As String
        Dim filtroMERCEA1 As String = ""
        Dim filtroTABELLA20A1 As String = ""
        ' The % wildcards make LIKE match the text anywhere in the field. Example: ABC becomes
        ' %ABC%.
        Dim testoRICERCA As String = "%" & TextBox1.Text & "%"
        ' Each option filters two tables in parallel: barcode, internal code and the third field
        ' map to CampoA1, CampoA2 and CampoA3 in Table20, and to CODBAR, CODINT and Campo1 in
        ' Merce. With RadioButton1 the filter is the constant 1, which lets every row pass.
        If RadioButton1.Checked = True Then
            filtroMERCEA1 = "1"
            filtroTABELLA20A1 = "1"
        End If
        If RadioButton2.Checked = True Then
            filtroMERCEA1 = "CODBAR LIKE @testo"
            filtroTABELLA20A1 = "CampoA1 LIKE @testo"
        End If
        If RadioButton3.Checked = True Then
            filtroMERCEA1 = "CODINT LIKE @testo"
            filtroTABELLA20A1 = "CampoA2 LIKE @testo"
        End If
        If RadioButton4.Checked = True Then
            filtroMERCEA1 = "Campo1 LIKE @testo"
            filtroTABELLA20A1 = "CampoA3 LIKE @testo"
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count sizes the grid ahead of time, so rows can then be filled by index t.
        Sql = "SELECT count(*) FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & " AND " & filtroTABELLA20A1
        Dim objCommand As New OleDbCommand(Sql, objConnection)
        objCommand.Parameters.AddWithValue("@testo", testoRICERCA)
        Dim objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim righeT20 As Integer = objReader(0)
        objReader.Close()
        If righeT20 > 0 Then
            ' Adds all righeT20 empty rows at once. The loop below writes into them by index.
            DataGridView1.Rows.Add(righeT20)
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            Sql = "SELECT * FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & " AND " & filtroTABELLA20A1
            ' This reader stays open on objConnection for the whole loop, so the per-row Merce
            ' lookups run on objConnectionbis.
            Dim objCommand2 As New OleDbCommand(Sql, objConnection)
            objCommand2.Parameters.AddWithValue("@testo", testoRICERCA)
            Dim objReader2 = objCommand2.ExecuteReader()
            For t = 0 To righeT20 - 1
                objReader2.Read()

                ' Finds the Merce article whose non-empty barcode or internal code equals the
                ' Table20 row's, further limited by the same search filter. OleDb binds parameters
                ' by position, not by name, so they are added in the order their placeholders
                ' appear: barcode, internal code, then search text.
                Sql = "SELECT ID FROM Merce WHERE ((CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')) " & " AND (" & filtroMERCEA1 & ")"
                Dim objCommand3 As New OleDbCommand(Sql, objConnectionbis)
                objCommand3.Parameters.AddWithValue("@codbar", objReader2(2).ToString())
                objCommand3.Parameters.AddWithValue("@codint", objReader2(3).ToString())
                objCommand3.Parameters.AddWithValue("@testo", testoRICERCA)
                Dim objReader3 = objCommand3.ExecuteReader()
                objReader3.Read()
                ' Only the first matching article is used. If none matches, reading column 0
                ' raises an error, and this method has no handler.
                Dim idmerce As Integer = objReader3(0)
                objReader3.Close()
                Dim DESCRIZIONE_MODIFICABILE As String = objReader2(11).ToString()
                Dim testodiametri1 As String = " Calibro: "
                Dim testodiametri2 As String = " Ponte: "
                Dim testodiametri3 As String = " Asta: "
                ' The three size labels depend on the article type in Table20 column 11. Example:
                ' LAC gives Materiale, Diametro and R.Base, Lente gives Trattamento, Diametri and
                ' Cilindro, any other type gives Calibro, Ponte and Asta. SOLUZIONE leaves the
                ' three sizes out.
                If DESCRIZIONE_MODIFICABILE = "LAC" Then
                    testodiametri1 = " Materiale: "
                    testodiametri3 = " R.Base: "
                    testodiametri2 = " Diametro: "
                End If
                If DESCRIZIONE_MODIFICABILE = "Lente" Then
                    testodiametri1 = " Trattamento: "
                    testodiametri3 = " Cilindro: "
                    testodiametri2 = " Diametri: "
                End If
                DataGridView1.Item(0, t).Value = idmerce
                ' Table20 column 25 is the stored quantity (CampoN1). checkbottone1 and
                ' TextBox2_TextChanged use it as the maximum that can be moved.
                DataGridView1.Item(1, t).Value = objReader2(25)
                Dim descr3 As String
                descr3 = ""
                descr3 += " Cod. Barre: " & objReader2(2).ToString() & " - "
                descr3 += " Cod. Esterno: " & objReader2(8).ToString() & " - "
                descr3 += " Cod. Interno: " & objReader2(3).ToString() & " - "
                descr3 += " Modello: " & objReader2(4).ToString() & " - "
                descr3 += " Linea: " & objReader2(7).ToString() & " - "
                If DESCRIZIONE_MODIFICABILE <> "SOLUZIONE" Then
                    descr3 += testodiametri1 & objReader2(5).ToString() & " - "
                    descr3 += testodiametri2 & objReader2(9).ToString() & " - "
                    descr3 += testodiametri3 & objReader2(6).ToString() & " - "
                End If
                descr3 += " Colore: " & objReader2(10).ToString() & " - "
                descr3 += " Tipologia: " & objReader2(11).ToString() & " - "
                ' The purchase price (column 22) is added only when the main form's title is
                ' Amministratore. The sale price is always added.
                If Principale.Text = "Amministratore" Then
                    descr3 += " Prezzo A: " & objReader2(22).ToString() & " - "
                End If
                descr3 += " Prezzo V: " & objReader2(23).ToString() & " - "
                descr3 += " Note: " & objReader2(35).ToString() & objReader2(36).ToString() & objReader2(37).ToString() & objReader2(38).ToString() & " - "
                descr3 += " Fornitore: " & objReader2(12).ToString() & " - "
                DataGridView1.Item(2, t).Value = descr3
            Next
            objReader2.Close()
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Mode-0 search: it needs a source warehouse, rebuilds the list from Movimenti, and turns off
    ''' the destination and move button until a row is chosen.
    ''' </summary>
    Private Sub mostraVECCHIA()
        If ComboBox1.Text <> "" Then
            Call clearlista()
            Call riempilista()
            ComboBox2.Enabled = False
            Button1.Enabled = False
        Else
            MsgBox("Per effettuare la ricerca bisogna prima selezionare un magazzino di partenza.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Computes each article's stock from Movimenti up to the date in DateTimePicker1 and lists
    ''' only the articles with a positive result: Merce ID in column 0, stock in column 1,
    ''' description in column 2. Label14 reports the summed quantities.
    ''' </summary>
    Private Sub riempilista()
        On Error GoTo L0
        Dim filtroMERCEA1 As String
        filtroMERCEA1 = ""
        Dim filtroMERCENUM As String
        filtroMERCENUM = ""
        Dim testoRICERCA As String = "%" & TextBox1.Text & "%"
        If RadioButton1.Checked = True Then
            filtroMERCEA1 = "1"
            filtroMERCENUM = "1"
        End If
        If RadioButton2.Checked = True Then
            filtroMERCEA1 = "CODBAR LIKE @testo"
        End If
        If RadioButton3.Checked = True Then
            filtroMERCEA1 = "CODINT LIKE @testo"
        End If
        If RadioButton4.Checked = True Then
            filtroMERCEA1 = "Campo1 LIKE @testo"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql3 As String
        Dim dataOGGI As Object = Date.Today
        Dim dataOGGIconv As String = dataOGGI.Month & "/" & dataOGGI.Day & "/" & dataOGGI.Year
        ' Jet date literals between # signs read month first, so the date is written
        ' month/day/year. Example: day 5 of month 3 gives 3/5 followed by the year. The value
        ' built from today is overwritten at once by the picker's date.
        dataOGGIconv = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
        Dim righeMERCECON As Integer
        Dim righeMOVIMENTI As Integer
        Dim righe As Integer
        Dim MERCEID As Integer
        Dim totalerigetugo As Integer = 0
        ' The branch runs when the combo text equals Tutti and then counts over every warehouse.
        ' Any other text is treated as a single warehouse.
        If ComboBox1.Text <> "Tutti" Then
            ' The candidate articles are those with at least one movement up to the date whose
            ' Magazzino2 is the source warehouse. The count again sets how many times the
            ' following reader is read.
            Sql3 = "SELECT count(*) FROM ( SELECT distinct(Merce) FROM Movimenti WHERE Data<=#" & dataOGGIconv & "# and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex) & ") as T1"
            Dim objCommand3 As New OleDbCommand(Sql3, objConnection)
            Dim objReader3 = objCommand3.ExecuteReader()
            objReader3.Read()
            righeMERCECON = objReader3(0)
            objReader3.Close()
            If righeMERCECON > 0 Then
                Sql3 = "SELECT distinct(Merce) FROM Movimenti WHERE DAta<=#" & dataOGGIconv & "# and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                Dim objCommand4 As New OleDbCommand(Sql3, objConnection)
                Dim objReader4 = objCommand4.ExecuteReader()
                For yyy = 0 To righeMERCECON - 1
                    objReader4.Read()
                    ' The count tests the search filter over the whole Merce table, not over this
                    ' article. The article itself is filtered by the SELECT on ID further down.
                    Sql3 = "SELECT Count(*) FROM Merce WHERE " & filtroMERCEA1
                    Dim objCommand10 As New OleDbCommand(Sql3, objConnection)
                    objCommand10.Parameters.AddWithValue("@testo", testoRICERCA)
                    Dim objReader10 = objCommand10.ExecuteReader()
                    objReader10.Read()
                    righe = objReader10(0)
                    objReader10.Close()
                    If righe > 0 Then
                        ' Each sum is preceded by a count because sum over no rows returns Null,
                        ' which cannot go into the Integer total. A zero count leaves the total at
                        ' 0.
                        Sql3 = "SELECT count(*) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                        Dim objCommand = New OleDbCommand(Sql3, objConnection)
                        Dim objReader = objCommand.ExecuteReader()
                        objReader.Read()
                        righeMOVIMENTI = objReader(0)
                        objReader.Close()
                        Dim sommacarichi As Integer = 0
                        If righeMOVIMENTI > 0 Then
                            Sql3 = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                            Dim objCommand5 = New OleDbCommand(Sql3, objConnection)
                            Dim objReader5 = objCommand5.ExecuteReader()
                            objReader5.Read()
                            sommacarichi = objReader5(0)
                            objReader5.Close()
                        End If
                        Sql3 = "SELECT count(*) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                        Dim objCommand2 = New OleDbCommand(Sql3, objConnection)
                        Dim objReader2 = objCommand2.ExecuteReader()
                        objReader2.Read()
                        righeMOVIMENTI = objReader2(0)
                        objReader2.Close()
                        Dim sommascarichi As Integer = 0
                        If righeMOVIMENTI > 0 Then
                            Sql3 = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                            Dim objCommand6 = New OleDbCommand(Sql3, objConnection)
                            Dim objReader6 = objCommand6.ExecuteReader()
                            objReader6.Read()
                            sommascarichi = objReader6(0)
                            objReader6.Close()
                        End If
                        Sql3 = "SELECT count(*) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                        Dim objCommand7 = New OleDbCommand(Sql3, objConnection)
                        Dim objReader7 = objCommand7.ExecuteReader()
                        objReader7.Read()
                        righeMOVIMENTI = objReader7(0)
                        objReader7.Close()
                        ' Declared as Object, so the additions below are late-bound and take each
                        ' Quantita as it comes back from the reader.
                        Dim sommascarichispostamento As Object = 0
                        If righeMOVIMENTI > 0 Then
                            ' Moves out of the source warehouse (Magazzino1 = source) are added
                            ' one row at a time instead of with sum, so the loop reads exactly the
                            ' counted rows.
                            Sql3 = "SELECT Quantita FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                            Dim objCommand9 = New OleDbCommand(Sql3, objConnection)
                            Dim objReader9 = objCommand9.ExecuteReader()
                            For t = 0 To righeMOVIMENTI - 1
                                objReader9.Read()
                                sommascarichispostamento = sommascarichispostamento + objReader9(0)
                            Next
                            objReader9.Close()
                        End If
                        Sql3 = "SELECT count(*) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                        Dim objCommand8 = New OleDbCommand(Sql3, objConnection)
                        Dim objReader8 = objCommand8.ExecuteReader()
                        objReader8.Read()
                        righeMOVIMENTI = objReader8(0)
                        objReader8.Close()
                        Dim sommacarichispostamento As Object = 0
                        If righeMOVIMENTI > 0 Then
                            Sql3 = "SELECT Quantita FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                            Dim objCommand11 = New OleDbCommand(Sql3, objConnection)
                            Dim objReader11 = objCommand11.ExecuteReader()
                            For t = 0 To righeMOVIMENTI - 1
                                objReader11.Read()
                                sommacarichispostamento = sommacarichispostamento + objReader11(0)
                            Next
                            objReader11.Close()
                        End If
                        ' Stock = loads + moves in - (unloads + moves out). Example: loads 10,
                        ' moves in 3, unloads 4, moves out 2 give 7, so one row showing 7 is
                        ' added.
                        righeMOVIMENTI = sommacarichi + sommacarichispostamento - (sommascarichi + sommascarichispostamento)
                        MERCEID = objReader4(0)
                        ' Adds the stock even when it is zero or negative, so the label can count
                        ' units that are not listed. Example: stocks 7 and -2 give "5 elementi
                        ' trovati" with one row shown.
                        totalerigetugo = totalerigetugo + righeMOVIMENTI
                        If righeMOVIMENTI > 0 Then
                            DataGridView1.Rows.Add(1)
                            ' The ID and the filter are both applied here. If the article does not
                            ' match the filter, Read finds no row and reading column 12 raises an
                            ' error, which jumps to L0 and ends the fill.
                            Sql3 = "SELECT * FROM Merce WHERE ID=" & MERCEID & " and " & filtroMERCEA1
                            Dim objCommand12 = New OleDbCommand(Sql3, objConnection)
                            objCommand12.Parameters.AddWithValue("@testo", testoRICERCA)
                            Dim objReader12 = objCommand12.ExecuteReader()
                            objReader12.Read()
                            ' In Merce the type is column 12. The other Merce columns sit in
                            ' different positions from Table20: barcode 1, internal code 2, model
                            ' 3, purchase price 4, sale price 9, supplier 17.
                            Dim DESCRIZIONE_MODIFICABILE As String = objReader12(12).ToString()
                            Dim testodiametri1 As String = " Calibro: "
                            Dim testodiametri2 As String = " Ponte: "
                            Dim testodiametri3 As String = " Asta: "
                            If DESCRIZIONE_MODIFICABILE = "LAC" Then
                                testodiametri1 = " Materiale: "
                                testodiametri3 = " R.Base: "
                                testodiametri2 = " Diametro: "
                            End If
                            If DESCRIZIONE_MODIFICABILE = "Lente" Then
                                testodiametri1 = " Trattamento: "
                                testodiametri3 = " Cilindro: "
                                testodiametri2 = " Diametri: "
                            End If
                            Dim descr3 = ""
                            descr3 += " Cod. Barre: " & objReader12(1).ToString() & " - "
                            descr3 += " Cod. Esterno: " & objReader12(8).ToString() & " - "
                            descr3 += " Cod. Interno: " & objReader12(2).ToString() & " - "
                            descr3 += " Modello: " & objReader12(3).ToString() & " - "
                            descr3 += " Linea: " & objReader12(7).ToString() & " - "
                            If DESCRIZIONE_MODIFICABILE <> "SOLUZIONE" Then
                                descr3 += testodiametri1 & objReader12(5).ToString() & " - "
                                descr3 += testodiametri2 & objReader12(10).ToString() & " - "
                                descr3 += testodiametri3 & objReader12(6).ToString() & " - "
                            End If
                            descr3 += " Colore: " & objReader12(11).ToString() & " - "
                            descr3 += " Tipologia: " & objReader12(12).ToString() & " - "
                            If Principale.Text = "Amministratore" Then
                                descr3 += " Prezzo A: " & objReader12(4).ToString() & " - "
                            End If
                            descr3 += " Prezzo V: " & objReader12(9).ToString() & " - "
                            descr3 += " Note: " & objReader12(13).ToString() & objReader12(14).ToString() & objReader12(15).ToString() & objReader12(16).ToString() & " - "
                            descr3 += " Fornitore: " & objReader12(17).ToString() & " - "
                            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = objReader12(0)
                            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = descr3
                            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = righeMOVIMENTI
                            objReader12.Close()
                        End If
                    End If
                Next
                objReader4.Close()
            End If
        Else
            ' Over all warehouses each move subtracts from one warehouse and adds to another, so
            ' moves cancel out and only loads and unloads are summed.
            Sql3 = "SELECT count(*) FROM (SELECT DISTINCT(Merce) FROM Movimenti WHERE DAta<=#" & dataOGGIconv & "#) as T1"
            Dim objCommand3 As New OleDbCommand(Sql3, objConnection)
            Dim objReader3 = objCommand3.ExecuteReader()
            objReader3.Read()
            righeMERCECON = objReader3(0)
            objReader3.Close()
            If righeMERCECON > 0 Then
                Sql3 = "SELECT DISTINCT(Merce) FROM Movimenti WHERE DAta<=#" & dataOGGIconv & "#"
                Dim objCommand4 As New OleDbCommand(Sql3, objConnection)
                Dim objReader4 = objCommand4.ExecuteReader()
                For yyy = 0 To righeMERCECON - 1
                    objReader4.Read()
                    Sql3 = "SELECT count(*) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='CARICO'"
                    Dim objCommand = New OleDbCommand(Sql3, objConnection)
                    Dim objReader = objCommand.ExecuteReader()
                    objReader.Read()
                    righeMOVIMENTI = objReader(0)
                    objReader.Close()
                    Dim sommacarichi As Integer = 0
                    If righeMOVIMENTI > 0 Then
                        Sql3 = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='CARICO'"
                        Dim objCommand5 = New OleDbCommand(Sql3, objConnection)
                        Dim objReader5 = objCommand5.ExecuteReader()
                        objReader5.Read()
                        sommacarichi = objReader5(0)
                        objReader5.Close()
                    End If
                    Sql3 = "SELECT count(*) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='SCARICO'"
                    Dim objCommand2 = New OleDbCommand(Sql3, objConnection)
                    Dim objReader2 = objCommand2.ExecuteReader()
                    objReader2.Read()
                    righeMOVIMENTI = objReader2(0)
                    objReader2.Close()
                    Dim sommascarichi As Integer = 0
                    If righeMOVIMENTI > 0 Then
                        Sql3 = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & objReader4(0) & " and DAta<=#" & dataOGGIconv & "# and Tipologia='SCARICO'"
                        Dim objCommand6 = New OleDbCommand(Sql3, objConnection)
                        Dim objReader6 = objCommand6.ExecuteReader()
                        objReader6.Read()
                        sommascarichi = objReader6(0)
                        objReader6.Close()
                    End If
                    ' Example: loads 12 and unloads 5 give 7 across all warehouses.
                    righeMOVIMENTI = sommacarichi - sommascarichi
                    MERCEID = objReader4(0)
                    totalerigetugo = totalerigetugo + righeMOVIMENTI
                    If righeMOVIMENTI > 0 Then
                        DataGridView1.Rows.Add(1)
                        ' This branch applies no search filter and always uses the Calibro, Ponte
                        ' and Asta labels, whatever the type.
                        Sql3 = "SELECT * FROM Merce WHERE ID=" & MERCEID
                        Dim objCommand12 = New OleDbCommand(Sql3, objConnection)
                        Dim objReader12 = objCommand12.ExecuteReader()
                        objReader12.Read()
                        Dim descr3 As String = ""
                        descr3 += " Cod. Barre: " & objReader12(1).ToString() & " - "
                        descr3 += " Cod. Esterno: " & objReader12(8).ToString() & " - "
                        descr3 += " Cod. Interno: " & objReader12(2).ToString() & " - "
                        descr3 += " Modello: " & objReader12(3).ToString() & " - "
                        descr3 += " Linea: " & objReader12(7).ToString() & " - "
                        descr3 += " Calibro: " & objReader12(5).ToString() & " - "
                        descr3 += " Ponte: " & objReader12(10).ToString() & " - "
                        descr3 += " Asta: " & objReader12(6).ToString() & " - "
                        descr3 += " Colore: " & objReader12(11).ToString() & " - "
                        descr3 += " Tipologia: " & objReader12(12).ToString() & " - "
                        If Principale.Text = "Amministratore" Then
                            descr3 += " Prezzo A: " & objReader12(4).ToString() & " - "
                        End If
                        descr3 += " Prezzo V: " & objReader12(9).ToString() & " - "
                        descr3 += " Note: " & objReader12(13).ToString() & objReader12(14).ToString() & objReader12(15).ToString() & objReader12(16).ToString() & " - "
                        descr3 += " Fornitore: " & objReader12(17).ToString() & " - "
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = objReader12(0)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = descr3
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = righeMOVIMENTI
                        objReader12.Close()
                    End If
                Next
                objReader4.Close()
            End If
        End If
        ' Singular or plural text follows the summed quantity, not the number of grid rows.
        If totalerigetugo > 1 Then
            Label14.Text = totalerigetugo & " elementi trovati"
        ElseIf totalerigetugo = 1 Then
            Label14.Text = totalerigetugo & " elemento trovato"
        Else
            Label14.Text = "Nessun elemento trovato"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim writer As System.IO.StreamWriter
            writer = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            writer.Write(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            writer.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same as ComboBox1: only listed destinations can be chosen, keeping SelectedIndex valid for
    ''' MAGAZZINO2.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        Call checkbottone1()
    End Sub

    ''' <summary>
    ''' Clicking a row's content offers its whole available quantity as the amount to move and
    ''' unlocks the destination and quantity inputs. Moves always act on CurrentRow.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount Then
            TextBox2.Text = DataGridView1.CurrentRow.Cells(1).Value.ToString()
            ComboBox2.Enabled = True
            TextBox2.Enabled = True
            Call checkbottone1()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the typed quantity within the current row's available quantity, then re-checks the
    ''' move button.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        On Error GoTo L0
        Dim quantitadaspostare As Integer
        ' A lone minus sign counts as 0, so typing a negative number does not fail on its first
        ' character. Other non-numeric text raises an error that is shown and logged.
        If TextBox2.Text = "" Or TextBox2.Text = "-" Then
            quantitadaspostare = 0
        Else
            quantitadaspostare = Int(TextBox2.Text)
        End If
        ' The Integer is compared with the cell text, which Visual Basic converts to a number.
        ' Example: available 5, typed 8, and the box is set back to 5. Setting Text raises this
        ' handler again, and then nothing changes.
        If quantitadaspostare > DataGridView1.CurrentRow.Cells(1).Value.ToString() Then
            TextBox2.Text = DataGridView1.CurrentRow.Cells(1).Value.ToString()
            TextBox2.TextAlign = HorizontalAlignment.Right
        End If
        Call checkbottone1()
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim writer As System.IO.StreamWriter
            writer = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            writer.Write(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            writer.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Dates after today are pulled back to today before anything else runs.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Value > Date.Today Then
            DateTimePicker1.Value = Date.Today
        End If
        ' An empty list has no current row, so cambiodata is skipped.
        If DataGridView1.RowCount > 0 Then
            Call cambiodata()
        End If
    End Sub

    ''' <summary>
    ''' Pulls the date back when the current row's article has unloads or moves on or after the
    ''' chosen date. The date becomes the latest such movement before it, or today when there is
    ''' none, and Label5 shows it. With no later movements, Label5 is hidden.
    ''' </summary>
    Private Sub cambiodata()
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql2 As String
        Dim dataOGGI As Object = Date.Today
        ' Same month/day/year literal as in riempilista. The value built from today is replaced by
        ' the picker's date.
        Dim DataMovimenti As String = dataOGGI.Month & "/" & dataOGGI.Day & "/" & dataOGGI.Year
        DataMovimenti = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
        ' The value in column 1 of the current row is read as the Merce ID for this check and for
        ' the movement queries below.
        Sql2 = "SELECT count(*) FROM Merce WHERE ID=" & Int(DataGridView1.CurrentRow.Cells(1).Value.ToString())
        Dim objCommand3 = New OleDbCommand(Sql2, objConnection)
        Dim objReader3 = objCommand3.ExecuteReader()
        objReader3.Read()
        Dim righeMERCE As Integer = objReader3(0)
        objReader3.Close()
        If righeMERCE > 0 Then
            Dim idMERCECAMBIO = Int(DataGridView1.CurrentRow.Cells(1).Value.ToString())
            ' Only SCARICO and SPOSTAMENTO rows matter here. Loads never pull the date back.
            Sql2 = "SELECT count(*) FROM Movimenti WHERE (Merce=" & idMERCECAMBIO & ") and (Data>=#" & DataMovimenti & "#) and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO')"
            Dim objCommand2 = New OleDbCommand(Sql2, objConnection)
            Dim objReader2 = objCommand2.ExecuteReader()
            objReader2.Read()
            righeMERCE = objReader2(0)
            objReader2.Close()
            If righeMERCE > 0 Then
                Sql2 = "SELECT count(*) FROM Movimenti WHERE (Merce=" & idMERCECAMBIO & ") and (Data<#" & DataMovimenti & "#) and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO')"
                Dim objCommand10 = New OleDbCommand(Sql2, objConnection)
                Dim objReader10 = objCommand10.ExecuteReader()
                objReader10.Read()
                Dim eccoilrisultatoECCO = objReader10(0)
                objReader10.Close()
                If eccoilrisultatoECCO > 0 Then
                    ' Sorted newest first, so the first row read is the latest qualifying date
                    ' before the chosen one.
                    Sql2 = "SELECT Data FROM Movimenti WHERE (Merce=" & idMERCECAMBIO & ") and Data<#" & DataMovimenti & "# and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO') ORDER BY Data DESC"
                    Dim objCommand = New OleDbCommand(Sql2, objConnection)
                    Dim objReader = objCommand.ExecuteReader()
                    objReader.Read()
                    Dim prossimadata As Object = objReader(0)
                    objReader.Close()
                    ' Setting Value raises DateTimePicker1_ValueChanged again, which calls this
                    ' method again while the list has rows.
                    DateTimePicker1.Value = prossimadata
                    Label5.Text = "Ultima data valevole " & prossimadata
                    Label5.Visible = True
                Else
                    DateTimePicker1.Value = Date.Today.Date
                    Label5.Text = "Ultima data valevole " & Date.Today.Date
                    Label5.Visible = True
                End If
            Else
                Label5.Visible = False
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim writer As System.IO.StreamWriter
            writer = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            writer.Write(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            writer.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Moves in the current mode: mode 0 only records the movement, mode 1 also rewrites the
    ''' Table20 quantities.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If controlloDUE_ZERO = 0 Then
            Call SPOSTAVECCHIA()
        Else
            Call SPOSTANUOVA()
        End If
    End Sub

    ''' <summary>
    ''' Lowers the source warehouse's Table20 quantity by the amount in TextBox2, then raises the
    ''' destination's by the same amount, copying the source row's fields into it or creating it.
    ''' Finally it records the movement through SpostaLaMerce and resets the form.
    ''' </summary>
    Private Sub SPOSTANUOVA()
        Dim IDMERCECAMBIO As Object = Int(DataGridView1.CurrentRow.Cells(0).Value.ToString())
        ' Commas become dots, and multiplying by 1 turns the text into a number through late
        ' binding.
        Dim VECCHIAquantita As Object = DataGridView1.CurrentRow.Cells(1).Value.ToString().Replace(",", ".") * 1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '-----------------------------------------------------------------
        Dim Sql0 = "UPDATE Table20 SET " & "CampoN1=" & (VECCHIAquantita - CDbl(TextBox2.Text) * 1) & ""
        ' Table20 rows are keyed by CODICE, holding the Merce ID as text, and CampoN2, the
        ' warehouse ID. Example: available 10 and 3 moved store 7 at the source.
        Sql0 += " WHERE CODICE='" & IDMERCECAMBIO & "' AND CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & ""
        Dim objCommand0 = New OleDbCommand(Sql0, objConnection)
        Dim objReader0 = objCommand0.ExecuteScalar()
        '-----------------------------------------------------------------
        '----------------------- TABELLA 20 ----------------------------
        '-----------------------------------------------------------------
        Dim Sql1 As String
        ' Whether the destination warehouse already has a row for this article decides between
        ' UPDATE and INSERT below.
        Sql1 = "SELECT Count(*) FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox2.SelectedIndex) & " AND CODICE='" & IDMERCECAMBIO & "'"
        Dim objCommand3 = New OleDbCommand(Sql1, objConnection)
        Dim objReader3 = objCommand3.ExecuteReader()
        objReader3.Read()
        Dim mercegiainserita As Integer = objReader3(0)
        objReader3.Close()
        ' The source row is read after its quantity was updated. Only its descriptive fields are
        ' copied, not its quantity.
        Sql1 = "SELECT * FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & " AND CODICE='" & IDMERCECAMBIO & "'"
        Dim objCommand2 = New OleDbCommand(Sql1, objConnection)
        ' objReader2 stays open on objConnection until both destination writes are done, because
        ' its columns are copied into them. A connection allows only one open reader at a
        ' time, so the other commands run on objConnectionbis and objConnectionbis2.
        Dim objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        If mercegiainserita > 0 Then
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            Dim Sql11 As String
            Sql11 = "SELECT * FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox2.SelectedIndex) & " AND CODICE='" & IDMERCECAMBIO & "'"
            Dim objCommandbis = New OleDbCommand(Sql11, objConnectionbis)
            Dim objReaderbis = objCommandbis.ExecuteReader()
            objReaderbis.Read()
            If objConnectionbis2.State = ConnectionState.Closed Then
                objConnectionbis2.Open()
            End If
            Sql11 = "UPDATE Table20 SET " & "CODICE=@CODICE,"
            Sql11 += "CampoA1=@CampoA1,CampoA2=@CampoA2,"
            Sql11 += "CampoA3=@CampoA3,CampoA4=@CampoA4,"
            Sql11 += "CampoA5=@CampoA5,CampoA6=@CampoA6,"
            Sql11 += "CampoA7=@CampoA7,CampoA8=@CampoA8,"
            Sql11 += "CampoA9=@CampoA9,CampoA10=@CampoA10,"
            Sql11 += "CampoA11=@CampoA11,"
            Sql11 += "CampoV1=@CampoV1,CampoV2=@CampoV2,"
            Sql11 += "Note1=@Note1,Note2=@Note2,"
            Sql11 += "Note3=@Note3,Note4=@Note4,"
            ' The destination quantity is the moved amount plus its current column 25. Example: 4
            ' already there and 3 moved give 7. CampoN1 is written as a quoted value and CampoN2
            ' keeps the destination ID.
            Sql11 += "CampoN1='" & (CDbl(TextBox2.Text) * 1 + objReaderbis(25)) * 1 & "',CampoN2=" & MAGAZZINO(ComboBox2.SelectedIndex) & ""
            Sql11 += " WHERE CODICE='" & IDMERCECAMBIO & "' AND CampoN2=" & MAGAZZINO(ComboBox2.SelectedIndex) & ""
            Dim objCommand11 = New OleDbCommand(Sql11, objConnectionbis2)
            ' Parameters are bound by position, so each AddWithValue follows the order of the @
            ' names in the SQL text. Source columns 1 to 12, 22, 23 and 35 to 38 fill CODICE,
            ' CampoA1 to CampoA11, CampoV1, CampoV2 and Note1 to Note4.
            objCommand11.Parameters.AddWithValue("@CODICE", objReader2(1).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA1", objReader2(2).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA2", objReader2(3).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA3", objReader2(4).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA4", objReader2(5).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA5", objReader2(6).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA6", objReader2(7).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA7", objReader2(8).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA8", objReader2(9).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA9", objReader2(10).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA10", objReader2(11).ToString())
            objCommand11.Parameters.AddWithValue("@CampoA11", objReader2(12).ToString())
            objCommand11.Parameters.AddWithValue("@CampoV1", objReader2(22).ToString())
            objCommand11.Parameters.AddWithValue("@CampoV2", objReader2(23).ToString())
            objCommand11.Parameters.AddWithValue("@Note1", objReader2(35).ToString())
            objCommand11.Parameters.AddWithValue("@Note2", objReader2(36).ToString())
            objCommand11.Parameters.AddWithValue("@Note3", objReader2(37).ToString())
            objCommand11.Parameters.AddWithValue("@Note4", objReader2(38).ToString())
            Dim boo = objCommand11.ExecuteScalar()
            objReaderbis.Close()
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
            If objConnectionbis2.State = ConnectionState.Open Then
                objConnectionbis2.Close()
            End If
        Else
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            ' A new destination row copies the same source fields and starts with the moved amount
            ' as its quantity.
            Sql1 = "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
            Sql1 += "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
            Sql1 += "CampoV1,CampoV2,"
            Sql1 += "Note1,Note2,Note3,Note4,CampoN1,CampoN2) VALUES ("
            Sql1 += "@CODICE,@CampoA1,@CampoA2,"
            Sql1 += "@CampoA3,@CampoA4,@CampoA5,"
            Sql1 += "@CampoA6,@CampoA7,@CampoA8,"
            Sql1 += "@CampoA9,@CampoA10,@CampoA11,"
            Sql1 += "@CampoV1,@CampoV2,"
            Sql1 += "@Note1,@Note2,"
            Sql1 += "@Note3,@Note4,"
            ' Example: moving 3 to a warehouse without a row creates one with CampoN1 3 and
            ' CampoN2 the destination ID.
            Sql1 += "'" & CDbl(TextBox2.Text) * 1 * 1 & "'," & MAGAZZINO(ComboBox2.SelectedIndex) & ""
            Sql1 += ")"
            Dim objCommand1 = New OleDbCommand(Sql1, objConnectionbis)
            objCommand1.Parameters.AddWithValue("@CODICE", objReader2(1).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA1", objReader2(2).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA2", objReader2(3).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA3", objReader2(4).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA4", objReader2(5).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA5", objReader2(6).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA6", objReader2(7).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA7", objReader2(8).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA8", objReader2(9).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA9", objReader2(10).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA10", objReader2(11).ToString())
            objCommand1.Parameters.AddWithValue("@CampoA11", objReader2(12).ToString())
            objCommand1.Parameters.AddWithValue("@CampoV1", objReader2(22).ToString())
            objCommand1.Parameters.AddWithValue("@CampoV2", objReader2(23).ToString())
            objCommand1.Parameters.AddWithValue("@Note1", objReader2(35).ToString())
            objCommand1.Parameters.AddWithValue("@Note2", objReader2(36).ToString())
            objCommand1.Parameters.AddWithValue("@Note3", objReader2(37).ToString())
            objCommand1.Parameters.AddWithValue("@Note4", objReader2(38).ToString())
            Dim objReader1 = objCommand1.ExecuteScalar()
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------------
        objReader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The Table20 writes are done and objConnection is closed before SpostaLaMerce, which
        ' opens it again for its own inserts.
        Call SpostaLaMerce()
        MsgBox("La merce è stata spostata.", MsgBoxStyle.Information)
        Call resettaForm()
    End Sub

    ''' <summary>
    ''' In mode 0 the stock is derived from Movimenti alone, so adding the movement row is the whole
    ''' move.
    ''' </summary>
    Private Sub SPOSTAVECCHIA()
        Call SpostaLaMerce()
        MsgBox("La merce è stata spostata.", MsgBoxStyle.Information)
        Call resettaForm()
    End Sub

    ''' <summary>
    ''' Reloads the warehouses (and so both ID arrays) and clears the search, quantity and list, so
    ''' the next move starts from a new search.
    ''' </summary>
    Private Sub resettaForm()
        Call riempicombomagazzini()
        ComboBox1.Text = ""
        ComboBox2.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        Call clearlista()
    End Sub

    ''' <summary>
    ''' Writes the move as one Movimenti row and one Operazioni log row. riempilista later subtracts
    ''' this row from Magazzino1 and adds it to Magazzino2.
    ''' </summary>
    Private Sub SpostaLaMerce()
        On Error GoTo L0
        '--------------------------------------------------------------------------
        '------------------------- CARICO DELLA MERCE -----------------------------
        '--------------------------------------------------------------------------

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ID As Integer = Int(DataGridView1.CurrentRow.Cells(0).Value.ToString())
        Dim DataMovimento As Date = Date.Today.Date
        DataMovimento = DateTimePicker1.Value.Date
        ' The date is the picker's date, not today, so a move can be backdated up to the limit
        ' cambiodata sets.
        Dim Sql As String = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES(?,?,'SPOSTAMENTO',?,?,?)"
        Dim objCommand = New OleDbCommand(Sql, objConnection)
        objCommand.Parameters.AddWithValue("@Merce", ID)
        objCommand.Parameters.AddWithValue("@Data", DataMovimento)
        objCommand.Parameters.AddWithValue("@Quantita", CDbl(TextBox2.Text))
        objCommand.Parameters.AddWithValue("@Magazzino1", MAGAZZINO(ComboBox1.SelectedIndex))
        ' Source and destination IDs come from the arrays at the combos' indexes. The parameters
        ' follow the order of the four placeholders.
        objCommand.Parameters.AddWithValue("@Magazzino2", MAGAZZINO2(ComboBox2.SelectedIndex))
        Dim objReader = objCommand.ExecuteScalar()

        '--------------------------------------------------------------------------
        '------------------------- REGISTRA OPERAZIONI ----------------------------
        '--------------------------------------------------------------------------

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim NOMEUTENTEOPERATORE = Principale.TextBox6.Text
        ' Ora holds an unpadded time. Example: 9:05 is written as 9:5.
        Dim Sql2 As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)"
        Dim objCommand2 = New OleDbCommand(Sql2, objConnection)
        ' The date is stored as its culture-formatted text.
        objCommand2.Parameters.AddWithValue("@Data", CStr(Now.Date))
        objCommand2.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        ' The log text records the search text, quantity, date and both warehouse names as shown
        ' in the form.
        objCommand2.Parameters.AddWithValue("@testo", "Movimento SPOSTAMENTO merce: " & TextBox1.Text & "  Q.tà " & TextBox2.Text & "  Data " & DateTimePicker1.Value & " Magazzino: " & ComboBox1.Text & " a Magazzino: " & ComboBox2.Text)
        objCommand2.Parameters.AddWithValue("@utente", NOMEUTENTEOPERATORE)
        Dim objReader2 = objCommand2.ExecuteScalar()
        '--------------------------------------------------------------------------

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Errors are shown and logged here and not passed on, so SPOSTANUOVA and SPOSTAVECCHIA go on to
' their message and reset either way.
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim writer As System.IO.StreamWriter
            writer = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            writer.Write(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            writer.Close()
        Else
        End If
        '---------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' The warehouses and the mode are loaded at Shown, since Load does nothing.
    ''' riempicombomagazzini may close the form before the mode check.
    ''' </summary>
    Private Sub SpostaMerce_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call riempicombomagazzini()
        ' In mode 0 only the unfiltered option stays usable: the filter buttons and the search
        ' text are disabled.
        Call controllo2_0()

        If controlloDUE_ZERO = 1 Then
            RadioButton2.Enabled = True
            RadioButton3.Enabled = True
            RadioButton4.Enabled = True
            TextBox1.Enabled = True
        Else
            RadioButton2.Enabled = False
            RadioButton3.Enabled = False
            RadioButton4.Enabled = False
            TextBox1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets controlloDUE_ZERO from Table19. Exactly one row with CODICE '2.0' gives 1, while none
    ''' or several give 0.
    ''' </summary>
    Private Sub controllo2_0()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"
        Dim objCommand99 = New OleDbCommand(Sql, objConnection)
        Dim objReader99 = objCommand99.ExecuteReader()
        objReader99.Read()
        Dim CONTROLLO_teLMbianco As Object = objReader99(0)
        objReader99.Close()
        If CONTROLLO_teLMbianco = 1 Then
            controlloDUE_ZERO = 1
        Else
            controlloDUE_ZERO = 0
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

End Class
