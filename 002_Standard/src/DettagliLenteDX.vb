' Lets the user view, fill in and save right-lens details in the DettaglioLenteDX table of the
' Access database whose path the main form shows, keyed by the lens id that SchedaCliente holds.
' When the form is first shown, it copies client and frame fields from SchedaCliente, loads any
' saved row and fills the distance list. salva then updates or inserts that row and writes a line
' to Operazioni. Lens fields can also be filled in three other ways: from a scanned EAN-13 or
' UPC-A code looked up in Merce or in Listini, from a prescription row of SchedaCliente's grid, or
' from quick lists of values already saved. Each database method opens its connection if it is
' closed and closes it at the end of a normal run.
Imports System.Data.OleDb.OleDbConnection
Imports System.IO
Imports System.Math
Imports System.Data.Sql
Imports MySql.Data
Imports MySql.Data.MySqlClient

Public Class DettagliLenteDX

    ''' <summary>
    ''' Built once when the form is constructed, so it uses the database path that
    ''' Principale.TextBox5 holds at that moment. caricalente, salva, riempiLENTEdamerce and
    ''' RiempiComboRapide all share it.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Points at Upgrade.mdb beside the executable and is used only by riempiLENTEdalistini to read
    ''' the Listini table.
    ''' </summary>
    Dim objConnection2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb" & ";Persist Security Info=False")
    ''' <summary>
    ''' Lens key, copied from SchedaCliente.TextBox47 in the Shown handler. caricalente and salva
    ''' match DettaglioLenteDX.Lente against it, so both depend on Shown having run first.
    ''' </summary>
    Dim IDLente

    ''' <summary>
    ''' Set from the third column of the loaded row in caricalente.
    ''' </summary>
    Dim ID

    Private Sub DettagliLenteDX_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Called from the Shown handler, which fires only on the form's first display, so the three
    ''' distances are added once per form instance.
    ''' </summary>
    Private Sub RiempiCombobox1()
        ComboBox1.Items.Add("Lontano")
        ComboBox1.Items.Add("Medio")
        ComboBox1.Items.Add("Vicino")
        ' SelectionStart is the caret position in the text part, used here as an index; with no
        ' text typed it is 0, which picks Lontano.
        ComboBox1.SelectedIndex = ComboBox1.SelectionStart
    End Sub
    ''' <summary>
    ''' Copies the frame fields as they stand at display time. TextBox12 and TextBox13 later go into
    ''' the Operazioni text that salva writes.
    ''' </summary>
    Private Sub caricamontatura()
        TextBox11.Text = SchedaCliente.TextBox11.Text
        TextBox12.Text = SchedaCliente.TextBox12.Text
        TextBox13.Text = SchedaCliente.TextBox13.Text
        TextBox14.Text = SchedaCliente.TextBox14.Text
        TextBox15.Text = SchedaCliente.TextBox15.Text
        TextBox16.Text = SchedaCliente.TextBox16.Text
        TextBox17.Text = SchedaCliente.TextBox17.Text
        TextBox19.Text = SchedaCliente.TextBox19.Text
        TextBox20.Text = SchedaCliente.TextBox20.Text
    End Sub
    ''' <summary>
    ''' The client's TextBox1 and TextBox2 are copied so that salva can name the client in its log
    ''' line.
    ''' </summary>
    Private Sub caricacliente()
        TextBox1.Text = SchedaCliente.TextBox1.Text
        TextBox2.Text = SchedaCliente.TextBox2.Text
    End Sub
    ''' <summary>
    ''' Counts first, so when IDLente has no row the boxes keep their current text and no read is
    ''' attempted on an empty result.
    ''' </summary>
    Private Sub caricalente()

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If
        Dim sql As String = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("?", IDLente)
        Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
        Dim contatore As Integer
        dr.Read()
        contatore = dr(0)
        dr.Close()
        If contatore > 0 Then
            sql = "SELECT * FROM DettaglioLenteDX WHERE Lente=?"
            Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection)
            cmd2.Parameters.AddWithValue("?", IDLente)
            Dim dr2 As OleDb.OleDbDataReader = cmd2.ExecuteReader
            dr2.Read()
            ' Only the first matching row is read. Columns 2 to 15 are taken by position, in the
            ' same order that AggiungiCampiLente lists the boxes, so a load followed by a save
            ' puts each value back in its own column.
            ID = dr2(2)
            ' Unlike the Merce and Listini loaders, this code calls no ToString, so each value
            ' reaches Text through VB's late-bound conversion.
            TextBox3.Text = dr2(2)
            TextBox4.Text = dr2(3)
            TextBox5.Text = dr2(4)
            TextBox6.Text = dr2(5)
            TextBox7.Text = dr2(6)
            TextBox8.Text = dr2(7)
            TextBox9.Text = dr2(8)
            TextBox10.Text = dr2(9)
            TextBox18.Text = dr2(10)
            TextBox21.Text = dr2(11)
            TextBox22.Text = dr2(12)
            TextBox23.Text = dr2(13)
            TextBox24.Text = dr2(14)
            TextBox29.Text = dr2(15)
            dr2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If


    End Sub
    ''' <summary>
    ''' Saves first. Then, only when the main form's status label reads exactly "Rete On Line ON",
    ''' it passes SchedaCliente.TextBox35 to SincronizzaAOL.ModClienteAOL.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        salva()
        If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
            SincronizzaAOL.ModClienteAOL(SchedaCliente.TextBox35.Text)
        End If
    End Sub
    ''' <summary>
    ''' OleDb binds "?" markers by position, not by name, so this box order must match TipoLente,
    ''' Fornitore, TipoIndice, Trattamento, Colorazione, Lotto, Sfero, Cyl, Asse, Addd, Dp, TI,
    ''' Diametri, ClesseFiltro in both statements of salva. All fourteen values are passed as text.
    ''' </summary>
    Private Sub AggiungiCampiLente(ByVal comando As OleDb.OleDbCommand)
        For Each campo As TextBox In New TextBox() {TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox18, TextBox21, TextBox22, TextBox23, TextBox24, TextBox29}
            comando.Parameters.AddWithValue("?", campo.Text)
        Next
    End Sub
    ''' <summary>
    ''' Upserts the row for IDLente: the count chooses between UPDATE and INSERT, and the chosen
    ''' branch sets the verb used in the Operazioni entry.
    ''' </summary>
    Private Sub salva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("?", IDLente)
        Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
        Dim contatore As Integer
        dr.Read()
        contatore = dr(0)
        dr.Close()
        Dim operazione As String
        ' If several rows share the same Lente, the UPDATE changes all of them.
        If contatore > 0 Then
            sql = "UPDATE DettaglioLenteDX SET "
            sql += "TipoLente=?,Fornitore=?, TipoIndice=?,"
            sql += "Trattamento=?,Colorazione=?,Lotto=?,"
            sql += "Sfero=?,Cyl=?,Asse=?,"
            sql += "Addd=?,Dp=?,TI=?,"
            sql += "Diametri=?,ClesseFiltro=? "
            sql += "WHERE Lente=?"
            Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection)
            AggiungiCampiLente(cmd2)
            ' The key is bound last here because WHERE Lente=? is the fifteenth marker.
            cmd2.Parameters.AddWithValue("?", IDLente)
            Dim dr2 As OleDb.OleDbDataAdapter = cmd2.ExecuteScalar
            operazione = "Modificato il"
        Else
            sql = "INSERT INTO DettaglioLenteDX  (Lente,TipoLente,Fornitore, TipoIndice,Trattamento,Colorazione, Lotto,"
            sql += "Sfero,Cyl, Asse,Addd,Dp, TI,Diametri,ClesseFiltro) VALUES "
            sql += "(?,?,?,?,"
            sql += "?,?,?,?,"
            sql += "?,?,?,?,"
            sql += "?,?,?)"
            Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection)
            ' Lente is first in the column list, so the key is bound before the fourteen fields.
            cmd2.Parameters.AddWithValue("?", IDLente)
            AggiungiCampiLente(cmd2)
            Dim dr2 As OleDb.OleDbDataAdapter = cmd2.ExecuteScalar
            operazione = "Salvato il"
        End If
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If
        Dim utente As String = Principale.TextBox6.Text
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        cmd = New OleDb.OleDbCommand(sql, objConnection)
        ' Now.Date carries a midnight time, so CStr yields only the date, in the current culture's
        ' format.
        cmd.Parameters.AddWithValue("?", CStr(Now.Date))
        ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        cmd.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
        ' Produces text such as "Salvato il dettaglio Lente DX (x y) del Cliente: a b", built from
        ' the frame fields TextBox12 and TextBox13 and the client fields TextBox1 and TextBox2.
        cmd.Parameters.AddWithValue("?", operazione & " dettaglio Lente DX (" & TextBox12.Text & " " & TextBox13.Text & ") del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        cmd.Parameters.AddWithValue("?", utente)
        Dim dr3 As OleDb.OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If
        MsgBox("Dettagli Salvati.")
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If
    End Sub

    Private Sub TextBox88_TextChanged(sender As Object, e As EventArgs) Handles TextBox88.TextChanged
        ' VB And/Or do not short-circuit, so both check functions run on every keystroke. Each one
        ' returns 0 for the wrong length, which is why each keeps its own length test. A 12 or 13
        ' character code containing a non-digit makes the check return 0.
        If (TextBox88.Text.Length = 12 And controllaseUPC(TextBox88.Text) = 1) Or (TextBox88.Text.Length = 13 And controllaseEAN(TextBox88.Text) = 1) Then
            ' RadioButton4 selects the Merce table of the main database; otherwise the code
            ' searches Listini in Upgrade.mdb.
            If RadioButton4.Checked Then
                riempiLENTEdamerce()
            Else
                riempiLENTEdalistini()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Fills lens boxes from the first Merce row whose CODBAR equals the scanned code and whose
    ''' Campo10 is 'LENTE'. Any run-time error jumps to err_handler, which shows a message and
    ''' appends a line to Error.log beside the executable.
    ''' </summary>
    Private Sub riempiLENTEdamerce()
        On Error GoTo err_handler
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If
        Dim sql As String = "SELECT count(*) FROM Merce WHERE CODBAR=? AND Campo10='LENTE'"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("?", TextBox88.Text)
        Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
        Dim contatore
        dr.Read()
        contatore = dr(0)
        dr.Close()
        If contatore > 0 Then
            sql = "SELECT * FROM Merce WHERE CODBAR=? AND Campo10='LENTE'"
            Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection)
            cmd2.Parameters.AddWithValue("?", TextBox88.Text)
            Dim dr2 As OleDb.OleDbDataReader = cmd2.ExecuteReader
            dr2.Read()

            ' ToString turns a null column into an empty string. Only six boxes are set here; the
            ' others keep their text.
            TextBox3.Text = dr2(3).ToString
            TextBox4.Text = dr2(17).ToString
            TextBox10.Text = dr2(6).ToString
            TextBox7.Text = dr2(11).ToString
            TextBox6.Text = dr2(5).ToString
            TextBox24.Text = dr2(10).ToString
            dr2.Close()
        Else
            MsgBox("LENTE non presente.", MsgBoxStyle.Exclamation)

        End If
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If
' This label is also reached by falling through on success; Err.Number is then 0, so nothing is
' shown or logged.
err_handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogLocation As String = Application.StartupPath & "\Error.log"

            ' Each entry starts with day/month/year and "Ora:" hour:minute, none zero-padded, and
            ' ends with CR LF so that every error takes one line.
            File.AppendAllText(fileLogLocation, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        Else
        End If
        ' After an error the jump skips the close in the body, so this check is what closes the
        ' connection in that case.
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If
    End Sub
    ''' <summary>
    ''' Same flow as riempiLENTEdamerce, but it reads Listini through objConnection2, matches on
    ''' CODBAR alone and sets five boxes; TextBox10 is left as it is.
    ''' </summary>
    Private Sub riempiLENTEdalistini()
        On Error GoTo err_handler
        If objConnection2.State = ConnectionState.Closed Then

            objConnection2.Open()

        End If
        Dim sql As String = "SELECT count(*) FROM Listini WHERE CODBAR=?"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection2)
        cmd.Parameters.AddWithValue("?", TextBox88.Text)
        Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
        Dim contatore
        dr.Read()
        contatore = dr(0)
        dr.Close()
        If contatore > 0 Then
            sql = "SELECT * FROM Listini WHERE CODBAR=?"
            Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection2)
            cmd2.Parameters.AddWithValue("?", TextBox88.Text)
            Dim dr2 As OleDb.OleDbDataReader = cmd2.ExecuteReader
            dr2.Read()

            TextBox3.Text = dr2(3).ToString
            TextBox4.Text = dr2(12).ToString
            TextBox24.Text = dr2(5).ToString
            TextBox7.Text = dr2(7).ToString
            TextBox6.Text = dr2(4).ToString
            dr2.Close()
        Else
            MsgBox("LENTE non presente.", MsgBoxStyle.Exclamation)

        End If
        If objConnection2.State = ConnectionState.Open Then

            objConnection2.Close()

        End If
