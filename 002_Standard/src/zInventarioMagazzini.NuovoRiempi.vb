' Fills the inventory grid for one warehouse or for all of them, reading product rows from Table20
' over MySQL and showing a per-row quantity, a count summary and a retroactive-date warning.
' Button1_Click picks the path: NUOVORIEMPI for a current-date stock view, otherwise riempilista
' after the user confirms. For "Tutti", NUOVORIEMPI first collects the distinct codes and then,
' for each code, reads its first row on objConnection2 while a second connection computes the
' summed quantity. For a single warehouse it runs one filtered query on objConnection. Both paths
' end by totalling grid column 1 into Label15, and any runtime error is logged to Error.log.
Imports MySql.Data.MySqlClient

Partial Public Class zInventarioMagazzini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection strings are built from Principale's text boxes when this form instance is
    ''' constructed, so later edits to those boxes do not reach these connections.
    ''' </summary>
    Private objConnection2 As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private objConnection3 As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Button1_Click reads this flag: only the value 1 enables the NUOVORIEMPI path, and any other
    ''' value always goes to riempilista.
    ''' </summary>
    Private controlloDUE_ZERO As Integer
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox


    ''' <summary>
    ''' The fast NUOVORIEMPI path needs all three: the flag set to 1, the picker on today's date and
    ''' CheckBox15 unchecked. If the date is past or CheckBox15 is ticked, the user is asked to
    ''' confirm a slow retroactive inventory, and answering No leaves the grid untouched.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If controlloDUE_ZERO = 1 Then
            If DateTimePicker1.Value.Date = DateTime.Today.Date And CheckBox15.Checked = False Then
                clearlista()
                NUOVORIEMPI()
            ElseIf MsgBox("ATTENZIONE!!!" & vbCr & "Si è selezionato un inventario retroattivo." & vbCr & "L'operazione potrebbe richiedere molto tempo." & vbCr & vbCr & "Proseguire?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                clearlista()
                riempilista()
            End If
        Else
            clearlista()
            riempilista()
        End If

    End Sub

    ''' <summary>
    ''' Clears the grid, then fills it either per distinct code across all warehouses or from one
    ''' warehouse's rows. CheckBox17 limits results to quantities below NumericUpDown1, CheckBox18
    ''' drops zero quantities, and CheckBox16 with a radio button filters on TextBox14.
    ''' </summary>
    Private Sub NUOVORIEMPI()
        On Error GoTo Error_Esec
        ' Holds the distinct codes read on objConnection so they survive after that reader is
        ' closed. An index above 500000 raises an error, which ends up at Error_Esec.
        Dim vettoreCODICE(500000) As Object
        Dim Contarecord As Integer
        Dim tmpString As String
        Dim tmpString2 As String
        Dim tmpOR As String = ""
        Dim tmpOR2 As String = ""
        tmpString = ""
        tmpString2 = ""

        DataGridView1.Rows.Clear()

        'limite inferiore a
        If CheckBox17.Checked Then
            tmpOR = " WHERE SUM(CampoN1)<" & NumericUpDown1.Value & " "
            tmpOR2 = " AND CampoN1<" & NumericUpDown1.Value & " "
        Else
            tmpOR = ""
            tmpOR2 = ""
        End If

        'condizione di ricerca
        If CheckBox16.Checked Then
            If RadioButton4.Checked Then
                tmpString = " AND CampoA10 LIKE @testo "
                tmpString2 = " WHERE "
            End If
            If RadioButton5.Checked Then
                tmpString = " AND CampoA3 LIKE @testo "
            End If
            If RadioButton6.Checked Then
                tmpString = " AND CampoA6 LIKE @testo "
            End If
        Else
            tmpString2 = ""
        End If

        ' Closing first ensures the connection is reopened in a fresh state before the count query
        ' runs.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCmd As MySqlCommand
        Dim objDR As MySqlDataReader
        Dim strSQL As String

        'controllo che in magazzino ci sia merce
        If ComboBox1.Text = "Tutti" Then
            strSQL = "SELECT Count(*) FROM (SELECT distinct(CODICE) FROM Table20) as T1"
            objCmd = New MySqlCommand(strSQL, objConnection)
            objDR = objCmd.ExecuteReader
            objDR.Read()
            Contarecord = objDR(0)
            objDR.Close()

            If Contarecord > 0 Then

                strSQL = "SELECT distinct(CODICE) FROM Table20"
                objCmd = New MySqlCommand(strSQL, objConnection)
                objDR = objCmd.ExecuteReader

                ' Reads exactly Contarecord rows. This relies on the count query and this query
                ' returning the same number of distinct codes.
                For i As Integer = 0 To Contarecord - 1
                    objDR.Read()
                    vettoreCODICE(i) = objDR(0)
                Next
                objDR.Close()

                'adesso apro tutto il record x ogni codice lavorando sulla connessione due
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If

                ' Each code gets its own reader on objConnection2. Only the first row for the code
                ' is read, and it supplies every descriptive column.
                For i As Integer = 0 To Contarecord - 1
                    strSQL = "SELECT * FROM Table20 WHERE CODICE=@codice"
                    objCmd = New MySqlCommand(strSQL, objConnection2)
                    objCmd.Parameters.AddWithValue("@codice", vettoreCODICE(i))
                    objDR = objCmd.ExecuteReader
                    objDR.Read()

                    ' A second connection is needed because objDR is still open on objConnection2,
                    ' and a MySqlConnection cannot run another command while one of its readers is
                    ' open. This connection is opened and closed once per code.
                    If objConnectionbis.State = ConnectionState.Open Then
                        objConnectionbis.Close()
                    End If
                    If objConnectionbis.State = ConnectionState.Closed Then
                        objConnectionbis.Open()
                    End If

                    'la sum del campo n1
                    strSQL = "SELECT sum(CampoN1) FROM Table20 WHERE CODICE=@codice"

                    Dim objCmdBIS As MySqlCommand
                    Dim objDRbis As MySqlDataReader


                    objCmdBIS = New MySqlCommand(strSQL, objConnectionbis)
                    objCmdBIS.Parameters.AddWithValue("@codice", vettoreCODICE(i))
                    objDRbis = objCmdBIS.ExecuteReader
                    objDRbis.Read()

                    ' Runs the filters in code rather than in SQL, using the summed quantity.
                    ' Example: CheckBox17 ticked with a limit of 5 and CheckBox18 ticked: a sum of
                    ' 3 passes, while 7 and 0 are skipped. For the text filter, RadioButton6
                    ' matches column 7, RadioButton5 column 4 and RadioButton4 column 11, all
                    ' case-insensitive substring matches.
                    If ((CheckBox17.Checked = False Or (objDRbis(0) < NumericUpDown1.Value And CheckBox17.Checked = True)) And (CheckBox18.Checked = False Or (objDRbis(0) <> 0 And CheckBox18.Checked = True))) AndAlso (CheckBox16.Checked = False Or (RadioButton6.Checked = True And objDR(7).ToString.ToUpper.Contains(TextBox14.Text.ToUpper)) Or (RadioButton5.Checked = True And objDR(4).ToString.ToUpper.Contains(TextBox14.Text.ToUpper)) Or (RadioButton4.Checked = True And objDR(11).ToString.ToUpper.Contains(TextBox14.Text.ToUpper))) Then

                        ' Quantity comes from the per-code sum over every row of that code. All
                        ' other cells come from the code's first row. The lot cell joins columns
                        ' 35 to 38 with no separator.
                        DataGridView1.Rows.Add(1)
                        'codice
                        DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = objDR(0)
                        'qt
                        DataGridView1.Item(1, DataGridView1.RowCount - 1).Value = objDRbis(0)

                        'produttore
                        DataGridView1.Item(2, DataGridView1.RowCount - 1).Value = objDR(2)
                        DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = objDR(3)
                        'marca posiz 4
                        DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = objDR(4)

                        'area_categ
                        DataGridView1.Item(5, DataGridView1.RowCount - 1).Value = objDR(22)

                        'fornitore
                        DataGridView1.Item(6, DataGridView1.RowCount - 1).Value = objDR(5)
                        DataGridView1.Item(7, DataGridView1.RowCount - 1).Value = objDR(6)
                        'serie posiz 7
                        DataGridView1.Item(8, DataGridView1.RowCount - 1).Value = objDR(7)
                        'descriz
                        DataGridView1.Item(9, DataGridView1.RowCount - 1).Value = objDR(8)
                        'categoria
                        DataGridView1.Item(10, DataGridView1.RowCount - 1).Value = objDR(23)
                        'settore
                        DataGridView1.Item(11, DataGridView1.RowCount - 1).Value = objDR(9)
                        'prezzo posiz 10
                        DataGridView1.Item(12, DataGridView1.RowCount - 1).Value = objDR(10)
                        'modello posiz 11
                        DataGridView1.Item(13, DataGridView1.RowCount - 1).Value = objDR(11)
                        'lotto
                        DataGridView1.Item(14, DataGridView1.RowCount - 1).Value = objDR(35) & objDR(36) & objDR(37) & objDR(38)
                        'scadenza
                        DataGridView1.Item(15, DataGridView1.RowCount - 1).Value = objDR(12)

                    End If

                    ' Both readers must be closed before the next iteration, or the next
                    ' ExecuteReader on objConnection2 fails.
                    objDR.Close()
                    objDRbis.Close()

                    If objConnectionbis.State = ConnectionState.Open Then
                        objConnectionbis.Close()
                    End If

                Next

                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

                ' Codes existed but none passed the filters, so the message is shown after the
                ' loop.
                If DataGridView1.RowCount = 0 Then
                    MsgBox("Nessuna merce in magazzino.", MsgBoxStyle.Information)
                End If

            Else
                MsgBox("Nessuna merce in magazzino.", MsgBoxStyle.Information)
            End If

        Else

            If CheckBox18.Checked Then
                ' The warehouse filter uses MAGAZZINO at the combo box's selected index.
                ' CheckBox17 and CheckBox16 enter the query through tmpOR2 and tmpString, and
                ' CheckBox18 adds CampoN1>0.
                strSQL = "SELECT Count(*) FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & tmpOR2 & tmpString & " AND CampoN1>0"
            Else
                strSQL = "SELECT Count(*) FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & tmpOR2 & tmpString
            End If

            objCmd = New MySqlCommand(strSQL, objConnection)
            ' "%text%" makes the LIKE match TextBox14 anywhere in the chosen column. The value is
            ' bound even when tmpString adds no @testo to the query.
            objCmd.Parameters.AddWithValue("@testo", "%" & TextBox14.Text & "%")
            objDR = objCmd.ExecuteReader
            objDR.Read()
            Contarecord = objDR(0)
            objDR.Close()

            If Contarecord > 0 Then
                If CheckBox18.Checked Then
                    ' Must repeat the exact WHERE clause of the count query, because the loop
                    ' below reads exactly Contarecord rows.
                    strSQL = "SELECT * FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & tmpOR2 & tmpString & " AND CampoN1>0"
                Else
                    strSQL = "SELECT * FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & tmpOR2 & tmpString
                End If

                Dim objCmd3 As MySqlCommand
                Dim objDR3 As MySqlDataReader

                objCmd3 = New MySqlCommand(strSQL, objConnection)
                objCmd3.Parameters.AddWithValue("@testo", "%" & TextBox14.Text & "%")
                objDR3 = objCmd3.ExecuteReader
                ' Rows(i) always points at the row just added, because the grid was emptied at the
                ' start of the method.
                For i = 0 To Contarecord - 1
                    objDR3.Read()

                    DataGridView1.Rows.Add(1)
                    DataGridView1.Rows(i).Cells(0).Value = objDR3(0)
                    'quantità
                    DataGridView1.Rows(i).Cells(1).Value = objDR3(25)
                    'produttore
                    DataGridView1.Rows(i).Cells(2).Value = objDR3(2)
                    DataGridView1.Rows(i).Cells(3).Value = objDR3(3)
                    DataGridView1.Rows(i).Cells(4).Value = objDR3(4)
                    'area_categ
                    DataGridView1.Rows(i).Cells(5).Value = objDR3(22)

                    'fornitore
                    DataGridView1.Rows(i).Cells(6).Value = objDR3(5)
                    DataGridView1.Rows(i).Cells(7).Value = objDR3(6)
                    'serie posiz 7
                    DataGridView1.Rows(i).Cells(8).Value = objDR3(7)
                    'descriz
                    DataGridView1.Rows(i).Cells(9).Value = objDR3(8)
                    'categoria
                    DataGridView1.Rows(i).Cells(10).Value = objDR3(23)
                    'settore
                    DataGridView1.Rows(i).Cells(11).Value = objDR3(9)
                    'prezzo posiz 10
                    DataGridView1.Rows(i).Cells(12).Value = objDR3(10)
                    'modello posiz
                    DataGridView1.Rows(i).Cells(13).Value = objDR3(11)
                    'lotto
                    DataGridView1.Rows(i).Cells(14).Value = objDR3(35) & objDR3(36) & objDR3(37) & objDR3(38)
                    'scadenza
                    DataGridView1.Rows(i).Cells(15).Value = objDR3(12)
                Next

                objDR3.Close()

            Else
                MsgBox("Nessuna merce in magazzino.", MsgBoxStyle.Information)
            End If
        End If
        ' Closing objConnection here covers both paths. The code-by-code path already closed
        ' objConnection2 itself.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'Conteggio totale elementi in giacenza
        Dim totale As Integer = 0
        ' Adds the quantity cell of every displayed row. For example, rows holding 4, 0 and 6 give
        ' 10.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            totale += DataGridView1.Rows(i).Cells(1).Value
        Next

        ' The wording depends on Contarecord, not on the rows shown. In the "Tutti" path it counts
        ' distinct codes before filtering, so 10 codes with 2 shown still uses the plural text.
        If Contarecord > 1 Then
            Label15.Text = totale & " elementi trovati - Divisi in " & DataGridView1.Rows.Count & " tipologie"
        ElseIf Contarecord = 1 Then
            Label15.Text = DataGridView1.Rows.Count & " elemento trovato"
        Else
            Label15.Text = "Nessun elemento trovato"
        End If

Error_Esec:
        ' A normal run also reaches this label, with Err.Number at 0, and simply exits. On error,
        ' the message box appears and a line with day/month/year, hour:minute, number, line and
        ' description is appended to Error.log beside the executable.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            Dim PATH As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(PATH, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Empties the grid and then calls controllocheck. Button1_Click calls it before either filling
    ''' routine.
    ''' </summary>
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
        controllocheck()
    End Sub

End Class
