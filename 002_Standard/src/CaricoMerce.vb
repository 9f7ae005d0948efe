' Loads goods into a warehouse. A barcode or internal code typed in is checked, looked up first in
' the Listini price list of Upgrade.mdb and then in Merce of the Access file named in
' Principale.TextBox5, and the item found fills the form. Saving writes the item to Merce, a
' CARICO row to Movimenti and a line to Operazioni, then recomputes the item's stock in the chosen
' warehouse on the picker date from all its movements. When the network module is on, the same
' load also raises the shop's quantity in the network table on the MySQL server. Setting TextBox1
' or selecting a warehouse runs the searches and the stock again through their events, so any
' handler that assigns these boxes re-enters that chain.
Imports System.Data.OleDb
Imports System.IO

Public Class CaricoMerce
    ''' <summary>
    ''' objConnection and objConnectionbis open the same Access file; the second one serves a query
    ''' while a reader is still open on the first. All four connection strings are built when the
    ''' form instance is created, so later changes to Principale's settings reach only a new
    ''' instance.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnectionbis As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Upgrade.mdb beside the program holds the Listini price list read by ricercalistino and
    ''' riempicampi.
    ''' </summary>
    Dim objConnection2 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb" & ";Persist Security Info=False")
    ''' <summary>
    ''' The network server of the ROL mode; sincronizza writes the shop's quantities into the table
    ''' named TAB followed by IDRete.
    ''' </summary>
    Dim objConnection3 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Filled by ConnessioneInternet with the flags of InternetGetConnectedState; Connessione below
    ''' holds its returned result.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    ''' <summary>
    ''' The network ID and the shop name, read once when the form is created; an empty IDRete skips
    ''' the network update.
    ''' </summary>
    Dim IDRete As String = Principale.TextBoxROL.Text
    Dim NomeLocale As String = Principale.TextBoxLocal.Text
    ''' <summary>
    ''' Length of an EAN-13 code; the UPC length 12 is written as a literal throughout the form.
    ''' </summary>
    Dim LUNGHEZZA As Integer = 13
    ''' <summary>
    ''' Warehouse IDs in the order of ComboBox1's items, and supplier IDs in the order of
    ''' ComboBox2's items.
    ''' </summary>
    Dim MAGAZZINO(50000) As Integer
    ''' <summary>
    ''' Both arrays take indexes 0 to 50000, so a list filled from more rows would step past their
    ''' end and raise an error in the filling method.
    ''' </summary>
    Dim FornitoriID(50000) As Integer
    Dim chiudi As Integer = 0
    ''' <summary>
    ''' Set to 1 by ControllaROL when the network module is enabled; movimento then also updates the
    ''' network table.
    ''' </summary>
    Dim ModuloROL As Integer = 0
    ''' <summary>
    ''' Set by controllo2_0 when the form is shown.
    ''' </summary>
    Dim controlloDUE_ZERO As Integer = 0
    Public WithEvents TCP00 As System.Net.WebClient
    ''' <summary>
    ''' WinINet call: returns whether a connection is available and puts its flags into Description;
    ''' movimento treats any of the three low flags (modem, LAN, proxy) as online.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean

    ''' <summary>
    ''' Only digits, backspace (8) and Enter (13) reach the barcode box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' A barcode typed anew is another article: the internal code of the one shown goes.
        If RadioButton1.Checked = True Then TextBox2.Text = ""

        ' The UPC block and the EAN block each disable the load only when the code is not a valid
        ' code of the other kind either, so a valid code of one kind is not undone by the other
        ' block. Example: a valid 12-digit code is enabled by the first block and skips both
        ' branches of the second.
        If TextBox1.Text.Length = 12 And controllaseUPC() = 1 Then
            ricercalistino()
            provabottone()
            attivasecondostep()
            Button3.Text = "Stampa UPC"
            Button3.Enabled = True
        ElseIf Not (TextBox1.Text.Length = LUNGHEZZA And controllaseEAN() = 1) Then
            provabottone()
            disattivasecondostep()
            Button3.Text = "No Cod Bar"
            Button3.Enabled = False
        End If

        If TextBox1.Text.Length = LUNGHEZZA And controllaseEAN() = 1 Then
            ricercalistino()
            provabottone()
            attivasecondostep()
            Button3.Text = "Stampa EAN-13"
            Button3.Enabled = True
        ElseIf Not (TextBox1.Text.Length = 12 And controllaseUPC() = 1) Then
            provabottone()
            disattivasecondostep()
            Button3.Text = "No Cod Bar"
            Button3.Enabled = False
        End If

        ' Coming from the price lists, any 12 or 13 digit code is looked up and enabled even with
        ' a wrong check digit; a valid one is looked up twice.
        If Principale.CaricoINS.Text = "Listini" Then
            If TextBox1.Text.Length = 12 Then
                ricercalistino()
                provabottone()
                attivasecondostep()
                Button3.Text = "Stampa UPC"
                Button3.Enabled = True
            End If
            If TextBox1.Text.Length = LUNGHEZZA Then
                ricercalistino()
                provabottone()
                attivasecondostep()
                Button3.Text = "Stampa EAN-13"
                Button3.Enabled = True
            End If
        End If

        ' The stock is recomputed on every change, even for an empty box, where calcolagiacenza
        ' only clears TextBox14.
        calcolagiacenza()

    End Sub

    ''' <summary>
    ''' Returns 1 for a 12-digit UPC whose last digit is its check digit, else 0. Digits in the odd
    ''' places 1 to 11 count three times, those in the even places 2 to 10 once, and the check digit
    ''' is the first c from 0 that brings the sum to a multiple of ten. Example: 036000291452 gives
    ''' 3*14+16=58, so c=2, which matches the last digit.
    ''' </summary>
    Public Function controllaseUPC()
        If TextBox1.Text.Length = 12 Then
            ' numeri is indexed from 1, so each index equals the digit's position in the code and
            ' index 0 stays at 0.
            Dim numeri(12) As Integer
            For i = 1 To 12
                numeri(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next
            Dim sommatedispari As Integer = numeri(1) + numeri(3) + numeri(5) + numeri(7) + numeri(9) + numeri(11)
            Dim sommateripari As Integer = numeri(2) + numeri(4) + numeri(6) + numeri(8) + numeri(10)
            Dim sommafinale As Integer = 3 * sommatedispari + sommateripari
            Dim risultato As Integer = Nothing
            Dim cifracheck As Integer = Nothing
            ' Math.DivRem puts the remainder of (sum + c) / 10 into risultato; the loop stops at
            ' the first c giving zero, which is always found by c=9.
            For c = 0 To 10
                Math.DivRem(sommafinale + c, 10, risultato)
                If risultato = 0 Then
                    cifracheck = c
                    Exit For
                End If
            Next
            If cifracheck = numeri(12) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns 1 for a 13-digit EAN with a correct check digit, else 0. Here the even places 2 to
    ''' 12 weigh three and the odd places 1 to 11 weigh one. Example: 4006381333931 gives
    ''' 20+3*23=89, so c=1, which matches digit 13.
    ''' </summary>
    Public Function controllaseEAN()
        If TextBox1.Text.Length = 13 Then
            Dim numeri(13) As Integer
            For i = 1 To 13
                numeri(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next
            Dim sommatedispari As Integer = numeri(1) + numeri(3) + numeri(5) + numeri(7) + numeri(9) + numeri(11)
            Dim sommateripari As Integer = numeri(2) + numeri(4) + numeri(6) + numeri(8) + numeri(10) + numeri(12)
            Dim sommafinale As Integer = 3 * sommateripari + sommatedispari
            Dim risultato As Integer = Nothing
            Dim cifracheck As Integer = Nothing
            For c = 0 To 10
                Math.DivRem(sommafinale + c, 10, risultato)
                If risultato = 0 Then
                    cifracheck = c
                    Exit For
                End If
            Next
            If cifracheck = numeri(13) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Decides where the item comes from: a barcode found in Listini fills the form from the price
    ''' list; otherwise Merce is counted on the barcode or the internal code, and riempicampidamerce
    ''' fills the form or clears it.
    ''' </summary>
    Private Sub ricercalistino()
        On Error GoTo Error_
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
        ' OleDb binds parameters by position, so '?' and named placeholders alike take the values
        ' in the order they are added; each query here adds them in the order they appear in its
        ' SQL.
        Dim commandString As String = "SELECT count(*) FROM Listini WHERE CODBAR=?"
        Dim cmd1 As New OleDbCommand(commandString, objConnection2)
        cmd1.Parameters.AddWithValue("@codbar", TextBox1.Text)
        Dim rdr1 As OleDbDataReader = cmd1.ExecuteReader
        rdr1.Read()
        Dim conta As Integer = rdr1(0)
        rdr1.Close()
        If conta > 0 Then 'vuol dire che esiste nei listini e dobbiam caricare i dati 
            riempicampi()
        Else 'se non esiste nei listini deve esistere nella merce altrimenti è un nuovo prodotto
            ' Empty codes are excluded with <>'' so that an empty internal code does not match
            ' every item stored without one.
            commandString = "SELECT count(*) FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
            Dim cmd As New OleDbCommand(commandString, objConnection)
            cmd.Parameters.AddWithValue("@codbar", TextBox1.Text)
            cmd.Parameters.AddWithValue("@codint", TextBox2.Text)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader
            rdr.Read()
            conta = rdr(0)
            rdr.Close()
            ' One match fills the form, and no match clears it for a new product; several
            ' matches leave the fields as they are.
            If conta < 2 Then 'se è un vecchio riempiamo i dati con la funzione al posto opportuno
                riempicampidamerce()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()

' Success also falls through to this label, with Err.Number 0, so the message appears only after
' an error.
Error_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str$(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description & Chr(13) + Chr(10))
        Else

        End If

    End Sub

    ''' <summary>
    ''' Fills the form from the Listini row of the barcode, reading the columns by position, so the
    ''' form depends on the column order of Listini.
    ''' </summary>
    Private Sub riempicampi()
        On Error GoTo Label1
        ' Listini is read through objConnection2 (Upgrade.mdb) and Merce through objConnection, so
        ' both must be open.
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlX As String = "SELECT * FROM Listini WHERE CODBAR=?"
        Dim cmd3 As OleDbCommand = New OleDbCommand(sqlX, objConnection2)
        cmd3.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
        Dim reader3 As OleDbDataReader = cmd3.ExecuteReader()
        ' ricercalistino has already counted the row, so Read finds it; reader3 stays open until
        ' the supplier name at the end is read.
        reader3.Read()
        TextBox3.Text = reader3.Item(3).ToString
        ' CStr is used on columns 10 and 11 where the others use ToString: a null there raises an
        ' error that ends in Label1 rather than giving an empty box.
        TextBox4.Text = CStr(reader3.Item(10))
        TextBox5.Text = reader3.Item(4).ToString
        TextBox6.Text = reader3.Item(6).ToString
        TextBox7.Text = reader3.Item(2).ToString
        TextBox8.Text = reader3.Item(9).ToString
        TextBox9.Text = CStr(reader3.Item(11))
        TextBox10.Text = reader3.Item(5).ToString
        TextBox11.Text = reader3.Item(7).ToString
        TextBox12.Text = reader3.Item(8).ToString

        sqlX = "SELECT count(*) FROM Merce WHERE CODBAR=@CODBAR"
        Dim cmdC31 As OleDbCommand = New OleDbCommand(sqlX, objConnection)
        cmdC31.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
        Dim readerC31 As OleDbDataReader = cmdC31.ExecuteReader()
        readerC31.Read()
        Dim contaC31 As Object = readerC31.Item(0)
        readerC31.Close()

        ' An item already in Merce keeps its internal code; a new one gets CODINT(n), with n one
        ' past the highest ID of Merce.
        If contaC31 > 0 Then
            sqlX = "SELECT CODINT FROM Merce WHERE CODBAR=@CODBAR"
            Dim cmd2 As OleDbCommand = New OleDbCommand(sqlX, objConnection)
            cmd2.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
            Dim reader2 As OleDbDataReader = cmd2.ExecuteReader()
            reader2.Read()
            TextBox2.Text = reader2.Item(0).ToString
            reader2.Close()
        Else
            ' On an empty Merce max(ID) is null, so the count below resets it to 0 and the first
            ' code becomes CODINT(1). Example: a highest ID of 57 gives CODINT(58).
            sqlX = "SELECT max(ID) FROM Merce WHERE 1"
            Dim cmdC3 As OleDbCommand = New OleDbCommand(sqlX, objConnection)
            Dim readerC3 As OleDbDataReader = cmdC3.ExecuteReader()
            readerC3.Read()
            Dim contaC3 As Object = readerC3.Item(0)
            readerC3.Close()

            sqlX = "SELECT count(*) FROM Merce WHERE 1"
            Dim cmdC4 As OleDbCommand = New OleDbCommand(sqlX, objConnection)
            Dim readerC4 As OleDbDataReader = cmdC4.ExecuteReader()
            readerC4.Read()
            Dim contaC4 As Object = readerC4.Item(0)
            readerC4.Close()


            If contaC4 = 0 Then
                contaC3 = 0
            End If


            ' Setting TextBox2 raises TextBox2_TextChanged, which runs provabottone again.
            TextBox2.Text = "CODINT(" & Int((contaC3 + 1) * 1) & ")"


        End If
        ' reader3 is still open on objConnection2, so column 12 can be read after the Merce
        ' queries. The value is trimmed so it can match the supplier names in ComboBox2.
        Dim s As String = reader3.Item(12).ToString
        Dim M As String
        M = s.TrimEnd(" ")
        Dim P As String
        P = M.TrimStart(" ")
        reader3.Close()


        ' A supplier name not in the list is still shown as text; merce then passes -1 in place of
        ' a supplier ID.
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

' On the error path the reader and both connections are closed here, so the next lookup can open
' them again.
Label1:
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
            Dim mystring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", CStr(Date.Now.Hour), ":", CStr(Date.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", String.Concat(mystring))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Fills every box from Merce by column position, searching by barcode or by internal code as
    ''' the radio buttons choose; a count of zero clears the item fields with canc2 and keeps the
    ''' codes.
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

        sql6 = "SELECT count(*) FROM Merce WHERE " & sql7
        Dim cmdC As OleDbCommand = New OleDbCommand(sql6, objConnection)
        cmdC.Parameters.AddWithValue("@valore", valore)
        Dim readerC As OleDbDataReader = cmdC.ExecuteReader()
        readerC.Read()
        Dim conta As Object = readerC.Item(0)
        readerC.Close()

        ' Only the first matching row is read, so when several items match, the first one the
        ' reader returns fills the form.
        If conta > 0 Then
            sql6 = "SELECT * FROM Merce WHERE " & sql7
            Dim cmd As OleDbCommand = New OleDbCommand(sql6, objConnection)
            cmd.Parameters.AddWithValue("@valore", valore)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            ' Setting TextBox1 to the barcode it already holds raises no TextChanged; in the
            ' internal-code mode a different barcode runs TextBox1_TextChanged again, which keeps
            ' TextBox2 because RadioButton1 is not checked.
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
            ' SelectedItem only accepts a name that is already in the list; when the name is
            ' missing the box stays empty and the stored name is written as plain text.
            ComboBox2.Text = ""
            ComboBox2.SelectedItem = reader.Item(17).ToString
            If ComboBox2.Text = "" Then
                ComboBox2.Text = reader.Item(17).ToString
            End If
            ' Columns 13 to 16 are joined into the single text of TextBox26.
            TextBox26.Text = reader.Item(13).ToString & reader.Item(14).ToString & reader.Item(15).ToString & reader.Item(16).ToString
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If

            ' This uses objConnectionbis because reader is still open on objConnection.
            sql6 = "SELECT IVAConsigliata FROM Materiale WHERE Merce=" & reader.Item(0).ToString
            Dim cmdIVA As OleDbCommand = New OleDbCommand(sql6, objConnectionbis)
            Dim readerIVA As OleDbDataReader = cmdIVA.ExecuteReader()
            ' With no Materiale row for the item, Read finds nothing and Item(0) raises an error
            ' that label1 handles.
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
    ''' Enter on a non-empty internal code looks it up in Merce; an item still without a barcode
    ''' then gets a newly generated EAN-13.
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
        ' Every key, not only Enter, recomputes the stock, using the text as it stands before this
        ' key is added.
        calcolagiacenza()
    End Sub
    ''' <summary>
    ''' Fills the form only when the internal code exists in Merce; otherwise the boxes keep what
    ''' was typed.
    ''' </summary>
    Private Sub ricercalistino2()
        On Error GoTo label1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql5 As String
        Dim conta1 As Integer

        sql5 = "SELECT count(*) FROM Merce WHERE CODINT=@CODINT"
        Dim cmdC As OleDbCommand = New OleDbCommand(sql5, objConnection)
        cmdC.Parameters.AddWithValue("@CODINT", TextBox2.Text)
        Dim readerC As OleDbDataReader = cmdC.ExecuteReader()
        readerC.Read()
        conta1 = readerC.Item(0)
        readerC.Close()

        ' riempicampi2 closes objConnection itself, so the close below finds it already closed.
        If conta1 > 0 Then

            riempicampi2()


        End If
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
    ''' Fills the item boxes by column position from the first Merce row of the internal code, and
    ''' sets the barcode last.
    ''' </summary>
    Private Sub riempicampi2()
        On Error GoTo Label1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim varx As String

        Dim sqlC As String = "SELECT * FROM Merce WHERE CODINT=@CODINT"
        Dim cmdC As OleDbCommand = New OleDbCommand(sqlC, objConnection)
        cmdC.Parameters.AddWithValue("@CODINT", TextBox2.Text)
        Dim readerC As OleDbDataReader = cmdC.ExecuteReader()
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

        ' The barcode is held in varx and assigned to TextBox1 only after readerC and
        ' objConnection are closed, because the assignment raises TextBox1_TextChanged, whose
        ' lookups open and close objConnection themselves.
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
    ''' Prepares the form before it is shown: the network module flag, TextBox4 and its label only
    ''' for the Amministratore user, barcode mode, a quantity of 0, and the three lists.
    ''' </summary>
    Private Sub CaricoMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ControllaROL()

        If Principale.TextBox1.Text <> "Amministratore" Then
            TextBox4.Visible = False
            Label4.Visible = False
        Else
            TextBox4.Visible = True
            Label4.Visible = True
        End If

        ' Checking RadioButton1 raises its CheckedChanged, which enables the barcode box and shows
        ' Button4.
        RadioButton1.Checked = True
        TextBox13.Text = "0"
        riempicombomagazzini()
        riempiCombo()
        RiempiComboTipologie()

    End Sub


    ''' <summary>
    ''' Sets ModuloROL to 1 only when exactly one Table19 row has CODICE 'ROL', CampoA2 'B' and
    ''' Note2 equal to DatiSoftware's Sblocco value followed by 'MMS'. Under On Error Resume Next a
    ''' failing step skips its assignment, so conta22 stays 0 and an error leaves the module off.
    ''' </summary>
    Private Sub ControllaROL()
        Dim frammento2 As String
        Dim sql As Object

        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'VEDI SE IL ROL SPECIALE E' PRESENTE POI IMPOSTA LA VARIABILE

        sql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        Dim cmdROLB As OleDbCommand = New OleDbCommand(CStr(sql), objConnection)
        Dim readerROLB As OleDbDataReader = cmdROLB.ExecuteReader()
        readerROLB.Read()
        frammento2 = CStr(readerROLB.Item(0))
        readerROLB.Close()

        sql = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2='" & frammento2 & "MMS'"

        Dim cmdROL As OleDbCommand = New OleDbCommand(CStr(sql), objConnection)
        Dim readerROL As OleDbDataReader = cmdROL.ExecuteReader()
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
    ''' The five types offered by ComboBox3; choosing one copies it into TextBox12, whose
    ''' TextChanged sets the field labels and the suggested VAT rate.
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
    ''' Fills the supplier names so that item i of ComboBox2 has its ID in FornitoriID(i); with no
    ''' supplier the box is disabled and shows a notice instead.
    ''' </summary>
    Private Sub riempiCombo()
        Dim varq As Integer

        On Error GoTo Label1
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlA As String = "SELECT count(*) FROM Fornitori"
        Dim cmdC2 As OleDbCommand = New OleDbCommand(sqlA, objConnection)
        Dim readerC2 As OleDbDataReader = cmdC2.ExecuteReader()
        readerC2.Read()
        Dim conta2 As Object = readerC2.Item(0)
        readerC2.Close()

        If conta2 > 0 Then

            sqlA = "SELECT ID,NomeMerce FROM Fornitori"
            Dim cmdA As OleDbCommand = New OleDbCommand(sqlA, objConnection)
            Dim readerA As OleDbDataReader = cmdA.ExecuteReader()
            ' Reads as many rows as the count found, so the list and FornitoriID stay aligned
            ' index by index.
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
    ''' Fills the warehouses in name order, with their IDs in MAGAZZINO at the same index, and
    ''' selects the first. Without any warehouse the load cannot go on: the user can open
    ''' InsMagazzino, with this form minimized, or else the barcode box is disabled.
    ''' </summary>
    Private Sub riempicombomagazzini()
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlC As String = "SELECT count(*) FROM Magazzino"
        Dim cmdC As OleDbCommand = New OleDbCommand(sqlC, objConnection)
        Dim readerC As OleDbDataReader = cmdC.ExecuteReader()
        readerC.Read()
        Dim conta1 As Integer = readerC.Item(0)
        readerC.Close()

        If conta1 > 0 Then
            ComboBox1.Enabled = True
            ComboBox1.Text = ""

            sqlC = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim cmd As OleDbCommand = New OleDbCommand(sqlC, objConnection)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            For varC As Integer = 0 To conta1 - 1 Step 1
                reader.Read()
                ComboBox1.Items.Add(reader.Item(1))
                MAGAZZINO(varC) = reader.Item(0)
            Next
            reader.Close()
            ' Selecting index 0 raises ComboBox1_SelectedIndexChanged_1, which runs provabottone
            ' and calcolagiacenza while objConnection is still open; calcolagiacenza may close it,
            ' so the check below may find it already closed.
            ComboBox1.SelectedIndex = 0
        Else
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
            MsgBox("Prima di poter caricare la merce" & Chr(13) & "bisogna inserire almeno un magazzino.", vbInformation)
            chiudi = 1
            If MsgBox("Si desidera inserire ora un magazzino?", vbYesNo) = vbYes Then
                InsMagazzino.MdiParent = Principale
                InsMagazzino.Show()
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
    ''' Barcode mode: only TextBox1 is editable, and Button4 can generate a code.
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
    ''' Internal-code mode: only TextBox2 is editable; RadioButton1's handler hides Button4.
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
    ''' Resets every box to its starting value and fills both lists again; clearing TextBox1 raises
    ''' its TextChanged, which disables the load.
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
        ' Unchecking and then checking RadioButton1 raises CheckedChanged even when it was already
        ' checked, so TextBox1 is enabled and focused again.
        RadioButton1.Checked = False
        RadioButton1.Checked = True

    End Sub


#Region "MOVIMENTO"
    ''' <summary>
    ''' Writes the goods shown into Merce, with the supplier whose name the box shows, and queues their label.
    ''' </summary>
    Private Sub merce()
        On Error GoTo Err_gestione
        ' IndexOf gives -1 when the name shown is not one of the list, and -1 is then passed in
        ' place of a supplier ID.
        Dim fornitore As Integer = ComboBox2.Items.IndexOf(ComboBox2.Text)
        ScriviMerce(objConnection, Me, If(fornitore < 0, -1, FornitoriID(fornitore)))
        AccodaEtichetta(objConnection, Me)
Err_gestione:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    ''' <summary>
    ''' Writes the CARICO movement of the item for the chosen warehouse on the picker date, then the
    ''' network quantity when the module is on, then the Operazioni line.
    ''' </summary>
    Private Sub movimento()
        On Error GoTo Err_gestione
        Dim raddoppiati As Boolean = False
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Codbar
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        'Codint
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        'Descrizi
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        'Qtamin
        TextBox4.Text = TextBox4.Text.Replace("'", "''")
        'Qtamax
        TextBox5.Text = TextBox5.Text.Replace("'", "''")
        'CodFor
        TextBox6.Text = TextBox6.Text.Replace("'", "''")
        'prezzo acq
        TextBox7.Text = TextBox7.Text.Replace("'", "''")
        'prezzo v
        TextBox8.Text = TextBox8.Text.Replace("'", "''")
        'iva 
        TextBox9.Text = TextBox9.Text.Replace("'", "''")
        'spese
        TextBox10.Text = TextBox10.Text.Replace("'", "''")
        'sconto
        TextBox11.Text = TextBox11.Text.Replace("'", "''")
        'riciclaggio
        TextBox12.Text = TextBox12.Text.Replace("'", "''")
        'qta
        TextBox13.Text = TextBox13.Text.Replace("'", "''")
        'Note
        ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
        ' From here on the boxes hold doubled quotes; raddoppiati tells the error path to undo
        ' them with ripristinaApici.
        raddoppiati = True

        'DIM MERCE MERCEAGGIORNA INCASODISINCRONIZZZAZIONE

        Dim objQuery11 As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim objReader As OleDbDataReader
        Dim objReader2 As OleDbDataReader
        Dim IDMERCE1 As Integer
        Dim IDMAGAZZINO As Integer
        Dim Oggi As Date
        Dim objQuery As OleDbCommand
        Dim objQuery10 As OleDbCommand
        Dim objAdapter1 As OleDbDataAdapter
        Dim sql As String

        ' Button1_Click calls merce first, which writes the item to Merce before this lookup. The
        ' parameter values undo the doubled quotes, so the codes are matched as typed.
        sql = "SELECT ID FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
        objQuery11 = New OleDbCommand(sql, objConnection)
        objQuery11.Parameters.AddWithValue("@codbar", TextBox1.Text.Replace("''", "'"))
        objQuery11.Parameters.AddWithValue("@codint", TextBox2.Text.Replace("''", "'"))
        objReader = objQuery11.ExecuteReader()
        ' leggi riga
        objReader.Read()
        IDMERCE1 = objReader.Item(0)
        objReader.Close()
        ' The warehouse ID is found by the name shown; with two warehouses of the same name, the
        ' first row read is taken.
        sql = "SELECT ID FROM Magazzino WHERE Nome=@nome"
        objQuery11 = New OleDbCommand(sql, objConnection)
        objQuery11.Parameters.AddWithValue("@nome", ComboBox1.Text.Replace("''", "'"))
        objReader2 = objQuery11.ExecuteReader()
        ' leggi riga
        objReader2.Read()
        IDMAGAZZINO = objReader2.Item(0)
        objReader2.Close()
        'giorno e ora del cambiamento scorta
        Oggi = Date.Today.Date
        ' The movement date is the picker's date, with its time dropped.
        Oggi = DateTimePicker1.Value.Date
        ' A load puts the same warehouse in both Magazzino1 and Magazzino2; calcolagiacenza counts
        ' CARICO rows by Magazzino2.
        sql = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (?,?,'CARICO',?,?,?)"
        objQuery = New OleDbCommand(sql, objConnection)
        objQuery.Parameters.AddWithValue("@Merce", IDMERCE1)
        objQuery.Parameters.AddWithValue("@Data", Oggi)
        objQuery.Parameters.AddWithValue("@quantita", CDbl(TextBox13.Text.Replace("''", "'")))
        objQuery.Parameters.AddWithValue("@Magazzino1", IDMAGAZZINO)
        objQuery.Parameters.AddWithValue("@Magazzino2", IDMAGAZZINO)
        objAdapter = CType(objQuery.ExecuteScalar, OleDbDataAdapter)
        'AL RESET 
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The boxes are restored before the network update, so sincronizza reads the codes and the
        ' description as typed.
        ripristinaApici()
        raddoppiati = False

        If ModuloROL = 1 Then
            Call ConnessioneInternet()
            ' Online means the call returned True and at least one of the three low flags is set.
            ' Offline, the local movement is already written, and the form is closed with a
            ' message.
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                ' Without a network ID the network update is skipped without a message.
                If IDRete <> "" Then
                    sincronizza()
                End If
            Else
                MsgBox("Nessuna connessione Internet!" & vbCr & "La merce sarà caricata solamente in locale.", vbCritical)
                Me.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim utente As String
        utente = Principale.TextBox6.Text

        ' The doubling done here is undone inside the parameter values, so the log receives the
        ' text as typed; both boxes are restored right after.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox13.Text = TextBox13.Text.Replace("'", "''")

        ' Ora holds hour and minute without zero padding, so 9:05 is stored as "9:5".
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)"
        objQuery10 = New OleDbCommand(sql, objConnection)
        ' Data is sent as the text of today's date, while the movement above used a Date value.
        objQuery10.Parameters.AddWithValue("@Data", CStr(Now.Date))
        objQuery10.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        ' The quantity is logged with a dot as decimal mark, so '2,5' is written as 2.5; the date
        ' in the text is the picker's full value.
        objQuery10.Parameters.AddWithValue("@testo", "Movimento CARICO merce: " & TextBox1.Text.Replace("''", "'") & "  Q.tà " & TextBox13.Text.Replace("''", "'").Replace(",", ".") & "  Data " & DateTimePicker1.Value & " Magazzino: " & ComboBox1.Text)
        objQuery10.Parameters.AddWithValue("@utente", utente)
        objAdapter1 = CType(objQuery10.ExecuteScalar, OleDbDataAdapter)
        'AL RESET 
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox13.Text = TextBox13.Text.Replace("''", "'")


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


