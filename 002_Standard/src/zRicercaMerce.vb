' Searches goods records on a MySQL server by barcode, internal code or description, and shows the
' first match in the form's text boxes along with a per-warehouse stock balance in a grid. Each
' query routine opens the shared connection if it is closed and closes it when it finishes. Typing
' in the code or description box refills the matching combo box. Choosing a combo entry copies it
' back into that box, picks the matching radio button and runs the search. The search stores the
' goods ID in IDMerce before riempilista uses it to total stock movements. Typing in the barcode
' box checks the EAN-13 or UPC check digit and enables a button that opens a barcode printing
' form.
Imports MySql.Data.MySqlClient
Public Class zRicercaMerce

    ''' <summary>
    ''' All three connection strings are built from Principale's text boxes when this form instance
    ''' is created, so later edits there do not reach an instance that already exists.
    ''' </summary>
    Private objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Private objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Same settings as objConnection. riempilista keeps a reader open on this connection over the
    ''' warehouse list while it runs its per-warehouse queries on objConnection, since a MySQL
    ''' connection allows only one open reader at a time.
    ''' </summary>
    Private objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Expected length of an EAN-13 code; TextBox1_TextChanged compares the barcode length against
    ''' it.
    ''' </summary>
    Private LUNGHEZZA As Integer = 13
    Private MAGAZZINO(50000) As Integer
    Private chiudi As Integer = 0
    ''' <summary>
    ''' Primary key (column 0) of the goods row last shown by riempicampidamerce; riempilista and
    ''' the Materiale lookup filter on it, so it must be set before either runs.
    ''' </summary>
    Private IDMerce As Integer
    Private VARX As Integer = 0
    ''' <summary>
    ''' Set to 1 by controllo2_0 only when Table19 holds exactly one row with CODICE '2.0',
    ''' otherwise 0.
    ''' </summary>
    Private controlloDUE_ZERO As Integer = 0

    Private Sub zRicercaMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RadioButton1.Checked = True
        ' With empty search boxes the LIKE '%…%' filters match every non-null value, so both combo
        ' boxes start with the full lists of codes and descriptions.
        riempicombo()
        riempicombo2()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' A non-digit character in a 12- or 13-character entry makes the check functions return 0.
        ' Any other error jumps to L0, so the radio button and search button updates below are skipped.
        On Error GoTo L0

        ' The two If blocks must be read together, because each would otherwise overwrite the
        ' other's result. For a valid 12-digit UPC the first block sets "Stampa UPC", and the
        ' second block changes nothing because its ElseIf is false. A valid 13-digit EAN works the
        ' same way with the roles swapped. Any other text ends up as "No Cod Bar". VB's And and Or
        ' evaluate both sides, so both check functions always run, and each returns 0 for the
        ' wrong length.
        If TextBox1.Text.Length = 12 And controllaseUPC() = 1 Then
            Button3.Text = "Stampa UPC"
            Button3.Enabled = True
        ElseIf TextBox1.Text.Length <> LUNGHEZZA Or controllaseEAN() <> 1 Then
            Button3.Text = "No Cod Bar"
            Button3.Enabled = False
        End If

        If TextBox1.Text.Length = LUNGHEZZA And controllaseEAN() = 1 Then
            Button3.Text = "Stampa EAN-13"
            Button3.Enabled = True
        ElseIf TextBox1.Text.Length <> 12 Or controllaseUPC() <> 1 Then
            Button3.Text = "No Cod Bar"
            Button3.Enabled = False
        End If

        ' Any edit of the barcode switches the search mode to barcode, then re-evaluates whether
        ' the search button may be enabled.
        RadioButton1.Checked = True
        controllobottone1()

L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr((DateTime.Now.Hour)) + ":" + CStr((DateTime.Now.Minute)) + " - Error Number: " + CStr((Err.Number)) + " Line:" + CStr((Err.Erl)) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'Gestione o lasciata in bianco in timer se in moduli contestuali
        End If

    End Sub
    ''' <summary>
    ''' Returns 1 when TextBox1 holds 12 digits whose last digit matches the UPC check digit,
    ''' otherwise 0; the result is returned untyped, as an Object.
    ''' </summary>
    Public Function controllaseUPC()
        Const N As Integer = 12
        ' COD is used 1-based: COD(1) to COD(12) hold the digits and index 0 stays unused.
        Dim COD(N) As Integer
        Dim i As Integer
        Dim S As Integer
        Dim V As Integer
        Dim A As Integer
        Dim B As Integer
        Dim VERIF As Integer

        If TextBox1.Text.Length = 12 Then
            For i = 1 To N
                ' A non-digit at any position ends the check with 0 before any arithmetic is done.
                If TextBox1.Text.Chars(i - 1) < "0"c Or TextBox1.Text.Chars(i - 1) > "9"c Then Return 0
                COD(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next
            ' Odd positions 1 to 11 are weighted 3 and even positions 2 to 10 are weighted 1. For
            ' 036000291452: A = 0+6+0+2+1+5 = 14, B = 3+0+0+9+4 = 16, S = 3·14+16 = 58.
            A = COD(1) + COD(3) + COD(5) + COD(7) + COD(9) + COD(11)
            B = COD(2) + COD(4) + COD(6) + COD(8) + COD(10)
            S = 3 * A + B

            ' Finds the smallest i that brings S up to a multiple of 10, which is the check digit.
            ' For S = 58 the loop stops at i = 2 (58+2 = 60), which equals the last digit 2, so
            ' the code is accepted. A match is always found by i = 9.
            For i = 0 To 10
                Math.DivRem((S + i), 10, V)
                If V = 0 Then
                    VERIF = i
                    Exit For
                End If
            Next

            If VERIF = COD(12) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Returns 1 when TextBox1 holds 13 digits whose last digit matches the EAN-13 check digit,
    ''' otherwise 0.
    ''' </summary>
    Public Function controllaseEAN()
        Const N As Integer = 13
        Dim COD(N) As Integer
        Dim i As Integer
        Dim S As Integer
        Dim V As Integer
        Dim A As Integer
        Dim B As Integer
        Dim VERIF As Integer

        If TextBox1.Text.Length = 13 Then
            For i = 1 To N
                If TextBox1.Text.Chars(i - 1) < "0"c Or TextBox1.Text.Chars(i - 1) > "9"c Then Return 0
                COD(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next
            ' Here the even positions 2 to 12 carry weight 3. For 4006381333931: A = 4+0+3+1+3+9 =
            ' 20, B = 0+6+8+3+3+3 = 23, S = 3·23+20 = 89, so the check digit is 1 (89+1 = 90),
            ' which matches COD(13).
            A = COD(1) + COD(3) + COD(5) + COD(7) + COD(9) + COD(11)
            B = COD(2) + COD(4) + COD(6) + COD(8) + COD(10) + COD(12)
            S = 3 * B + A

            For i = 0 To 10
                Math.DivRem((S + i), 10, V)
                If V = 0 Then
                    VERIF = i
                    Exit For
                End If
            Next

            If VERIF = COD(13) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Enables the search button only when the text box for the currently selected mode (barcode,
    ''' internal code or description) is not empty.
    ''' </summary>
    Private Sub controllobottone1()
        If ((TextBox1.Text <> "" And RadioButton1.Checked) Or (TextBox2.Text <> "" And RadioButton2.Checked) Or (TextBox14.Text <> "" And RadioButton3.Checked)) Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        controllobottone1()
    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        controllobottone1()
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        controllobottone1()
    End Sub
    ''' <summary>
    ''' Runs the search for the mode chosen by the radio buttons, fills the detail boxes from the
    ''' first matching Merce row, then rebuilds the stock grid through riempilista.
    ''' </summary>
    Private Sub riempicampidamerce()

        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim CODBAR As Object = TextBox1.Text
        Dim CODINT As Object = TextBox2.Text
        Dim DESCRIZIONE As Object = TextBox14.Text
        Dim CERCA As Object
        Dim AVANZA_MERCE As String
        Dim NUM_MERCE As Integer
        Dim mySQL As String
        Dim myCommand As MySqlCommand
        Dim myReader As MySqlDataReader

        ' Every mode is a substring match with the typed text bound as the @CERCA parameter.
        ' Typing 12 in code mode therefore also matches codes such as A123.
        If RadioButton1.Checked Then
            AVANZA_MERCE = "CODBAR LIKE CONCAT('%', @CERCA, '%')"
            CERCA = CODBAR
        ElseIf RadioButton2.Checked Then
            AVANZA_MERCE = "CODINT LIKE CONCAT('%', @CERCA, '%')"
            CERCA = CODINT
        Else
            AVANZA_MERCE = "Campo1 LIKE CONCAT('%', @CERCA, '%')"
            CERCA = DESCRIZIONE
        End If
        ' The count is read first so the detail query only runs when at least one row exists.
        mySQL = "SELECT count(*) FROM Merce WHERE " + AVANZA_MERCE
        myCommand = New MySqlCommand(mySQL, objConnection)
        myCommand.Parameters.AddWithValue("@CERCA", CERCA)
        myReader = myCommand.ExecuteReader()
        myReader.Read()
        NUM_MERCE = myReader.Item(0)
        myReader.Close()
        If NUM_MERCE > 0 Then
            mySQL = "SELECT * FROM Merce WHERE " + AVANZA_MERCE
            Dim MyCommand2 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            MyCommand2.Parameters.AddWithValue("@CERCA", CERCA)
            Dim MyReader2 As MySqlDataReader = MyCommand2.ExecuteReader()
            ' Only the first row the server returns is shown, even when several rows match.
            MyReader2.Read()
            ' Column 0 becomes IDMerce. Columns 3 to 12 go to TextBox3 to TextBox12, columns 1 and
            ' 2 go to TextBox15 and TextBox16, and column 17 goes to TextBox13.
            IDMerce = MyReader2.Item(0)
            TextBox3.Text = MyReader2.Item(3).ToString
            TextBox4.Text = MyReader2.Item(4).ToString
            TextBox5.Text = MyReader2.Item(5).ToString
            TextBox6.Text = MyReader2.Item(6).ToString
            TextBox7.Text = MyReader2.Item(7).ToString
            TextBox8.Text = MyReader2.Item(8).ToString
            TextBox9.Text = MyReader2.Item(9).ToString
            TextBox10.Text = MyReader2.Item(10).ToString
            TextBox11.Text = MyReader2.Item(11).ToString
            TextBox12.Text = MyReader2.Item(12).ToString
            ' Columns 13 to 16 are joined with no separator into one box.
            TextBox26.Text = MyReader2.Item(13).ToString & MyReader2.Item(14).ToString & MyReader2.Item(15).ToString & MyReader2.Item(16).ToString
            TextBox13.Text = MyReader2.Item(17).ToString
            TextBox15.Text = MyReader2.Item(1).ToString
            TextBox16.Text = MyReader2.Item(2).ToString
            MyReader2.Close()

            ' The ID comes from the database rather than from user text, so it is concatenated
            ' straight into the SQL.
            mySQL = "SELECT count(*) FROM Materiale WHERE Merce=" & CStr(IDMerce)
            Dim MyCommand3 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            Dim MyReader3 As MySqlDataReader = MyCommand3.ExecuteReader()
            MyReader3.Read()
            Dim CONTA_MATERIALE = MyReader3.Item(0)
            MyReader3.Close()
            ' TextBox17 is only written when a Materiale row exists for this goods ID.
            If CONTA_MATERIALE > 0 Then
                mySQL = "SELECT ivaconsigliata FROM Materiale WHERE Merce=" & CStr(IDMerce)
                Dim MyCommand4 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
                Dim MyReader4 As MySqlDataReader = MyCommand4.ExecuteReader()
                MyReader4.Read()
                TextBox17.Text = MyReader4.Item(0).ToString
                MyReader4.Close()
            End If

            ' riempilista closes objConnection itself, so the close check after the If finds it
            ' already closed on this path.
            riempilista()
        Else
            ' When TextBox1 held text, clearing it raises TextBox1_TextChanged, which switches the
            ' mode back to barcode and disables the search button because the box is now empty.
            cancellatutto()
            TextBox1.Text = ""
            TextBox13.Text = ""
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' L0 is reached on success too; only a nonzero Err.Number shows the message and appends a dated
' line to Error.log in the program folder.
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr((DateTime.Now.Hour)) + ":" + CStr((DateTime.Now.Minute)) + " - Error Number: " + CStr((Err.Number)) + " Line:" + CStr((Err.Erl)) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'Gestione o lasciata in bianco in timer se in moduli contestuali
        End If

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        riempicampidamerce()
    End Sub
    ''' <summary>
    ''' Empties the grid and the main detail boxes. TextBox13 to TextBox17 and the barcode box are
    ''' left as they are.
    ''' </summary>
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox26.Text = ""
    End Sub
    ''' <summary>
    ''' Fills one grid row per warehouse with the balance of the current goods (IDMerce) from
    ''' movements dated up to today. Cell 0 gets the warehouse ID, cell 1 the balance, and cell 2
    ''' columns 1 to 8 of the warehouse row.
    ''' </summary>
    Private Sub riempilista()

        On Error GoTo L0

        DataGridView1.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim mySQL As String
        Dim myCommand1 As MySqlCommand
        Dim myCommand1bis As MySqlCommand
        Dim data As Date = Today
        Dim oggi As String = data.Month & "/" & data.Day & "/" & data.Year
        ' The date string passed into every movement query comes from Principale.DataMySql; the
        ' value built on the line above is replaced.
        oggi = Principale.DataMySql(data, "D")
        Dim myReader1 As MySqlDataReader
        Dim myReader1bis As MySqlDataReader
        Dim CONTA_MAGAZZINO As Integer
        Dim CONTA_MAGAZZINObis As Integer
        Dim MAGAZZINO As Integer
        mySQL = "SELECT count(*) FROM Magazzino WHERE 1"
        myCommand1 = New MySqlCommand(mySQL, objConnection)
        myReader1 = myCommand1.ExecuteReader()
        myReader1.Read()
        CONTA_MAGAZZINObis = myReader1.Item(0)
        myReader1.Close()
        mySQL = "SELECT * FROM Magazzino WHERE 1"
        myCommand1bis = New MySqlCommand(mySQL, objConnectionbis)
        myReader1bis = myCommand1bis.ExecuteReader()
        ' Warehouse rows are counted on objConnection and then read on objConnectionbis, one Read
        ' per loop pass. The loop therefore expects the second query to return as many rows as
        ' were counted.
        For CONTA_MAGAZZINO = 0 To (CONTA_MAGAZZINObis - 1)
            myReader1bis.Read()
            MAGAZZINO = myReader1bis.Item(0)
            mySQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & CStr(IDMerce) & " and DAta<='" & oggi & "' and Tipologia='CARICO' and Magazzino2=" & CStr(MAGAZZINO)
            Dim myCommand2 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            Dim myReader2 As MySqlDataReader = myCommand2.ExecuteReader()
            myReader2.Read()
            Dim CONTA_MOV_CARICO As Integer = myReader2.Item(0)
            myReader2.Close()
            Dim IMPORTO_MOV_CARICO As Double = 0
            Dim myCommand2bis As MySqlCommand
            Dim myReader2bis As MySqlDataReader
            ' Each SUM runs only after its count is positive, because SUM over no rows gives NULL,
            ' which cannot be assigned to a Double; the total then stays 0.
            If CONTA_MOV_CARICO > 0 Then
                ' Loads (CARICO) and unloads (SCARICO) are both matched on Magazzino2, the
                ' warehouse being filled.
                mySQL = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & CStr(IDMerce) & " and DAta<='" & oggi & "' and Tipologia='CARICO' and Magazzino2=" & CStr(MAGAZZINO)
                myCommand2bis = New MySqlCommand(mySQL, objConnection)
                myReader2bis = myCommand2bis.ExecuteReader()
                myReader2bis.Read()
                IMPORTO_MOV_CARICO = myReader2bis.Item(0)
                myReader2bis.Close()
            End If
            mySQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & CStr(IDMerce) & " and DAta<='" & oggi & "' and Tipologia='SCARICO' and Magazzino2=" & CStr(MAGAZZINO)
            Dim myCommand3 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            Dim myReader3 As MySqlDataReader = myCommand3.ExecuteReader()
            myReader3.Read()
            Dim CONTA_MOV_SCARICO As Integer = myReader3.Item(0)
            myReader3.Close()
            Dim IMPORTO_MOV_SCARICO As Double = 0
            If CONTA_MOV_SCARICO > 0 Then
                mySQL = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & CStr(IDMerce) & " and DAta<='" & oggi & "' and Tipologia='SCARICO' and Magazzino2=" & CStr(MAGAZZINO)
                Dim myCommand3bis As MySqlCommand = New MySqlCommand(mySQL, objConnection)
                Dim myReader3bis As MySqlDataReader = myCommand3bis.ExecuteReader()
                myReader3bis.Read()
                IMPORTO_MOV_SCARICO = myReader3bis.Item(0)
                myReader3bis.Close()
            End If
            ' A transfer (SPOSTAMENTO) leaving this warehouse is matched on Magazzino1, the
            ' source. Its quantities are added up row by row below.
            mySQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & CStr(IDMerce) & " and DAta<='" & oggi & "' and Tipologia='SPOSTAMENTO' and Magazzino1=" & CStr(MAGAZZINO)
            Dim myCommand4 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            Dim myReader4 As MySqlDataReader = myCommand4.ExecuteReader()
            myReader4.Read()
            Dim CONTA_MOV_SPOS_MENO As Integer = myReader4.Item(0)
            myReader4.Close()
            Dim IMPORTO_MOV_SPOS_MENO As Double = 0
            Dim CONTA_M_S_MENOBIS As Integer
            Dim myCommand5bis As MySqlCommand
            Dim myReader5bis As MySqlDataReader
            If CONTA_MOV_SPOS_MENO > 0 Then
                mySQL = "SELECT Quantita FROM Movimenti WHERE Merce=" & CStr(IDMerce) & " and DAta<='" & oggi & "' and Tipologia='SPOSTAMENTO' and Magazzino1=" & CStr(MAGAZZINO)
                Dim myCommand5 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
                Dim myReader5 As MySqlDataReader = myCommand5.ExecuteReader()
                For CONTA_M_S_MENOBIS = 0 To (CONTA_MOV_SPOS_MENO - 1)
                    myReader5.Read()
                    Dim CONTA = myReader5.Item(0)
                    IMPORTO_MOV_SPOS_MENO = IMPORTO_MOV_SPOS_MENO + (myReader5.Item(0))
                Next
                myReader5.Close()
            End If

            ' A transfer arriving at this warehouse is matched on Magazzino2, the destination.
            mySQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & CStr(IDMerce) & " and DAta<='" & oggi & "' and Tipologia='SPOSTAMENTO' and Magazzino2=" & CStr(MAGAZZINO)
            Dim myCommand6 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            Dim myReader6 As MySqlDataReader = myCommand6.ExecuteReader()
            myReader6.Read()
            Dim CONTA_MOV_SPOS_PIU As Integer = myReader6.Item(0)
            myReader6.Close()
            Dim IMPORTO_MOV_SPOS_PIU As Double = 0
            Dim CONTA_M_S_PIUBIS As Integer
            Dim myCommand7bis As MySqlCommand
            Dim myReader7bis As MySqlDataReader
            If CONTA_MOV_SPOS_PIU > 0 Then
                mySQL = "SELECT Quantita FROM Movimenti WHERE Merce=" & CStr(IDMerce) & " and DAta<='" & oggi & "' and Tipologia='SPOSTAMENTO' and Magazzino2=" & CStr(MAGAZZINO)
                Dim myCommand7 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
                Dim myReader7 As MySqlDataReader = myCommand7.ExecuteReader()
                For CONTA_M_S_PIUBIS = 0 To (CONTA_MOV_SPOS_PIU - 1)
                    myReader7.Read()
                    Dim CONTA = myReader7.Item(0)
                    IMPORTO_MOV_SPOS_PIU = IMPORTO_MOV_SPOS_PIU + (myReader7.Item(0))
                Next
                myReader7.Close()
            End If
            ' The balance is (loads + transfers in) minus (unloads + transfers out). For example,
            ' 10 loaded, 3 transferred in, 4 unloaded and 2 transferred out give 7.
            Dim ORIZZONTALE As Double = ((IMPORTO_MOV_CARICO + IMPORTO_MOV_SPOS_PIU) - (IMPORTO_MOV_SCARICO + IMPORTO_MOV_SPOS_MENO))
            DataGridView1.Rows.Add(1)
            Dim CAMPI As String = ""
            ' Joins warehouse columns 1 to 8 with " - "; a trailing separator is left after the
            ' last field.
            For i = 1 To 8
                CAMPI = CAMPI & myReader1bis.Item(i).ToString & " - "
            Next
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = myReader1bis.Item(0)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = CAMPI
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = ORIZZONTALE
        Next
        myReader1bis.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If