err_handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogLocation As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(fileLogLocation, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        Else
        End If
        If objConnection2.State = ConnectionState.Open Then

            objConnection2.Close()

        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when the text is 13 digits and the last digit equals the EAN-13 check digit
    ''' computed from the first twelve, otherwise 0. The result is an untyped Object holding an
    ''' Integer.
    ''' </summary>
    Function controllaseEAN(ByVal textboxbb As String)

        Dim ean_array(13) As Integer
        Dim ctrl As Integer

        Dim cifra_controllo As Integer

        Dim pari, dispari, somma_ponderata As Integer
        If textboxbb.Length = 13 Then
            ' Digits fill indexes 1 to 13 and index 0 is unused, so the odd and even sums below
            ' use 1-based positions.
            For contatore = 1 To 13 Step 1
                ' A non-digit returns 0 before Int runs, so letters never cause a conversion
                ' error.
                If textboxbb(contatore - 1) < "0"c Or textboxbb(contatore - 1) > "9"c Then Return 0
                ean_array(contatore) = Int(textboxbb.Substring(contatore - 1, 1).ToString)
            Next contatore
            ' Even positions 2 to 12 weigh 3 and odd positions weigh 1. Example 1234567890128: odd
            ' 1+3+5+7+9+1=26, even 2+4+6+8+0+2=22, weighted 3×22+26=92.
            dispari = ean_array(1) + ean_array(3) + ean_array(5) + ean_array(7) + ean_array(9) + ean_array(11)
            pari = ean_array(2) + ean_array(4) + ean_array(6) + ean_array(8) + ean_array(10) + ean_array(12)
            somma_ponderata = 3 * pari + dispari

            ' Finds the smallest digit that brings the sum to a multiple of 10; for 92 that digit
            ' is 8, which matches the thirteenth digit, so the code passes. Some digit from 0 to 9
            ' always works, so the loop exits before reaching 10.
            For cifra_controllo = 0 To 10 Step 1

                Math.DivRem(somma_ponderata + cifra_controllo, 10, ctrl)

                If ctrl = 0 Then Exit For

            Next
            If cifra_controllo = ean_array(13) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Same scheme for a 12-digit UPC-A code, returning 1 or 0; position 12 holds the check digit.
    ''' </summary>
    Function controllaseUPC(ByVal textboxAA As String)

        Dim ean_array(12) As Integer
        Dim ctrl As Integer

        Dim cifra_controllo As Integer

        Dim pari, dispari, somma_ponderata As Integer

        If textboxAA.Length = 12 Then
            For contatore = 1 To 12 Step 1
                If textboxAA(contatore - 1) < "0"c Or textboxAA(contatore - 1) > "9"c Then Return 0
                ean_array(contatore) = Int(textboxAA.Substring(contatore - 1, 1).ToString)
            Next contatore
            ' Here the weights are reversed: odd positions 1 to 11 weigh 3 and even positions 2 to
            ' 10 weigh 1. Example 123456789012: odd 26, even 2+4+6+8+0=20, weighted 3×26+20=98.
            dispari = ean_array(1) + ean_array(3) + ean_array(5) + ean_array(7) + ean_array(9) + ean_array(11)
            pari = ean_array(2) + ean_array(4) + ean_array(6) + ean_array(8) + ean_array(10)
            somma_ponderata = 3 * dispari + pari
            ' For 98 the loop stops at 2, which equals the twelfth digit, so the example passes.
            For cifra_controllo = 0 To 10 Step 1

                Math.DivRem(somma_ponderata + cifra_controllo, 10, ctrl)

                If ctrl = 0 Then Exit For

            Next
            If cifra_controllo = ean_array(12) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Imports one distance row of SchedaCliente's prescription grid. ComboBox1 maps Lontano to row
    ''' 0, Medio to 1 and Vicino to 2; any other text keeps row 0.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim riga As Integer = 0

        Select Case ComboBox1.Text
            Case "Lontano"
                riga = 0
            Case "Medio"
                riga = 1
            Case "Vicino"
                riga = 2
        End Select
        ' Nothing is changed unless SchedaCliente's Button18 is enabled, which is taken to mean
        ' that a prescription is selected.
        If SchedaCliente.Button18.Enabled = True Then
            TextBox9.Text = ""
            TextBox10.Text = ""
            TextBox18.Text = ""
            TextBox21.Text = ""
            TextBox22.Text = ""

            ' Grid columns 0, 1 and 2 go to Sfero, Cyl and Asse, which is where TextBox9,
            ' TextBox10 and TextBox18 sit in AggiungiCampiLente's order.
            TextBox9.Text = SchedaCliente.DataGridView1.Item(0, riga).Value
            TextBox10.Text = SchedaCliente.DataGridView1.Item(1, riga).Value
            TextBox18.Text = SchedaCliente.DataGridView1.Item(2, riga).Value
            ' The addition is the near row's sphere less the chosen row's; ControlloDecimanli
            ' formats the difference, e.g. 2.5 becomes "+2,50".
            TextBox21.Text = ControlloDecimanli(SchedaCliente.DataGridView1.Item(0, 2).Value - SchedaCliente.DataGridView1.Item(0, riga).Value)
            ' Dp is read from SchedaCliente.TextBox23, not from the grid.
            TextBox22.Text = SchedaCliente.TextBox23.Text
            MsgBox("Dati Importati.", MsgBoxStyle.Information)
        Else
            MsgBox("Nessuna prescrizione selezionata!", MsgBoxStyle.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Formats a number string with a comma, two decimals and an explicit sign. Points become
    ''' commas first, so either separator gives the same result. For example, "2.5" becomes "+2,50",
    ''' "1," becomes "+1,00", "-1" becomes "-1,00", and "0" becomes "0,00" with no sign, which is
    ''' what choosing Vicino produces.
    ''' </summary>
    Private Function ControlloDecimanli(ByVal Stringa As String)
        Dim simbolo = ""
        Dim stringafinale = Stringa.Replace(".", ",")

        ' Text with no separator, or with more than one, gets ",00" appended.
        If UBound(Split(stringafinale, ",")) = 1 Then
            If stringafinale.LastIndexOf(",") = stringafinale.Length - 2 Then
                simbolo = "0"
            ElseIf stringafinale.LastIndexOf(",") = stringafinale.Length - 1 Then
                simbolo = "00"
            Else
                simbolo = ""
            End If
        Else
            simbolo = ",00"
        End If
        stringafinale = stringafinale & simbolo
        ' An empty input has already become ",00" by this point, so Substring always has a first
        ' character to read.
        If stringafinale.Substring(0, 1) = "+" Or stringafinale.Substring(0, 1) = "-" Or stringafinale = "0,00" Then
        Else
            stringafinale = "+" & stringafinale
        End If
        Return stringafinale
    End Function
    ''' <summary>
    ''' Discarding every key press limits ComboBox1 to its list items, so Button1_Click's Select
    ''' Case only sees the three distances.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' ComboBox2 to ComboBox9 ignore typed keys too, so their values reach the boxes only through
    ''' the SelectedIndexChanged handlers.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox5.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox6.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox8.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Fixes ClesseFiltro at "0/3" and locks the box. Setting ComboBox9's index throws while its
    ''' list is empty, which it is until Button3 fills it, and the Try absorbs that.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            TextBox29.Text = "0/3"
            TextBox29.ReadOnly = True
            Try
                ComboBox9.SelectedIndex = ComboBox9.SelectionStart
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Same as RadioButton1, with the fixed value "0".
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            TextBox29.Text = "0"
            TextBox29.ReadOnly = True
            Try
                ComboBox9.SelectedIndex = ComboBox9.SelectionStart
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears and unlocks the box so that the user can type a value or pick one from ComboBox9.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then
            TextBox29.Text = ""
            TextBox29.ReadOnly = False

        End If
    End Sub

    ''' <summary>
    ''' ComboBox2 to ComboBox8 each copy the picked text into their box: TipoLente, Fornitore,
    ''' TipoIndice, Trattamento, Colorazione, TI and Diametri.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        TextBox3.Text = ComboBox2.Text
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        TextBox4.Text = ComboBox3.Text
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        TextBox5.Text = ComboBox4.Text
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        TextBox6.Text = ComboBox5.Text
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox6.SelectedIndexChanged
        TextBox7.Text = ComboBox6.Text
    End Sub
    ''' <summary>
    ''' Suggestion lists are the distinct values already saved in DettaglioLenteSX. The lists are
    ''' cleared first, so each press of Button3 loads them afresh. The progress steps
    ''' are fixed percentages, not proportional to rows.
    ''' </summary>
    Private Sub RiempiComboRapide()
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        ' ComboBox7 is neither cleared nor filled here.
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        ComboBox5.Items.Clear()
        ComboBox6.Items.Clear()
        ComboBox8.Items.Clear()
        ComboBox9.Items.Clear()
        ProgressBar1.Value = 0
        ' Each block counts the distinct values with a subquery, then reads exactly that many
        ' rows. The count sets the loop length, so the result of Read is not checked.
        Dim sql As String = "SELECT count(*) FROM (SELECT Distinct(TipoLente) FROM DettaglioLenteSX ORDER BY TipoLente)"
        Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
        Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
        Dim contatore As Integer
        dr.Read()
        contatore = dr(0)
        dr.Close()
        If contatore > 0 Then
            sql = "SELECT Distinct(TipoLente) FROM DettaglioLenteSX ORDER BY TipoLente"
            Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection)
            Dim dr2 As OleDb.OleDbDataReader = cmd2.ExecuteReader
            For I As Integer = 0 To contatore - 1
                dr2.Read()
                ' Any failure reading or adding a value is ignored, and the loop moves on to the
                ' next row.
                Try
                    ComboBox2.Items.Add(dr2(0))
                Catch ex As Exception

                End Try

            Next
            dr2.Close()
        End If
        contatore = 00
        ProgressBar1.Value = 10
        sql = "SELECT count(*) FROM (SELECT Distinct(Fornitore) FROM DettaglioLenteSX ORDER BY Fornitore)"
        Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
        Dim dr3 As OleDb.OleDbDataReader = cmd3.ExecuteReader
        dr3.Read()
        contatore = dr3(0)
        dr3.Close()
        If contatore > 0 Then
            sql = "SELECT Distinct(Fornitore) FROM DettaglioLenteSX ORDER BY Fornitore"
            Dim cmd4 As New OleDb.OleDbCommand(sql, objConnection)
            Dim dr4 As OleDb.OleDbDataReader = cmd4.ExecuteReader
            For I As Integer = 0 To contatore - 1
                dr4.Read()
                Try
                    ComboBox3.Items.Add(dr4(0))
                Catch ex As Exception

                End Try

            Next
            dr4.Close()
        End If
        contatore = 00
        ProgressBar1.Value = 25
        sql = "SELECT count(*) FROM (SELECT Distinct(TipoIndice) FROM DettaglioLenteSX ORDER BY TipoIndice)"
        Dim cmd5 As New OleDb.OleDbCommand(sql, objConnection)
        Dim dr5 As OleDb.OleDbDataReader = cmd5.ExecuteReader
        dr5.Read()
        contatore = dr5(0)
        dr5.Close()
        If contatore > 0 Then
            sql = "SELECT Distinct(TipoIndice) FROM DettaglioLenteSX ORDER BY TipoIndice"
            Dim cmd6 As New OleDb.OleDbCommand(sql, objConnection)
            Dim dr6 As OleDb.OleDbDataReader = cmd6.ExecuteReader
            For I As Integer = 0 To contatore - 1
                dr6.Read()
                Try
                    ComboBox4.Items.Add(dr6(0))
                Catch ex As Exception

                End Try

            Next
            dr6.Close()
        End If
        contatore = 00
        ProgressBar1.Value = 40
        sql = "SELECT count(*) FROM (SELECT Distinct(Trattamento) FROM DettaglioLenteSX ORDER BY Trattamento)"
        Dim cmd7 As New OleDb.OleDbCommand(sql, objConnection)
        Dim dr7 As OleDb.OleDbDataReader = cmd7.ExecuteReader
        dr7.Read()
        contatore = dr7(0)
        dr7.Close()
        If contatore > 0 Then
            sql = "SELECT Distinct(Trattamento) FROM DettaglioLenteSX ORDER BY Trattamento"
            Dim cmd8 As New OleDb.OleDbCommand(sql, objConnection)
            Dim dr8 As OleDb.OleDbDataReader = cmd8.ExecuteReader
            For I As Integer = 0 To contatore - 1
                dr8.Read()
                Try
                    ComboBox5.Items.Add(dr8(0))
                Catch ex As Exception

                End Try

            Next
            dr8.Close()
        End If
        contatore = 00
        ProgressBar1.Value = 50
        sql = "SELECT count(*) FROM (SELECT Distinct(Colorazione) FROM DettaglioLenteSX ORDER BY Colorazione)"
        Dim cmd9 As New OleDb.OleDbCommand(sql, objConnection)
        Dim dr9 As OleDb.OleDbDataReader = cmd9.ExecuteReader
        dr9.Read()
        contatore = dr9(0)
        dr9.Close()
        If contatore > 0 Then
            sql = "SELECT Distinct(Colorazione) FROM DettaglioLenteSX ORDER BY Colorazione"
            Dim cmd10 As New OleDb.OleDbCommand(sql, objConnection)
            Dim dr10 As OleDb.OleDbDataReader = cmd10.ExecuteReader
            For I As Integer = 0 To contatore - 1
                dr10.Read()
                Try
                    ComboBox6.Items.Add(dr10(0))
                Catch ex As Exception

                End Try

            Next
            dr10.Close()
        End If
        contatore = 00
        ProgressBar1.Value = 75
        sql = "SELECT count(*) FROM (SELECT Distinct(Diametri) FROM DettaglioLenteSX ORDER BY Diametri)"
        Dim cmd11 As New OleDb.OleDbCommand(sql, objConnection)
        Dim dr11 As OleDb.OleDbDataReader = cmd11.ExecuteReader
        dr11.Read()
        contatore = dr11(0)
        dr11.Close()
        If contatore > 0 Then
            sql = "SELECT Distinct(Diametri) FROM DettaglioLenteSX ORDER BY Diametri"
            Dim cmd12 As New OleDb.OleDbCommand(sql, objConnection)
            Dim dr12 As OleDb.OleDbDataReader = cmd12.ExecuteReader
            For I As Integer = 0 To contatore - 1
                dr12.Read()
                Try
                    ComboBox8.Items.Add(dr12(0))
                Catch ex As Exception

                End Try

            Next
            dr12.Close()
        End If
        contatore = 00
        ProgressBar1.Value = 90
        sql = "SELECT count(*) FROM (SELECT Distinct(ClesseFiltro) FROM DettaglioLenteSX ORDER BY ClesseFiltro)"
        Dim cmd13 As New OleDb.OleDbCommand(sql, objConnection)
        Dim dr13 As OleDb.OleDbDataReader = cmd13.ExecuteReader
        dr13.Read()
        contatore = dr13(0)
        dr13.Close()
        If contatore > 0 Then
            sql = "SELECT Distinct(ClesseFiltro) FROM DettaglioLenteSX ORDER BY ClesseFiltro"
            Dim cmd14 As New OleDb.OleDbCommand(sql, objConnection)
            Dim dr14 As OleDb.OleDbDataReader = cmd14.ExecuteReader
            For I As Integer = 0 To contatore - 1
                dr14.Read()
                Try
                    ComboBox9.Items.Add(dr14(0))
                Catch ex As Exception

                End Try

            Next
            dr14.Close()
        End If
        contatore = 00
        ProgressBar1.Value = 100
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If

    End Sub

    ''' <summary>
    ''' Loads in a fixed order: the key comes first because caricalente filters on it, then the
    ''' client, frame and saved lens fields, and ComboBox1's list last.
    ''' </summary>
    Private Sub DettagliLenteDX_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        IDLente = SchedaCliente.TextBox47.Text
        caricacliente()
        caricamontatura()
        caricalente()
        RiempiCombobox1()

    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        TextBox23.Text = ComboBox7.Text
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged
        TextBox24.Text = ComboBox8.Text
    End Sub

    ''' <summary>
    ''' Copies only while RadioButton3 is checked, so the fixed values set by RadioButton1 and
    ''' RadioButton2 are not overwritten.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        If RadioButton3.Checked = True Then
            TextBox29.Text = ComboBox9.Text
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the quick lists, then shows ComboBox3 to ComboBox6, ComboBox8 and ComboBox9.
    ''' ComboBox2 and ComboBox7 keep the visibility they already had.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        RiempiComboRapide()
        ComboBox3.Visible = True
        ComboBox4.Visible = True
        ComboBox5.Visible = True
        ComboBox6.Visible = True
        ComboBox8.Visible = True
        ComboBox9.Visible = True
    End Sub
End Class