' After an error, the doubled quotes are undone only if they are still in the boxes, any open
' reader and the connection are closed, and the error is reported and logged.
Err_gestione:
        If Err.Number = 0 Then

        Else
            If raddoppiati Then ripristinaApici()
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objReader2 IsNot Nothing AndAlso Not objReader2.IsClosed Then objReader2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCr & vbLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now().Hour & ":" & Now().Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Undoes the quote doubling of movimento on the same boxes it doubled.
    ''' </summary>
    Private Sub ripristinaApici()
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        TextBox4.Text = TextBox4.Text.Replace("''", "'")
        TextBox5.Text = TextBox5.Text.Replace("''", "'")
        TextBox6.Text = TextBox6.Text.Replace("''", "'")
        TextBox7.Text = TextBox7.Text.Replace("''", "'")
        TextBox8.Text = TextBox8.Text.Replace("''", "'")
        TextBox9.Text = TextBox9.Text.Replace("''", "'")
        TextBox10.Text = TextBox10.Text.Replace("''", "'")
        TextBox11.Text = TextBox11.Text.Replace("''", "'")
        TextBox12.Text = TextBox12.Text.Replace("''", "'")
        TextBox13.Text = TextBox13.Text.Replace("''", "'")
        ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
    End Sub

#Region "connessione internet"
    ''' <summary>
    ''' Stores whether a connection is available in Connessione and its flags in StatoInternet, for
    ''' movimento.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim m As Integer
        Connessione = InternetGetConnectedState(m, 0)
        StatoInternet = m
    End Sub