L0:
        If Err.Number <> 0 Then
            ' Both connections are closed here, because the jump to L0 skips the normal close
            ' steps.
            objConnection.Close()
            objConnectionbis.Close()
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr((DateTime.Now.Hour)) + ":" + CStr((DateTime.Now.Minute)) + " - Error Number: " + CStr((Err.Number)) + " Line:" + CStr((Err.Erl)) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'Gestione o lasciata in bianco in timer se in moduli contestuali
        End If

    End Sub
    ''' <summary>
    ''' Refills ComboBox1 with column 2 of every Merce row whose CODINT contains TextBox2's text,
    ''' then shows a prompt or a "no code" caption in the combo.
    ''' </summary>
    Private Sub riempicombo()

        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim CODINT As Object = TextBox2.Text
        Dim mySQL As String
        Dim myCommand1 As MySqlCommand
        Dim myReader1 As MySqlDataReader
        Dim CONTAMERCE As Integer
        ComboBox1.Items.Clear()
        mySQL = "SELECT count(*) FROM Merce WHERE CODINT LIKE CONCAT('%', @CODINT, '%')"
        myCommand1 = New MySqlCommand(mySQL, objConnection)
        myCommand1.Parameters.AddWithValue("@CODINT", CODINT)
        myReader1 = myCommand1.ExecuteReader()
        myReader1.Read()
        CONTAMERCE = myReader1.Item(0)
        myReader1.Close()
        If CONTAMERCE > 0 Then
            mySQL = "SELECT * FROM Merce WHERE  CODINT LIKE CONCAT('%', @CODINT, '%')"
            Dim myCommand2 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            myCommand2.Parameters.AddWithValue("@CODINT", CODINT)
            Dim myReader2 As MySqlDataReader = myCommand2.ExecuteReader()
            ' This loop variable hides the VARX field for the length of the loop.
            For VARX As Integer = 0 To (CONTAMERCE - 1)
                myReader2.Read()
                ComboBox1.Items.Add(myReader2.Item(2))
            Next
            myReader2.Close()
            ComboBox1.Text = "Seleziona Codeice"
        Else
            ComboBox1.Text = "Nessun Codice"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr((DateTime.Now.Hour)) + ":" + CStr((DateTime.Now.Minute)) + " - Error Number: " + CStr((Err.Number)) + " Line:" + CStr((Err.Erl)) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'Gestione o lasciata in bianco in timer se in moduli contestuali
        End If

    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Discards every keystroke, so ComboBox1 changes only through selecting an item from its
        ' list.
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The selected text is captured before TextBox2 changes, because the TextBox2 handler
        ' clears and refills ComboBox1.
        TextBox2.Text = ComboBox1.Text
        TextBox1.Text = ""
        TextBox14.Text = ""
        ' Clearing TextBox1 and TextBox14 can raise their handlers, which select the barcode or
        ' description radio button. The internal-code radio button is therefore set last, so the
        ' search below filters on CODINT.
        RadioButton2.Checked = True
        riempicampidamerce()
    End Sub
    Private Sub TextBox2_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        RadioButton2.Checked = True
        controllobottone1()
        riempicombo()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The caption set by TextBox1_TextChanged decides which barcode form opens. The form's
        ' default instance becomes an MDI child of Principale and receives the code after it is
        ' shown.
        If Button3.Text = "Stampa EAN-13" Then
            zCodBarCreator.MdiParent = Principale
            zCodBarCreator.Show()
            zCodBarCreator.TextBox1.Text = TextBox1.Text
        End If

        If Button3.Text = "Stampa UPC" Then
            zCodBarCreatorUPC.MdiParent = Principale
            zCodBarCreatorUPC.Show()
            zCodBarCreatorUPC.TextBox1.Text = TextBox1.Text
        End If

    End Sub
    Private Sub zRicercaMerce_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        ' When Principale's title contains "Ottica", the labels keep their designer text and no
        ' query runs.
        If Not Principale.Text.Contains("Ottica") Then
            AssegnaDatiMerce()
        End If
    End Sub
    Private Sub AssegnaDatiMerce()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim mySQL
        Dim myCommand1 As MySqlCommand
        Dim myReader1 As MySqlDataReader
        Dim conta As Integer

        ' Captions come from the single Table04 row with ID 1. Columns 2 to 7 feed Label5, Label6,
        ' Label7, Label10, Label11 and Label12 in that order.
        mySQL = "SELECT count(*) FROM Table04 WHERE ID=" & (1) & ""
        myCommand1 = New MySqlCommand(mySQL, objConnection)
        myReader1 = myCommand1.ExecuteReader()
        myReader1.Read()
        conta = myReader1.Item(0)
        myReader1.Close()

        If conta > 0 Then
            mySQL = "SELECT * FROM Table04 WHERE ID=" & (1) & ""
            Dim mycommand2 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            Dim myreader2 As MySqlDataReader = mycommand2.ExecuteReader()
            myreader2.Read()
            ' Only spaces are trimmed. An empty result, or a missing row, falls back to the "Dato
            ' 0n" default for that label.
            Label5.Text = myreader2.Item(2).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label5.Text = "" Then
                Label5.Text = "Dato 01"
            End If
            Label6.Text = myreader2.Item(3).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label6.Text = "" Then
                Label6.Text = "Dato 02"
            End If
            Label7.Text = myreader2.Item(4).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label7.Text = "" Then
                Label7.Text = "Dato 03"
            End If
            Label10.Text = myreader2.Item(5).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label10.Text = "" Then
                Label10.Text = "Dato 04"
            End If
            Label11.Text = myreader2.Item(6).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label11.Text = "" Then
                Label11.Text = "Dato 05"
            End If
            Label12.Text = myreader2.Item(7).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label12.Text = "" Then
                Label12.Text = "Dato 06"
            End If
            myreader2.Close()
        Else
            Label5.Text = "Dato 01"
            Label6.Text = "Dato 02"
            Label7.Text = "Dato 03"
            Label10.Text = "Dato 04"
            Label11.Text = "Dato 05"
            Label12.Text = "Dato 06"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Sets controlloDUE_ZERO from the count of Table19 rows with CODICE '2.0'. A count of 2 leaves
    ''' the flag at 0, just like a count of 0.
    ''' </summary>
    Private Sub controllo2_0()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim mySQL
        Dim myCommand1 As MySqlCommand
        Dim myReader1 As MySqlDataReader
        Dim conta As Object

        mySQL = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"
        myCommand1 = New MySqlCommand(mySQL, objConnection)
        myReader1 = myCommand1.ExecuteReader()
        myReader1.Read()
        conta = myReader1.Item(0)
        myReader1.Close()

        If conta = 1 Then
            controlloDUE_ZERO = 1
        Else : controlloDUE_ZERO = 0
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' TextBox12 receives column 12 of the goods row. Label5, Label6 and Label10 are reset to frame
    ''' captions first, then replaced on an exact match of LAC, LENTE or SOLUZIONE. This overwrites
    ''' any captions AssegnaDatiMerce set for these three labels.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        Label5.Text = "Calibro"
        Label10.Text = "Ponte"
        Label6.Text = "Asta"
        Select Case TextBox12.Text
            Case "LAC"
                Label5.Text = "Materiale"
                Label6.Text = "R.Base"
                Label10.Text = "Diametro"
            Case "LENTE"
                Label5.Text = "Trattamento"
                Label6.Text = "Cilindro"
                Label10.Text = "Diametri"
            Case "SOLUZIONE"
                Label5.Text = "-"
                Label6.Text = "-"
                Label10.Text = "-"
        End Select
    End Sub
    Private Sub TextBox14_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox14.TextChanged
        ' Typing a description switches to description mode and narrows ComboBox2 to descriptions
        ' that contain the text.
        RadioButton3.Checked = True
        controllobottone1()
        riempicombo2()
    End Sub
    ''' <summary>
    ''' Same pattern as riempicombo, but it filters on Campo1 using TextBox14 and lists column 3 in
    ''' ComboBox2.
    ''' </summary>
    Private Sub riempicombo2()

        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim DESCRIZIONE As Object = TextBox14.Text
        Dim mySQL As String
        Dim myCommand1 As MySqlCommand
        Dim myReader1 As MySqlDataReader
        Dim CONTAMERCE As Integer
        ComboBox2.Items.Clear()
        mySQL = "SELECT count(*) FROM Merce WHERE Campo1 LIKE CONCAT('%', @DESCRIZIONE, '%')"
        myCommand1 = New MySqlCommand(mySQL, objConnection)
        myCommand1.Parameters.AddWithValue("@DESCRIZIONE", DESCRIZIONE)
        myReader1 = myCommand1.ExecuteReader()
        myReader1.Read()
        CONTAMERCE = myReader1.Item(0)
        myReader1.Close()
        If CONTAMERCE > 0 Then
            mySQL = "SELECT * FROM Merce WHERE Campo1 LIKE CONCAT('%', @DESCRIZIONE, '%')"
            Dim myCommand2 As MySqlCommand = New MySqlCommand(mySQL, objConnection)
            myCommand2.Parameters.AddWithValue("@DESCRIZIONE", DESCRIZIONE)
            Dim myReader2 As MySqlDataReader = myCommand2.ExecuteReader()
            For VARX As Integer = 0 To (CONTAMERCE - 1)
                myReader2.Read()
                ComboBox2.Items.Add(myReader2.Item(3))
            Next
            myReader2.Close()
            ComboBox2.Text = "Seleziona Descrizione"
        Else
            ComboBox2.Text = "Nessuna Descrizione"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr((DateTime.Now.Hour)) + ":" + CStr((DateTime.Now.Minute)) + " - Error Number: " + CStr((Err.Number)) + " Line:" + CStr((Err.Erl)) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'Gestione o lasciata in bianco in timer se in moduli contestuali
        End If

    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Writing TextBox14 runs its handler, which refills ComboBox2 to match the chosen value.
        ' The search then uses that value as the Campo1 substring filter.
        TextBox14.Text = ComboBox2.Text
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' The other boxes' handlers may have selected the barcode or code radio button while they
        ' were cleared, so description mode is set last, just before the search.
        RadioButton3.Checked = True
        riempicampidamerce()
    End Sub
End Class
