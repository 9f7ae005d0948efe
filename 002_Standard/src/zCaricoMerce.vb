' Handles barcode entry on a goods-loading form. Typed keys in TextBox1 are limited to digits, and
' each text change checks the code as a 12-digit UPC-A or an EAN-13 by its check digit. A valid
' code triggers ricercalistino, as does a code of the right length alone when Principale.CaricoINS
' reads "Listini". ricercalistino looks the barcode up in the Listini table over OleDb and, only
' if it is absent there, in the Merce table over MySQL, then calls riempicampi or
' riempicampidamerce. The lookup uses the shared objConnection and objConnection2, opening them if
' closed and closing them when done.
Imports InventoryClass
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Data.SqlClient
Imports System.Printing.PrintQueue
Imports System.Drawing.Printing
Imports System.Net

Partial Public Class zCaricoMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls of the form; WithEvents lets the Handles clauses below attach TextBox1's key and
    ''' text events.
    ''' </summary>
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Public WithEvents TCP00 As System.Net.WebClient

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only digits, backspace (code 8) and Enter (13) get through; any other key is marked
        ' handled and never reaches the box.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' A barcode typed anew is another article: the internal code of the one shown goes.
        If RadioButton1.Checked = True Then TextBox2.Text = ""

        ' A valid UPC is looked up, the second step is enabled and Button3 offers a UPC label.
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

        ' In this mode length alone decides, without the check digit, so a code whose last digit
        ' is wrong is still looked up; a valid code is looked up a second time here.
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

        ' Runs on every change, whether or not a code was recognised.
        calcolagiacenza()

    End Sub

    ''' <summary>
    ''' Returns 1 when TextBox1 holds 12 digits whose last one matches the UPC-A check digit,
    ''' otherwise 0; the return type is undeclared, so callers compare the result with 1.
    ''' </summary>
    Public Function controllaseUPC()
        If TextBox1.Text.Length = 12 Then
            ' Slots 1 to 12 match each digit's position, and slot 0 stays unused. Int on each
            ' character expects digits only, as the KeyPress filter supplies for typed input.
            Dim numeri(12) As Integer
            For i = 1 To 12
                numeri(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next
            Dim sommatedispari As Integer = numeri(1) + numeri(3) + numeri(5) + numeri(7) + numeri(9) + numeri(11)
            Dim sommateripari As Integer = numeri(2) + numeri(4) + numeri(6) + numeri(8) + numeri(10)
            ' Odd positions weigh 3, even ones 1, and the twelfth digit is the check digit.
            ' Example 036000291452: odd 0+6+0+2+1+5=14, even 3+0+0+9+4=16, so 3*14+16=58.
            Dim sommafinale As Integer = 3 * sommatedispari + sommateripari
            Dim risultato As Integer = Nothing
            Dim cifracheck As Integer = Nothing
            ' The check digit is the smallest c that brings the sum to a multiple of 10; for 58 it
            ' is 2, equal to the last digit, so the code is valid. Some c from 0 to 9 always
            ' works, so c never reaches 10.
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
    ''' Returns 1 only for 13 digits with a matching EAN-13 check digit, 0 otherwise; the method
    ''' works like controllaseUPC.
    ''' </summary>
    Public Function controllaseEAN()
        If TextBox1.Text.Length = 13 Then
            Dim numeri(13) As Integer
            For i = 1 To 13
                numeri(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next
            Dim sommatedispari As Integer = numeri(1) + numeri(3) + numeri(5) + numeri(7) + numeri(9) + numeri(11)
            Dim sommateripari As Integer = numeri(2) + numeri(4) + numeri(6) + numeri(8) + numeri(10) + numeri(12)
            ' The weights are swapped from UPC: even positions weigh 3. Example 4006381333931: odd
            ' 4+0+3+1+3+9=20, even 0+6+8+3+3+3=23, 3*23+20=89, so the check digit is 1, equal to
            ' the thirteenth digit.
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
    ''' Listini has priority for the barcode in TextBox1, and Merce is consulted only when Listini
    ''' has no row for it. Any runtime error jumps to Error_, skipping the remaining steps, the
    ''' closing lines included.
    ''' </summary>
    Private Sub ricercalistino()
        On Error GoTo Error_
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
        ' OleDb binds the ? placeholder by position, so the name given to AddWithValue is only a
        ' label.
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
            ' A row matches on the barcode or on the internal code in TextBox2; rows with an empty
            ' stored code are excluded, so a blank column never matches a blank box.
            commandString = "SELECT count(*) FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
            Dim cmd As New MySqlCommand(commandString, objConnection)
            cmd.Parameters.AddWithValue("@codbar", TextBox1.Text)
            cmd.Parameters.AddWithValue("@codint", TextBox2.Text)
            Dim rdr As MySqlDataReader = cmd.ExecuteReader
            rdr.Read()
            conta = rdr(0)
            rdr.Close()
            ' One match fills the form, and no match clears it for a new product; several
            ' matches leave the fields as they are.
            If conta < 2 Then 'se è un vecchio riempiamo i dati con la funzione al posto opportuno
                riempicampidamerce()
            End If
        End If
        ' Both connections are closed after every completed lookup, and the checks at the top
        ' reopen them on the next call.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()

' The normal path also falls through to this label; Err.Number is 0 then, and nothing is shown or
' logged.
Error_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str$(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            ' Each error appends one line to Error.log in the application folder, with
            ' day/month/year and hour:minute taken from separate reads of the clock.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description & Chr(13) + Chr(10))
        Else

        End If

    End Sub

End Class