#End Region

#Region "eventi bottone abilita sì e no"

    '++++++++++++++++++++++++++abilitazione e disabilitazione bottone sì e bottone no carico merce dopo la magination text change pratica++++++++++++++
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        provabottone()
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        provabottone()

    End Sub

#End Region

#Region "bottone stampa codice a barre"

    ''' <summary>
    ''' Opens the barcode creator for the kind of code validated in TextBox1_TextChanged, which set
    ''' the caption of Button3; the code is copied into the creator's box after the form is shown.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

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

#End Region

#Region "disabilita scelta con tastiera"
    ''' <summary>
    ''' A warehouse can only be chosen from the list, never typed.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

#End Region

#Region "calcolo giacenza per le operazioni successive"

    ''' <summary>
    ''' Another warehouse changes both whether the load may be saved and the stock shown.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        provabottone()
        calcolagiacenza()
    End Sub

    ''' <summary>
    ''' Shows in TextBox14 the item's stock in the selected warehouse on the picker date: loads plus
    ''' moves in, minus unloads and moves out. Example: CARICO 10, SCARICO 3, SPOSTAMENTO in 4 and
    ''' out 2 give 10 + 4 - (3 + 2) = 9.
    ''' </summary>
    Private Sub calcolagiacenza()
        On Error GoTo Err_gestione


        ' Cleared first, so an error leaves the box empty, and an item not in Merce shows 0.
        TextBox14.Text = ""

        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then


            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim i As Integer
            Dim sql As String
            Dim objQuery As OleDbCommand
            Dim objReader As OleDbDataReader
            Dim objQuery3 As OleDbCommand
            Dim objQuery4, objQuery7, objQuery8 As OleDbCommand
            Dim objReader2, objReader5, objReader6 As OleDbDataReader
            Dim objQuery9 As OleDbCommand
            Dim objReader8 As OleDbDataReader
            Dim objQuery10 As OleDbCommand
            Dim objReader9 As OleDbDataReader
            Dim objReader7 As OleDbDataReader
            Dim IDMERCE As Object
            Dim DaA As String
            Dim Oggi As Object = Date.Today
            DaA = Oggi.Month & "/" & Oggi.Day & "/" & Oggi.Year

            DaA = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
            ' Only this last assignment of DaA is used: the picker date as month/day/year.

            sql = "SELECT count(*) FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
            objQuery = New OleDbCommand(sql, objConnection)
            objQuery.Parameters.AddWithValue("@codbar", TextBox1.Text)
            objQuery.Parameters.AddWithValue("@codint", TextBox2.Text)
            objReader = objQuery.ExecuteReader()
            ' leggi riga
            objReader.Read()
            ' controlla se ci sono record
            i = objReader(0)
            objReader.Close()

            ' An item not yet in Merce has no movements, so its stock is 0 and the queries are
            ' skipped.
            If i < 1 Then

                TextBox14.Text = "0"
                GoTo fine
            Else
            End If


            ' An item already stored lets the quantity be typed.
            TextBox13.Enabled = True

            sql = "SELECT ID FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
            objQuery4 = New OleDbCommand(sql, objConnection)
            objQuery4.Parameters.AddWithValue("@codbar", TextBox1.Text)
            objQuery4.Parameters.AddWithValue("@codint", TextBox2.Text)
            objReader2 = objQuery4.ExecuteReader()
            ' leggi riga
            objReader2.Read()

            IDMERCE = objReader2.Item(0)
            objReader2.Close()

            ' The date goes into the SQL as a Jet #month/day/year# literal, and <= includes the
            ' movements of that day. MAGAZZINO(ComboBox1.SelectedIndex) needs a selected
            ' warehouse; with none, the index -1 raises an error that the handler reports.
            sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<=#" & DaA & "# and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
            objQuery7 = New OleDbCommand(sql, objConnection)
            objReader5 = objQuery7.ExecuteReader()
            ' leggi riga
            objReader5.Read()

            i = objReader5(0)
            objReader5.Close()
            Dim Car As Double = 0
            ' Each sum is read only after a count above zero, because SUM over no rows returns
            ' null, which cannot go into a Double.
            If i > 0 Then

                sql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<=#" & DaA & "# and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                objQuery9 = New OleDbCommand(sql, objConnection)
                objReader8 = objQuery9.ExecuteReader()
                ' leggi riga
                objReader8.Read()

                Car = objReader8(0)
                objReader8.Close()
            End If


            ' Unloads are matched on Magazzino2, as loads are.
            sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<=#" & DaA & "# and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
            objQuery4 = New OleDbCommand(sql, objConnection)
            objReader2 = objQuery4.ExecuteReader()
            ' leggi riga
            objReader2.Read()

            i = objReader2(0)
            objReader2.Close()
            Dim Sca As Double = 0
            If i > 0 Then

                sql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<=#" & DaA & "# and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                objQuery9 = New OleDbCommand(sql, objConnection)
                objReader8 = objQuery9.ExecuteReader()
                ' leggi riga
                objReader8.Read()

                Sca = objReader8(0)
                objReader8.Close()
            End If

            'questosta qui sotto sarebbe lo scarico derivato dallo spostamento e in pratica deve solo essere sottratto 
            'per magazzino1

            'questosta qui sotto sarebbe il carico derivato dallo spostamenti e in pratica deve solo essere aggiunto 
            'per magazzino2
            sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<=#" & DaA & "# and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
            objQuery8 = New OleDbCommand(sql, objConnection)
            objReader6 = objQuery8.ExecuteReader()
            ' leggi riga
            objReader6.Read()

            i = objReader6(0)
            objReader6.Close()
            Dim quantitatrasportdurante As Double = 0
            ' Moves out of this warehouse, with it in Magazzino1, are added one row at a time over
            ' as many rows as the count found.
            If i > 0 Then

                sql = "SELECT Quantita FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<=#" & DaA & "# and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                objQuery10 = New OleDbCommand(sql, objConnection)
                objReader9 = objQuery10.ExecuteReader()

                For c = 0 To i - 1
                    objReader9.Read()
                    Dim victor As Object = objReader9(0)
                    quantitatrasportdurante = quantitatrasportdurante + objReader9(0)
                Next
                objReader9.Close()
            End If

            sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<=#" & DaA & "# and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
            objQuery3 = New OleDbCommand(sql, objConnection)
            objReader7 = objQuery3.ExecuteReader()
            ' leggi riga
            objReader7.Read()

            i = objReader7(0)
            objReader7.Close()
            Dim quantitatrasportaMAGAZZINO2 As Double = 0
            ' Moves into this warehouse, with it in Magazzino2, are added the same way.
            If i > 0 Then

                sql = "SELECT Quantita FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<=#" & DaA & "# and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                objQuery10 = New OleDbCommand(sql, objConnection)
                objReader9 = objQuery10.ExecuteReader()

                For c = 0 To i - 1
                    objReader9.Read()
                    Dim pippo As Object = objReader9(0)
                    quantitatrasportaMAGAZZINO2 = quantitatrasportaMAGAZZINO2 + objReader9(0)
                Next
                objReader9.Close()
            End If

            Dim giacenzasenzasposrtamenti As Double = Car + quantitatrasportaMAGAZZINO2 - (Sca + quantitatrasportdurante)

            ' The Double is turned into text with the current culture's decimal separator.
            TextBox14.Text = giacenzasenzasposrtamenti

