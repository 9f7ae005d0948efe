' Loads goods data into the stock-loading form and prepares its lookups. An OleDb connection
' (objConnection2) serves the Listini price list, while MySQL connections (objConnection and
' objConnectionbis) serve the Merce, Materiale, Fornitori, Magazzino, DatiSoftware and Table19
' tables. A product is found by barcode (TextBox1) or internal code (TextBox2), depending on which
' radio button is checked, and its columns are copied into TextBox3 to TextBox12, ComboBox2 and
' TextBox26. Each routine opens the connections it needs and closes them before returning. Most
' routines use an On Error handler that shows a message box and appends a line to Error.log in the
' startup folder.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms.MessageBox
Imports System.ServiceModel
Imports System.IO

Partial Public Class zCaricoMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the fields from the Listini row matching the barcode in TextBox1, then sets the
    ''' internal code from Merce or proposes a new one. reader3 stays open across the MySQL queries.
    ''' This works because it belongs to the separate OleDb connection.
    ''' </summary>
    Private Sub riempicampi()
        ' On the normal path, execution falls through to Label1 with Err.Number at 0, so the
        ' handler block is skipped.
        On Error GoTo Label1
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' OleDb binds ? placeholders by position, so only the order of the added parameters
        ' matters, not the name "@CODBAR".
        Dim sqlX As String = "SELECT * FROM Listini WHERE CODBAR=?"
        Dim cmd3 As OleDbCommand = New OleDbCommand(sqlX, objConnection2)
        cmd3.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
        Dim reader3 As OleDbDataReader = cmd3.ExecuteReader()
        ' The return value of Read is not checked. If no Listini row matches, the first Item
        ' access raises an error and control jumps to Label1.
        reader3.Read()
        TextBox3.Text = reader3.Item(3).ToString
        ' CStr raises an error on a DBNull value, while ToString gives an empty string. A NULL in
        ' column 10 or 11 therefore ends in the error handler.
        TextBox4.Text = CStr(reader3.Item(10))
        TextBox5.Text = reader3.Item(4).ToString
        TextBox6.Text = reader3.Item(6).ToString
        TextBox7.Text = reader3.Item(2).ToString
        TextBox8.Text = reader3.Item(9).ToString
        TextBox9.Text = CStr(reader3.Item(11))
        TextBox10.Text = reader3.Item(5).ToString
        TextBox11.Text = reader3.Item(7).ToString
        TextBox12.Text = reader3.Item(8).ToString

        ' The MySQL provider binds by name, so @CODBAR in the text must match the parameter name.
        sqlX = "SELECT count(*) FROM Merce WHERE CODBAR=@CODBAR"
        Dim cmdC31 As MySqlCommand = New MySqlCommand(sqlX, objConnection)
        cmdC31.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
        Dim readerC31 As MySqlDataReader = cmdC31.ExecuteReader()
        readerC31.Read()
        Dim contaC31 As Object = readerC31.Item(0)
        readerC31.Close()

        ' contaC31 is an Object, so this comparison is resolved at run time on the numeric count.
        If contaC31 > 0 Then
            sqlX = "SELECT CODINT FROM Merce WHERE CODBAR=@CODBAR"
            Dim cmd2 As MySqlCommand = New MySqlCommand(sqlX, objConnection)
            cmd2.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
            Dim reader2 As MySqlDataReader = cmd2.ExecuteReader()
            reader2.Read()
            TextBox2.Text = reader2.Item(0).ToString
            reader2.Close()
        Else
            ' max(ID) gives NULL on an empty table. The following count lets the code replace it
            ' with 0.
            sqlX = "SELECT max(ID) FROM Merce WHERE 1"
            Dim cmdC3 As MySqlCommand = New MySqlCommand(sqlX, objConnection)
            Dim readerC3 As MySqlDataReader = cmdC3.ExecuteReader()
            readerC3.Read()
            Dim contaC3 As Object = readerC3.Item(0)
            readerC3.Close()

            sqlX = "SELECT count(*) FROM Merce WHERE 1"
            Dim cmdC4 As MySqlCommand = New MySqlCommand(sqlX, objConnection)
            Dim readerC4 As MySqlDataReader = cmdC4.ExecuteReader()
            readerC4.Read()
            Dim contaC4 As Object = readerC4.Item(0)
            readerC4.Close()


            If contaC4 = 0 Then
                contaC3 = 0
            End If


            ' Proposes the next internal code from the highest ID. For example, a max ID of 41
            ' gives "CODINT(42)", and an empty table gives "CODINT(1)". Int(...*1) only forces a
            ' numeric result.
            TextBox2.Text = "CODINT(" & Int((contaC3 + 1) * 1) & ")"


        End If
        ' Column 12 of the Listini row is read only now, after the MySQL work, and is trimmed of
        ' spaces on both ends before reader3 is closed.
        Dim s As String = reader3.Item(12).ToString
        Dim M As String
        M = s.TrimEnd(" ")
        Dim P As String
        P = M.TrimStart(" ")
        reader3.Close()


        ' A supplier name already in the list is selected. Otherwise, the list text is cleared and
        ' the name is put in as typed text, so ComboBox2 still shows it.
        If ComboBox2.Items.Contains(P) Then
            ComboBox2.SelectedItem = P
        Else
            ComboBox2.Text = ""
            ComboBox2.SelectedText = P
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

Label1:
        ' A nonzero Err.Number counts as True. reader3 is closed here as well, because the error
        ' may come while it is still open.
        If Err.Number Then
            If reader3 IsNot Nothing AndAlso Not reader3.IsClosed Then
                reader3.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Builds the log line from day/month/year, hour:minute, error number, Erl, form name
            ' and description. No zero-padding is applied.
            Dim mystring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", CStr(Date.Now.Hour), ":", CStr(Date.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", String.Concat(mystring))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Loads a Merce row into the form, looking it up by barcode when RadioButton1 is checked and
    ''' by internal code otherwise. If no row matches, canc2 is called instead.
    ''' </summary>
    Private Sub riempicampidamerce()
        On Error GoTo label1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql6 As String
        Dim sql7 As String
        Dim valore As String

        If RadioButton1.Checked = True Then
            sql7 = "CODBAR=@valore"
            valore = TextBox1.Text
        Else
            sql7 = "CODINT=@valore"
            valore = TextBox2.Text
        End If

        ' Only the column name is spliced into the SQL. The searched value always goes through the
        ' @valore parameter.
        sql6 = "SELECT count(*) FROM Merce WHERE " & sql7
        Dim cmdC As MySqlCommand = New MySqlCommand(sql6, objConnection)
        cmdC.Parameters.AddWithValue("@valore", valore)
        Dim readerC As MySqlDataReader = cmdC.ExecuteReader()
        readerC.Read()
        Dim conta As Object = readerC.Item(0)
        readerC.Close()

        If conta > 0 Then
            sql6 = "SELECT * FROM Merce WHERE " & sql7
            Dim cmd As MySqlCommand = New MySqlCommand(sql6, objConnection)
            cmd.Parameters.AddWithValue("@valore", valore)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()
            reader.Read()
            ' Columns 1 to 12 map one-to-one onto TextBox1 to TextBox12, so the barcode and
            ' internal code are also rewritten from the stored row.
            TextBox1.Text = reader.Item(1).ToString
            TextBox2.Text = reader.Item(2).ToString
            TextBox3.Text = reader.Item(3).ToString
            TextBox4.Text = reader.Item(4).ToString
            TextBox5.Text = reader.Item(5).ToString
            TextBox6.Text = reader.Item(6).ToString
            TextBox7.Text = reader.Item(7).ToString
            TextBox8.Text = reader.Item(8).ToString
            TextBox9.Text = reader.Item(9).ToString
            TextBox10.Text = reader.Item(10).ToString
            TextBox11.Text = reader.Item(11).ToString
            TextBox12.Text = reader.Item(12).ToString
            ' Clearing the text first makes an empty Text a sign that column 17 is not among the
            ' items. In that case the name is written as free text.
            ComboBox2.Text = ""
            ComboBox2.SelectedItem = reader.Item(17).ToString
            If ComboBox2.Text = "" Then
                ComboBox2.Text = reader.Item(17).ToString
            End If
            ' TextBox26 is the plain concatenation of columns 13 to 16, with no separator.
            TextBox26.Text = reader.Item(13).ToString & reader.Item(14).ToString & reader.Item(15).ToString & reader.Item(16).ToString
            ' The IVA lookup uses objConnectionbis because reader still holds objConnection open,
            ' and a MySQL connection allows only one open reader at a time.
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If

            ' The Merce ID from column 0 links the row to Materiale. ComboBox4 shows the
            ' IVAConsigliata of the first matching row.
            sql6 = "SELECT IVAConsigliata FROM Materiale WHERE Merce=" & reader.Item(0).ToString
            Dim cmdIVA As MySqlCommand = New MySqlCommand(sql6, objConnectionbis)
            Dim readerIVA As MySqlDataReader = cmdIVA.ExecuteReader()
            readerIVA.Read()
            ComboBox4.Text = readerIVA.Item(0).ToString
            readerIVA.Close()

            reader.Close()


            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If

        Else
            canc2()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
label1:
        ' The handler closes both MySQL connections but not the readers.
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mystring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", CStr(Date.Now.Hour), ":", CStr(Date.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", String.Concat(mystring))
        Else
        End If
    End Sub
    ''' <summary>
    ''' On Enter (key code 13) with a non-empty internal code, the form looks up the product,
    ''' generates a barcode if none was found, and then runs the two follow-up steps.
    ''' calcolagiacenza runs on every key press, whether or not Enter was pressed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress

        If Asc(e.KeyChar) = 13 And TextBox2.Text <> "" Then
            ricercalistino2()
            If TextBox1.Text = "" Then
                geberaCODBAR()
            End If
            provabottone()
            attivasecondostep()
        End If
        calcolagiacenza()
    End Sub
    ''' <summary>
    ''' Checks that the internal code in TextBox2 exists in Merce before calling riempicampi2. An
    ''' unknown code leaves the fields unchanged.
    ''' </summary>
    Private Sub ricercalistino2()
        On Error GoTo label1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql5 As String
        Dim conta1 As Integer

        sql5 = "SELECT count(*) FROM Merce WHERE CODINT=@CODINT"
        Dim cmdC As MySqlCommand = New MySqlCommand(sql5, objConnection)
        cmdC.Parameters.AddWithValue("@CODINT", TextBox2.Text)
        Dim readerC As MySqlDataReader = cmdC.ExecuteReader()
        readerC.Read()
        conta1 = readerC.Item(0)
        readerC.Close()

        If conta1 > 0 Then

            riempicampi2()


        End If
        ' riempicampi2 already closes objConnection, so this check normally finds it closed. It
        ' matters only when no row was found.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

label1:

        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mystring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", CStr(Date.Now.Hour), ":", CStr(Date.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", String.Concat(mystring))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Fills the fields from the Merce row whose CODINT matches TextBox2, then copies the row's
    ''' barcode into TextBox1.
    ''' </summary>
    Private Sub riempicampi2()
        On Error GoTo Label1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim varx As String

        Dim sqlC As String = "SELECT * FROM Merce WHERE CODINT=@CODINT"
        Dim cmdC As MySqlCommand = New MySqlCommand(sqlC, objConnection)
        cmdC.Parameters.AddWithValue("@CODINT", TextBox2.Text)
        Dim readerC As MySqlDataReader = cmdC.ExecuteReader()
        readerC.Read()

        TextBox3.Text = readerC.Item(3).ToString
        TextBox4.Text = readerC.Item(4).ToString
        TextBox5.Text = readerC.Item(5).ToString
        TextBox6.Text = readerC.Item(6).ToString
        TextBox7.Text = readerC.Item(7).ToString
        TextBox8.Text = readerC.Item(8).ToString
        TextBox9.Text = readerC.Item(9).ToString
        TextBox10.Text = readerC.Item(10).ToString
        TextBox11.Text = readerC.Item(11).ToString
        TextBox12.Text = readerC.Item(12).ToString
        ComboBox2.Text = ""
        ComboBox2.SelectedItem = readerC.Item(17).ToString
        TextBox26.Text = readerC.Item(13).ToString & readerC.Item(14).ToString & readerC.Item(15).ToString & readerC.Item(16).ToString

        ' The barcode is saved while readerC is still open, because a closed reader cannot be
        ' read. It is written to TextBox1 only after the connection is closed.
        varx = readerC.Item(1).ToString

        If ComboBox2.Text = "" Then
            ComboBox2.Text = readerC.Item(17).ToString
        End If

        readerC.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        TextBox1.Text = varx
Label1:

        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mystring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", CStr(Date.Now.Hour), ":", CStr(Date.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", String.Concat(mystring))
        Else
        End If
    End Sub

    ''' <summary>
    ''' The ROL check runs first. Then TextBox4 and its label are shown only when Principale reports
    ''' the "Amministratore" user.
    ''' </summary>
    Private Sub zCaricoMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ControllaROL()

        If Principale.TextBox1.Text <> "Amministratore" Then
            TextBox4.Visible = False
            Label4.Visible = False
        Else
            TextBox4.Visible = True
            Label4.Visible = True
        End If

        ' Setting RadioButton1 raises its CheckedChanged handler, which enables barcode entry and
        ' focuses TextBox1.
        RadioButton1.Checked = True
        TextBox13.Text = "0"
        ' The combo loads run in order: warehouses, then suppliers, then the fixed type list.
        riempicombomagazzini()
        riempiCombo()
        RiempiComboTipologie()

    End Sub


    ''' <summary>
    ''' Sets ModuloROL to 1 only when exactly one Table19 row has CODICE 'ROL', CampoA2 'B' and
    ''' Note2 equal to the DatiSoftware Sblocco value followed by "MMS". Zero matches, two or more
    ''' matches, or any error give 0.
    ''' </summary>
    Private Sub ControllaROL()
        Dim frammento2 As String
        Dim sql As Object

        ' With Resume Next, a failed query leaves conta22 at its default of 0, so ModuloROL ends
        ' at 0 rather than raising an error.
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'VEDI SE IL ROL SPECIALE E' PRESENTE POI IMPOSTA LA VARIABILE

        sql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        Dim cmdROLB As MySqlCommand = New MySqlCommand(CStr(sql), objConnection)
        Dim readerROLB As MySqlDataReader = cmdROLB.ExecuteReader()
        readerROLB.Read()
        frammento2 = CStr(readerROLB.Item(0))
        readerROLB.Close()

        sql = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2='" & frammento2 & "MMS'"

        Dim cmdROL As MySqlCommand = New MySqlCommand(CStr(sql), objConnection)
        Dim readerROL As MySqlDataReader = cmdROL.ExecuteReader()
        readerROL.Read()
        Dim conta22 As Integer = CInt(readerROL.Item(0))
        readerROL.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        If conta22 = 1 Then
            ModuloROL = 1
        Else
            ModuloROL = 0
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the type list from five fixed entries. Clearing first prevents duplicates when the
    ''' method runs again.
    ''' </summary>
    Private Sub RiempiComboTipologie()
        ComboBox3.Items.Clear()

        ComboBox3.Items.Add("VISTA")
        ComboBox3.Items.Add("SOLE")
        ComboBox3.Items.Add("LENTE")
        ComboBox3.Items.Add("LAC")
        ComboBox3.Items.Add("SOLUZIONE")

    End Sub
    ''' <summary>
    ''' Loads supplier names into ComboBox2 and their IDs into FornitoriID at the same positions.
    ''' The count query sizes the array first, so a row read at loop position FFx lands in
    ''' FornitoriID(FFx).
    ''' </summary>
    Private Sub riempiCombo()
        Dim varq As Integer

        On Error GoTo Label1
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlA As String = "SELECT count(*) FROM Fornitori"
        Dim cmdC2 As MySqlCommand = New MySqlCommand(sqlA, objConnection)
        Dim readerC2 As MySqlDataReader = cmdC2.ExecuteReader()
        readerC2.Read()
        Dim conta2 As Object = readerC2.Item(0)
        readerC2.Close()

        If conta2 > 0 Then

            sqlA = "SELECT ID,NomeMerce FROM Fornitori"
            Dim cmdA As MySqlCommand = New MySqlCommand(sqlA, objConnection)
            Dim readerA As MySqlDataReader = cmdA.ExecuteReader()
            ReDim FornitoriID(conta2 - 1)
            ' The loop reads exactly conta2 rows, the count taken just before.
            For FFx As Integer = 0 To conta2 - 1 Step 1
                readerA.Read()

                varq = ComboBox2.Items.Add(readerA.Item(1).ToString)
                Dim S As String = varq.ToString
                Dim M As String
                M = S.TrimEnd(" ")
                Dim P As String
                P = M.TrimStart(" ")

                FornitoriID(FFx) = readerA.Item(0)


            Next
            readerA.Close()
        Else
            ' With no suppliers, the combo is disabled and shows a fixed message instead of a
            ' selectable item.
            ComboBox2.Enabled = False
            ComboBox2.Text = "Nessun Fornitore"

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Label1:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mystring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", CStr(Date.Now.Hour), ":", CStr(Date.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", String.Concat(mystring))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Loads the warehouses, sorted by Nome, into ComboBox1, with their IDs in MAGAZZINO at
    ''' matching indexes, and selects the first one. There is no On Error handler here, so a
    ''' database exception reaches the caller.
    ''' </summary>
    Private Sub riempicombomagazzini()
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlC As String = "SELECT count(*) FROM Magazzino"
        Dim cmdC As MySqlCommand = New MySqlCommand(sqlC, objConnection)
        Dim readerC As MySqlDataReader = cmdC.ExecuteReader()
        readerC.Read()
        Dim conta1 As Integer = readerC.Item(0)
        readerC.Close()

        If conta1 > 0 Then
            ComboBox1.Enabled = True
            ComboBox1.Text = ""

            sqlC = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim cmd As MySqlCommand = New MySqlCommand(sqlC, objConnection)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()
            ' MAGAZZINO is resized to the count, so index i of ComboBox1 maps to MAGAZZINO(i).
            ReDim MAGAZZINO(conta1 - 1)
            For varC As Integer = 0 To conta1 - 1 Step 1
                reader.Read()
                ComboBox1.Items.Add(reader.Item(1))
                MAGAZZINO(varC) = reader.Item(0)
            Next
            reader.Close()
            ComboBox1.SelectedIndex = 0
        Else
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
            MsgBox("Prima di poter caricare la merce" & Chr(13) & "bisogna inserire almeno un magazzino.", vbInformation)
            ' chiudi is set to 1 whenever no warehouse exists, before the user answers.
            chiudi = 1
            ' With no warehouse, the user can open zInsMagazzino while this form is minimized.
            ' Declining disables barcode entry.
            If MsgBox("Si desidera inserire ora un magazzino?", vbYesNo) = vbYes Then
                zInsMagazzino.MdiParent = Principale
                zInsMagazzino.Show()
                Me.WindowState = FormWindowState.Minimized
            Else
                TextBox1.Enabled = False
            End If


        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Barcode mode enables TextBox1, disables TextBox2, and shows Button4. Button4 is hidden
    ''' whenever RadioButton1 becomes unchecked.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            TextBox1.Enabled = True
            TextBox2.Enabled = False
            TextBox1.Focus()
            Button4.Visible = True
        Else
            Button4.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Internal-code mode enables TextBox2 and disables TextBox1. Button4 is left to the
    ''' RadioButton1 handler.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            TextBox2.Enabled = True
            TextBox1.Enabled = False
            TextBox2.Focus()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        canc()
    End Sub
    ''' <summary>
    ''' Resets every field to its empty or zero value, with amounts shown as "0,00" using a decimal
    ''' comma, and reloads the warehouse and supplier lists.
    ''' </summary>
    Private Sub canc()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = "0,00"
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = "0,00"
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = "0"
        TextBox14.Text = "0"
        TextBox26.Text = ""
        ComboBox4.Text = ""

        riempicombomagazzini()
        riempiCombo()

        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If
        ' Unchecking and then rechecking makes CheckedChanged fire even if RadioButton1 was
        ' already checked. Assigning the same value raises no event, so this toggle is what
        ' reliably re-enables and focuses TextBox1.
        RadioButton1.Checked = False
        RadioButton1.Checked = True

    End Sub
End Class