' Also reached by GoTo for an item not in Merce, so the connection is closed on both paths.
fine:
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        Else
        End If


Err_gestione:
        If Err.Number = 0 Then
        Else
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCr & vbLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now().Hour & ":" & Now().Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Each change of the quantity checks again whether the load can be saved.
    ''' </summary>
    Private Sub TextBox13_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        provabottone()

    End Sub

    ''' <summary>
    ''' CheckBox1 fills the warehouse list again and selects its first entry.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempicombomagazzini()
    End Sub

    ''' <summary>
    ''' A supplier is chosen from the list only, while code can still write a name into the box as
    ''' text.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Decimal box: a dot gets a warning, and any key that is not numeric, backspace or comma is
    ''' dropped, so decimals are typed with a comma.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If Asc(e.KeyChar) = 46 Then
            MsgBox("Attenziopne!" & vbCr & "Per le cifre decimali utilizzare la virgola.", MsgBoxStyle.Information)
        End If

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            'if " e.KeyChar " is not numeric disable the KeyPress event
            'Asc(8) is "BackSpace" key
            'Asc(44) is Coma KEY ","
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' TextBox9 follows the same key rule as TextBox4.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Asc(e.KeyChar) = 46 Then
            MsgBox("Attenziopne!" & vbCr & "Per le cifre decimali utilizzare la virgola.", MsgBoxStyle.Information)
        End If

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            'if " e.KeyChar " is not numeric disable the KeyPress event
            'Asc(8) is "BackSpace" key
            'Asc(44) is Coma KEY ","
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Both choices clear the form with canc before generating: RadioButton3 gives a 13-digit EAN,
    ''' otherwise a 12-digit code is made.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If RadioButton3.Checked Then
            Select Case MsgBox("Generando un Codice a Barre i dati visualizzati saranno cancellati." & Chr(13) & _
                          "Procedere?", vbYesNo)
                Case vbYes
                    canc()
                    geberaCODBAR()
            End Select
        Else
            Select Case MsgBox("Generando un Codice a Barre i dati visualizzati saranno cancellati." & Chr(13) & _
                "Procedere?", vbYesNo)
                Case vbYes
                    canc()
                    geberaCODBAR2()
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Finds the next free EAN-13 starting with 100. From 1000000000000, or from the highest such
    ''' barcode in Merce, it steps by one until it reaches a number whose last digit is its own
    ''' check digit and which Merce does not hold. On an empty Merce the first is 1000000000009 and
    ''' the next 1000000000016.
    ''' </summary>
    Private Sub geberaCODBAR()
        Dim cd13 As Int64 = 1000000000000
        Dim dispari(13) As Integer 'cifre pari e dispari
        Dim s As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ As String
        SQ = "SELECT count(*) FROM Merce WHERE CODBAR LIKE '100%' AND Len(CODBAR)=13"
        Dim ncod As New OleDbCommand(SQ, objConnection)
        Dim track9 As OleDbDataReader
        track9 = ncod.ExecuteReader()
        track9.Read()
        Dim cercaCODBAR = track9.Item(0)
        track9.Close()

        If cercaCODBAR > 0 Then
            Dim SQ9 As String
            ' The codes compared all have 13 characters and begin with 100, so the highest text is
            ' also the highest number.
            SQ9 = "SELECT MAX(CODBAR) FROM Merce WHERE CODBAR LIKE '100%' AND Len(CODBAR)=13"
            Dim command9 As New OleDbCommand(SQ9, objConnection)
            'apro reader
            Dim reader9 As OleDbDataReader
            reader9 = command9.ExecuteReader()
            reader9.Read()
            cd13 = reader9.Item(0)
            reader9.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Dim tm1 As Integer
        ' The For works as an open loop: X is reset to 0 after each rejected number and set to 3
        ' on success, so Next ends it.
        For X = 0 To 3
            For Q = 1 To 13
                dispari(Q) = Int(cd13.ToString().Chars(Q - 1).ToString)
            Next
            Dim somma_dispari As Integer = dispari(1) + dispari(3) + dispari(5) + dispari(7) + dispari(9) + dispari(11)
            Dim somma_pari As Integer = dispari(2) + dispari(4) + dispari(6) + dispari(8) + dispari(10) + dispari(12)
            ' The same weights as controllaseEAN: the even places count three times.
            tm1 = 3 * somma_pari + somma_dispari

            For i = 0 To 10
                Dim dd As Integer
                Math.DivRem(tm1 + i, 10, dd)
                If dd = 0 Then
                    s = i
                    Exit For
                End If
            Next i

            ' The highest code already used has a matching check digit but already exists, so it
            ' is passed by one and the search goes on.
            If s = dispari(13) Then

                'il codice non esiste nel magazzino, può essere alienato
                If controlloESISTENZA(cd13) = 1 Then
                    ' Setting TextBox1 raises TextBox1_TextChanged, which looks the new code up
                    ' and enables the load.
                    TextBox1.Text = cd13
                    X = 3
                Else
                    cd13 = cd13 + 1
                    X = 0
                End If
            Else
                cd13 = cd13 + 1
                X = 0
            End If
        Next
    End Sub
     
    ''' <summary>
    ''' The same search for 12-digit codes with the weights of controllaseUPC, where the odd places
    ''' count three times; on an empty Merce the first code is 100000000007.
    ''' </summary>
    Private Sub geberaCODBAR2()
        Dim cd12 As Int64 = 100000000000
        Dim dispari(12) As Integer 'cifre pari e dispari
        Dim s As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ As String
        SQ = "SELECT count(*) FROM Merce WHERE CODBAR LIKE '100%' AND Len(CODBAR)=12"
        Dim ncod As New OleDbCommand(SQ, objConnection)
        Dim track9 As OleDbDataReader
        track9 = ncod.ExecuteReader()
        track9.Read()
        Dim cercaCODBAR = track9.Item(0)
        track9.Close()

        If cercaCODBAR > 0 Then
            Dim SQ9 As String
            SQ9 = "SELECT MAX(CODBAR) FROM Merce WHERE CODBAR LIKE '100%' AND Len(CODBAR)=12"
            Dim command9 As New OleDbCommand(SQ9, objConnection)
            'apro reader
            Dim reader9 As OleDbDataReader
            reader9 = command9.ExecuteReader()
            reader9.Read()
            cd12 = reader9.Item(0)
            reader9.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Dim tm1 As Integer
        For X = 0 To 3
            For Q = 1 To 12
                dispari(Q) = Int(cd12.ToString().Chars(Q - 1).ToString)
            Next
            Dim somma_dispari As Integer = dispari(1) + dispari(3) + dispari(5) + dispari(7) + dispari(9) + dispari(11)
            Dim somma_pari As Integer = dispari(2) + dispari(4) + dispari(6) + dispari(8) + dispari(10)
            tm1 = 3 * somma_dispari + somma_pari

            For i = 0 To 10
                Dim dd As Integer
                Math.DivRem(tm1 + i, 10, dd)
                If dd = 0 Then
                    s = i
                    Exit For
                End If
            Next i

            If s = dispari(12) Then

                'il codice non esiste nel magazzino, può essere alienato
                If controlloESISTENZA(cd12) = 1 Then
                    TextBox1.Text = cd12
                    X = 3
                Else
                    cd12 = cd12 + 1
                    X = 0
                End If
            Else
                cd12 = cd12 + 1
                X = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns 1 when Merce holds no item with this barcode, and 0 when it does.
    ''' </summary>
    Function controlloESISTENZA(ByVal numero As Object) 'CONTROLLA ESISTENZA CODICE NEL DB
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ8 As String = "SELECT count(*) FROM Merce WHERE CODBAR=@codbar"
        Dim ncod8 As New OleDbCommand(SQ8, objConnection)
        ncod8.Parameters.AddWithValue("@codbar", Convert.ToString(numero))
        Dim track8 As OleDbDataReader
        track8 = ncod8.ExecuteReader()
        track8.Read()
        Dim cercaCODBAR = track8.Item(0)
        track8.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If cercaCODBAR > 0 Then
            Return 0
        Else
            Return 1
        End If
    End Function
 
    ''' <summary>
    ''' Runs after Load: the 2.0 flag; the field labels from Table04 when Principale's title lacks
    ''' 'Ottica'; the barcode of the price-list row when the form was not opened from the menu; and
    ''' the VAT rates.
    ''' </summary>
    Private Sub CaricoMerce_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        controllo2_0()
        If Principale.Text.Contains("Ottica") = False Then
            AssegnaDatiMerce()
        End If

        If Principale.CaricoINS.Text = "Menu" Then

        Else
            CaricaDaListino()
        End If

        riempiiva()

    End Sub

    ''' <summary>
    ''' Adds the four VAT rates held by Principale; Shown is raised once per form instance, so they
    ''' are added once.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox4.Items.Add(Principale.IVA1.Text)
        ComboBox4.Items.Add(Principale.IVA2.Text)
        ComboBox4.Items.Add(Principale.IVA3.Text)
        ComboBox4.Items.Add(Principale.IVA4.Text)
    End Sub

    ''' <summary>
    ''' Column 1 of SfogliaListini's current row is taken as the barcode; setting it runs the
    ''' lookup, and when CaricoINS is 'Listini' TextBox1_TextChanged accepts it whatever its check
    ''' digit.
    ''' </summary>
    Private Sub CaricaDaListino()
        TextBox1.Text = SfogliaListini.DataGridView1.Item(1, SfogliaListini.DataGridView1.CurrentRow.Index).Value
    End Sub

    ''' <summary>
    ''' Names the six free fields from columns 2 to 7 of row 1 of Table04; a blank name, or no such
    ''' row, gives 'Dato 01' to 'Dato 06'.
    ''' </summary>
    Private Sub AssegnaDatiMerce()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ8 As String = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""
        Dim ncod8 As New OleDbCommand(SQ8, objConnection)
        Dim track8 As OleDbDataReader
        track8 = ncod8.ExecuteReader()
        track8.Read()
        Dim cercaCODBAR As Integer = track8.Item(0)
        track8.Close()

        If cercaCODBAR > 0 Then

            SQ8 = "SELECT * FROM Table04 WHERE ID=" & 1 & ""
            Dim ncod As New OleDbCommand(SQ8, objConnection)
            Dim track9 As OleDbDataReader
            track9 = ncod.ExecuteReader()
            track9.Read()
            Label5.Text = track9.Item(2).ToString.TrimStart(" ").TrimEnd(" ")
            If Label5.Text = "" Then
                Label5.Text = "Dato 01"
            End If
            Label6.Text = track9.Item(3).ToString.TrimStart(" ").TrimEnd(" ")
            If Label6.Text = "" Then
                Label6.Text = "Dato 02"
            End If
            Label7.Text = track9.Item(4).ToString.TrimStart(" ").TrimEnd(" ")
            If Label7.Text = "" Then
                Label7.Text = "Dato 03"
            End If
            Label10.Text = track9.Item(5).ToString.TrimStart(" ").TrimEnd(" ")
            If Label10.Text = "" Then
                Label10.Text = "Dato 04"
            End If
            Label11.Text = track9.Item(6).ToString.TrimStart(" ").TrimEnd(" ")
            If Label11.Text = "" Then
                Label11.Text = "Dato 05"
            End If
            Label12.Text = track9.Item(7).ToString.TrimStart(" ").TrimEnd(" ")
            If Label12.Text = "" Then
                Label12.Text = "Dato 06"
            End If
            track9.Close()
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
    ''' controlloDUE_ZERO becomes 1 only when exactly one Table19 row has CODICE '2.0'; otherwise it
    ''' is 0.
    ''' </summary>
    Private Sub controllo2_0()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ8 As String = "SELECT count(*) FROM Table19 WHERE CODICE='" & "2.0" & "'"
        Dim ncod8 As New OleDbCommand(SQ8, objConnection)
        Dim track8 As OleDbDataReader
        track8 = ncod8.ExecuteReader()
        track8.Read()
        Dim cercaCODBAR = track8.Item(0)
        track8.Close()

        If cercaCODBAR = 1 Then
            controlloDUE_ZERO = 1
        Else
            controlloDUE_ZERO = Nothing
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
     
     
    ''' <summary>
    ''' Lower-case letters are turned into capitals as they are typed, so the type matches the names
    ''' tested in TextBox12_TextChanged.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    ''' <summary>
    ''' Codes 97 to 122 (a to z) lose 32, so 'a' (97) becomes 'A' (65); every other code passes
    ''' unchanged.
    ''' </summary>
    Function Maius(ByVal KeyAscii As Integer)
        Maius = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
    End Function

    ''' <summary>
    ''' The default labels are restored first, then each type renames them and suggests a VAT rate:
    ''' IVA2 for every listed type except SOLE, which takes IVA4. Any other text leaves the rate as
    ''' it was.
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged
        Label5.Text = "Calibro"
        Label10.Text = "Ponte"
        Label6.Text = "Asta"

        Select Case TextBox12.Text
            Case "LAC"
                Label5.Text = "Materiale"
                Label6.Text = "R.Base"
                Label10.Text = "Diametro"
                ComboBox4.Text = Principale.IVA2.Text
            Case "LENTE"
                Label5.Text = "Trattamento"
                Label6.Text = "Cilindro"
                Label10.Text = "Diametri"
                ComboBox4.Text = Principale.IVA2.Text
            Case "SOLUZIONE"
                Label5.Text = "-"
                Label6.Text = "-"
                Label10.Text = "-"
                ComboBox4.Text = Principale.IVA2.Text
            Case "VISTA"
                ComboBox4.Text = Principale.IVA2.Text
            Case "SOLE"
                ComboBox4.Text = Principale.IVA4.Text
        End Select
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        TextBox12.Text = ComboBox3.Text
    End Sub

    ''' <summary>
    ''' Adds the loaded quantity to the shop's row for this barcode in the network table, or creates
    ''' that row. The table name comes from IDRete, and the values from TextBox1, TextBox3 and
    ''' TextBox13.
    ''' </summary>
    Private Sub sincronizza()
        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If

        Dim SQ8 As String

        SQ8 = "SELECT count(*) FROM `TAB" & IDRete & "` WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"
        Dim ncod8 As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection3)
        ncod8.Parameters.AddWithValue("@codbar", TextBox1.Text)
        ncod8.Parameters.AddWithValue("@nomelocale", NomeLocale)
        Dim track8 As MySql.Data.MySqlClient.MySqlDataReader
        track8 = ncod8.ExecuteReader()

        track8.Read()
        Dim cercaCODBAR As Integer = track8.Item(0)
        track8.Close()

        If cercaCODBAR > 0 Then

            SQ8 = "SELECT Qt FROM `TAB" & IDRete & "` WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"
            Dim ncod As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection3)
            ncod.Parameters.AddWithValue("@codbar", TextBox1.Text)
            ncod.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Dim track9 As MySql.Data.MySqlClient.MySqlDataReader
            track9 = ncod.ExecuteReader()
            track9.Read()

            Dim qtnum As Double = track9.Item(0)

            track9.Close()

            ' TextBox13 is converted with the current culture, so '2,5' is 2.5; with Qt at 5 the
            ' row becomes 7.5, written with a dot.
            Dim num As Double = qtnum + (TextBox13.Text * 1)

            ' The date is written as year-month-day without zero padding.
            SQ8 = "UPDATE `TAB" & IDRete & "` SET `Qt`='" & num.ToString.Replace(",", ".") & " ', Data='" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "' WHERE `CodBar`=@codbar AND `NomeLocale`= @nomelocale"
            Dim command As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection3)
            command.Parameters.AddWithValue("@codbar", TextBox1.Text)
            command.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Dim adapterA As MySql.Data.MySqlClient.MySqlDataAdapter
            adapterA = command.ExecuteScalar()
        Else
            SQ8 = "INSERT INTO `TAB" & IDRete & "` (`ID`, `Qt`, `CodBar`, `Descr`, `NomeLocale`, `Data`) VALUES "
            SQ8 = SQ8 & "(NULL,'" & (TextBox13.Text * 1).ToString.Replace(",", ".") & "',@codbar,@descr,@nomelocale,'" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "');"
            Dim command As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection3)
            command.Parameters.AddWithValue("@codbar", TextBox1.Text)
            command.Parameters.AddWithValue("@descr", TextBox3.Text)
            command.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Dim adapterA As MySql.Data.MySqlClient.MySqlDataAdapter
            adapterA = command.ExecuteScalar()
        End If

        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If


    End Sub

    ''' <summary>
    ''' The print-queue button is enabled and disabled together with the barcode print button.
    ''' </summary>
    Private Sub Button3_EnabledChanged(sender As Object, e As EventArgs) Handles Button3.EnabledChanged
        If Button3.Enabled = True Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        zCodaStampaCodBar.MdiParent = Principale
        zCodaStampaCodBar.Show()
    End Sub

    Private Sub ComboBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Writes the item shown and its CARICO movement, then shows its new stock.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' merce must run first, because movimento looks up the item's ID in Merce by its codes.
        Call merce()
        Call movimento()
        Call calcolagiacenza()
        ' Resetting the quantity disables the load again through provabottone, so a second click
        ' cannot repeat the same load.
        TextBox13.Text = "0"
        MsgBox("La merce è stata caricata.")
        Call provabottone()
    End Sub

    ''' <summary>
    ''' An internal code typed in enables the load as a barcode does.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        provabottone()
    End Sub

    Private Sub attivasecondostep()
        DateTimePicker1.Enabled = True
        ' Selecting the first warehouse raises SelectedIndexChanged, which recomputes the stock.
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' TextBox1_TextChanged calls this after provabottone, so a code that fails its check digit
    ''' leaves the load disabled even when the quantity and warehouse would allow it.
    ''' </summary>
    Private Sub disattivasecondostep()
        DateTimePicker1.Enabled = False
        Button1.Enabled = False
    End Sub

    ''' <summary>
    ''' Button1 is enabled for a positive quantity, a chosen warehouse and a complete barcode or
    ''' an internal code.
    ''' </summary>
    Private Sub provabottone()
        ' A quantity that is not a number counts as 0. Example: '3' with a warehouse chosen and a
        ' 13-digit barcode enables the load, while '' or 'x' does not.
        Dim R1 As Object = TextBox13.Text
        If IsNumeric(R1) = False Then
            R1 = "0"
        End If

        ' Only the length of the barcode is tested here; its check digit is judged in
        ' TextBox1_TextChanged.
        If CDbl(R1) > 0 And ComboBox1.Enabled = True And ComboBox1.Text <> "" And _
           (TextBox1.Text.Length = LUNGHEZZA Or TextBox1.Text.Length = 12 Or TextBox2.Text <> "") Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the item fields and keeps the codes, for a code that Merce does not hold.
    ''' </summary>
    Private Sub canc2()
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
        TextBox26.Text = ""
        ComboBox2.Text = ""
        ComboBox4.Text = ""
    End Sub

End Class
