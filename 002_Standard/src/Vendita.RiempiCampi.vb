' The sale screen of the Vendita form: the user finds a product in Merce by barcode (TextBox1) or
' internal code (TextBox2), the form fills in its details, the quantity and sale date are checked,
' and Vendi records the sale. Each routine opens the shared objConnection if it is closed and
' closes it again before returning, so no routine relies on a connection left open by another.
' VenditaOK is set by the quantity handler and read by Vendi, and ModuloROL gates the network sync
' at the end of Vendi. CLIENTE, DIPENDENTE and MAGAZZINO are read by combo index, so Vendita_Shown
' must load the combos and arrays together before any sale.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports excel = Microsoft.Office.Interop.Excel
Imports System.IO
Partial Public Class Vendita
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shows the last date a sale may use, set by DateTimePicker1_ValueChanged; provabottone hides
    ''' it again on every call.
    ''' </summary>
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' Made visible by TextBox13_TextChanged1 when the quantity exceeds a non-empty TextBox14.
    ''' </summary>
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Enabled or disabled only through the rule in provabottone.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Holds column 0 of the Merce row, which Vendi writes as Merce and IDMerce; Vendi sells
    ''' nothing while it is empty.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Looks the product up by whichever code the radio buttons select and copies the columns of
    ''' its Merce row into the form; with no match it clears the product fields through canc2.
    ''' </summary>
    Private Sub riempicampidamerce()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim conteggio As Integer
        Dim condizione1 As String
        Dim valore1 As String

        ' RadioButton1 means search by barcode (CODBAR, TextBox1); otherwise the internal code in
        ' TextBox2 is matched against CODINT.
        If RadioButton1.Checked = True Then
            condizione1 = "CODBAR=?"
            valore1 = TextBox1.Text
        Else : condizione1 = "CODINT=?"
            valore1 = TextBox2.Text
        End If

        ' The count is taken first so that the full SELECT is only run, and read, when at least
        ' one row matches.
        strSQL = "SELECT count(*) FROM Merce WHERE " & condizione1
        Dim objCmd As New OleDb.OleDbCommand(strSQL, objConnection)
        objCmd.Parameters.AddWithValue("?", valore1)
        Dim myReader As OleDb.OleDbDataReader = objCmd.ExecuteReader()
        myReader.Read()
        conteggio = (myReader(0))
        myReader.Close()

        ' On zero matches canc2 empties TextBox17 among others, which keeps Vendi from selling the
        ' product left over from an earlier search.
        If conteggio > 0 Then
            strSQL = "SELECT * FROM Merce WHERE " & condizione1
            Dim objCmd2 As New OleDb.OleDbCommand(strSQL, objConnection)
            objCmd2.Parameters.AddWithValue("?", valore1)
            Dim myReader2 As OleDb.OleDbDataReader = objCmd2.ExecuteReader()
            myReader2.Read()

            ' Only this routine fills TextBox17; riempicampidamerce2 leaves it as it was.
            TextBox17.Text = (myReader2(0))
            ' Fills the code box that was not searched: an internal-code search puts column 1 into
            ' TextBox1, a barcode search puts column 2 into TextBox2.
            If RadioButton2.Checked = True Then TextBox1.Text = myReader2(1).ToString Else : TextBox2.Text = myReader2(2).ToString
            TextBox3.Text = myReader2(3).ToString
            TextBox4.Text = myReader2(4).ToString
            TextBox5.Text = myReader2(5).ToString
            TextBox6.Text = myReader2(6).ToString
            TextBox7.Text = myReader2(7).ToString
            TextBox8.Text = myReader2(8).ToString
            TextBox9.Text = myReader2(9).ToString

            ' Takes IVACONSIGLIATA from the Materiale row whose Merce equals this product's column
            ' 0 while myReader2 is still open; only the first row read is used.
            strSQL = "SELECT IVACONSIGLIATA FROM Materiale WHERE Merce=" & myReader2(0)
            Dim objCmd4 As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim myReader4 As OleDb.OleDbDataReader = objCmd4.ExecuteReader()
            myReader4.Read()
            TextBox19.Text = myReader4(0).ToString
            myReader4.Close()

            TextBox10.Text = myReader2(10).ToString
            TextBox11.Text = myReader2(11).ToString
            TextBox12.Text = myReader2(12).ToString

            ' Columns 13 to 16 are joined with no separator, so "A", "B", "" and "C" give "ABC".
            TextBox26.Text = myReader2(13).ToString & myReader2(14).ToString & myReader2(15).ToString & myReader2(16).ToString

            TextBox15.Text = myReader2(17).ToString

            ' Only the exact text "SI" in column 19 selects "AD"; anything else, including null,
            ' selects the blank item of the list from RiempiTipoDiSpesa.
            If myReader2(19).ToString = "SI" Then
                ComboBox4.SelectedItem = "AD"
            Else
                ComboBox4.SelectedItem = "  "
            End If


            myReader2.Close()

        Else : canc2()
        End If

        ' Closes the connection whether or not a product was found.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Reports an error through a message box and appends one line to Error.log in the program
        ' folder: day/month/year, " Ora:" hour:minute, then Err.Number, Err.Erl, the form name and
        ' Err.Description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(sFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' The date picker stays disabled until a product has been looked up with Enter in TextBox2.
    ''' </summary>
    Private Sub attivasecondostep()
        DateTimePicker1.Enabled = True

    End Sub

    Private Sub disattivasecondostep()
        DateTimePicker1.Enabled = False

    End Sub

    ''' <summary>
    ''' Enables Button1 from the quantity (TextBox13), the available amount (TextBox14), the
    ''' warehouse combo and the code boxes.
    ''' </summary>
    Private Sub provabottone()
        Dim n1 As Object = TextBox13.Text
        Dim n2 As Object = TextBox14.Text

        ' Text that IsNumeric rejects, including an empty box, counts as 0; Int then drops any
        ' fractional part.
        If Not IsNumeric(TextBox13.Text) Then n1 = "0"
        If Not IsNumeric(TextBox14.Text) Then n2 = "0"

        ' And binds tighter than Or, so this is (quantity above 0, not above TextBox14, warehouse
        ' chosen and TextBox1 not blank) Or (TextBox2 not empty, warehouse enabled and quantity
        ' not above TextBox14). With TextBox2 filled, a quantity of 0 is enough: n1=0, n2=5 makes
        ' the second part true.
        If (Int(n1) > 0 And Int(n1) <= Int(n2) And ComboBox1.Enabled = True And ComboBox1.Text <> "") And (TextBox1.Text.TrimEnd(" ").Length <> 0) Or (TextBox2.Text <> "" And ComboBox1.Enabled = True And Int(n1) <= Int(n2)) Then
            Button1.Enabled = True
        Else : Button1.Enabled = False
        End If
        ' Any change that reruns this check also hides the valid-date hint.
        Label16.Visible = False

    End Sub
    ''' <summary>
    ''' Re-evaluates Button1, then sets VenditaOK, the flag Vendi checks before writing anything.
    ''' </summary>
    Private Sub TextBox13_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        provabottone()

        Dim n1 As Object = TextBox13.Text
        Dim n2 As Object = TextBox14.Text

        If Not IsNumeric(TextBox13.Text) Then n1 = "0"
        If Not IsNumeric(TextBox14.Text) Then n2 = "0"

        ' An empty or non-numeric box counts as 0. So when TextBox14 is empty, any quantity above
        ' 0 sets VenditaOK to 0 without showing Label15.
        If Int(n1) > Int(n2) Then
            If TextBox14.Text <> "" Then Label15.Visible = True
            VenditaOK = 0
        Else
            Label15.Visible = False
            VenditaOK = 1
        End If

        ' In quick-sale mode (CheckBox2) the focus goes back to the barcode box so the next item
        ' can be scanned.
        If CheckBox2.Checked = True Then TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Stops a sale being dated before the last outflow: when the product has SCARICO or
    ''' SPOSTAMENTO movements on or after the chosen date, the picker is moved to the latest such
    ''' movement before that date, or to today when there is none.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Try


            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim datavendita As String
            Dim oggi = Date.Today
            datavendita = oggi.Month & "/" & oggi.Day & "/" & oggi.Year
            ' The date is built as month/day/year because it goes inside #...# date literals in
            ' the SQL, so month 4, day 3 starts the text with 4/3/.
            datavendita = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year

            ' The <>'' tests keep an empty code box from matching products whose code is also
            ' empty; the product can match by either code.
            Dim sql As String = "SELECT count(*) FROM Merce WHERE ((CODBAR=? AND CODBAR<>'') OR (CODINT=? AND CODINT<>''))"
            Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox1.Text)
            cmd.Parameters.AddWithValue("?", TextBox2.Text)
            Dim myReader As OleDb.OleDbDataReader = cmd.ExecuteReader
            myReader.Read()
            Dim conta As Integer = myReader(0)
            myReader.Close()

            If conta > 0 Then

                sql = "SELECT ID FROM Merce WHERE ((CODBAR=? AND CODBAR<>'') OR (CODINT=? AND CODINT<>''))"
                Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                cmd3.Parameters.AddWithValue("?", TextBox1.Text)
                cmd3.Parameters.AddWithValue("?", TextBox2.Text)
                Dim myReader3 As OleDb.OleDbDataReader = cmd3.ExecuteReader
                myReader3.Read()
                Dim data7 As Object = myReader3(0)
                myReader3.Close()

                ' Counts outflows of this product dated on or after the chosen day; if there are
                ' none, the date is accepted and the hint is hidden.
                sql = "SELECT count(*) FROM Movimenti WHERE (Merce=" & data7 & ") and (Data>=#" & datavendita & "#) and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO')"
                Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection)
                Dim myReader2 As OleDb.OleDbDataReader = cmd2.ExecuteReader
                myReader2.Read()
                Dim conta2 As Integer = myReader2(0)
                myReader2.Close()

                If conta2 > 0 Then

                    sql = "SELECT count(*) FROM Movimenti WHERE (Merce=" & data7 & ") and (Data<#" & datavendita & "#) and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO')"
                    Dim cmd5 As New OleDb.OleDbCommand(sql, objConnection)
                    Dim myReader5 As OleDb.OleDbDataReader = cmd5.ExecuteReader()
                    myReader5.Read()
                    Dim mycount As Object = myReader5(0)
                    myReader5.Close()

                    If mycount > 0 Then

                        ' Sorted newest first, so the single Read returns the latest outflow
                        ' before the chosen day.
                        sql = "SELECT Data FROM Movimenti WHERE (Merce=" & data7 & ") and Data<#" & datavendita & "# and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO') ORDER BY Data DESC"
                        Dim cmd4 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim myReader4 As OleDb.OleDbDataReader = cmd4.ExecuteReader()
                        myReader4.Read()
                        Dim mydate = myReader4(0)
                        myReader4.Close()

                        ' The handler is detached while the picker is changed from code, so
                        ' setting Value does not run this check again on the corrected date.
                        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
                        DateTimePicker1.Value = mydate
                        AddHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
                        ' Example: the user picks day 10, outflows exist on day 12 and day 5, so
                        ' conta2 is 1, mycount is 1 and the picker moves to day 5, which the label
                        ' then shows.
                        Label16.Text = "Ultima data valevole " & mydate
                        Label16.Visible = True

                    Else
                        ' With outflows only on or after the chosen day, the picker falls back to
                        ' today's date.
                        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
                        DateTimePicker1.Value = Date.Today.Date
                        AddHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
                        Label16.Text = "Ultima data valevole " & Date.Today.Date
                        Label16.Visible = True
                    End If


                Else : Label16.Visible = False

                End If
            End If

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If CheckBox2.Checked = True Then TextBox1.Focus()

            ' The same report as the Catch block, left in the Try path as well.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim sFile As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(sFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            End If

        Catch
            ' A Catch in Visual Basic also fills the Err object, so the number and description
            ' logged here come from the exception that was caught.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim sFile As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(sFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enter (character 13) in a non-empty TextBox2 looks the product up, re-evaluates Button1 and
    ''' unlocks the date picker.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 And TextBox2.Text <> "" Then
            riempicampidamerce2()
            provabottone()
            attivasecondostep()
        End If
        ' These steps run for every key, not just Enter: the first warehouse is selected again and
        ' calcolagiacenza runs each time.
        ComboBox1.SelectedIndex = 0
        calcolagiacenza()
        If CheckBox2.Checked = True Then TextBox1.Focus()

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' The two radio buttons leave only one code box editable, the one that riempicampidamerce and
    ''' riempicampidamerce2 search on.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            TextBox2.Enabled = True
            TextBox1.Enabled = False
            TextBox2.Focus()
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            TextBox1.Enabled = True
            TextBox2.Enabled = False
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as riempicampidamerce, but it does not write TextBox17 and leaves the fields
    ''' unchanged when no product matches.
    ''' </summary>
    Private Sub riempicampidamerce2()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSQL As String
        Dim conteggio As Integer
        Dim condizione1 As String
        Dim valore1 As String

        If RadioButton1.Checked = True Then
            condizione1 = "CODBAR=?"
            valore1 = TextBox1.Text
        Else : condizione1 = "CODINT=?"
            valore1 = TextBox2.Text
        End If

        strSQL = "SELECT count(*) FROM Merce WHERE " & condizione1
        Dim objCmd As New OleDb.OleDbCommand(strSQL, objConnection)
        objCmd.Parameters.AddWithValue("?", valore1)
        Dim myReader As OleDb.OleDbDataReader = objCmd.ExecuteReader()
        myReader.Read()
        conteggio = (myReader(0))
        myReader.Close()

        If conteggio > 0 Then
            strSQL = "SELECT * FROM Merce WHERE " & condizione1
            Dim objCmd2 As New OleDb.OleDbCommand(strSQL, objConnection)
            objCmd2.Parameters.AddWithValue("?", valore1)
            Dim myReader2 As OleDb.OleDbDataReader = objCmd2.ExecuteReader()
            myReader2.Read()

            TextBox3.Text = myReader2(3).ToString
            TextBox4.Text = myReader2(4).ToString
            TextBox5.Text = myReader2(5).ToString
            TextBox6.Text = myReader2(6).ToString
            TextBox7.Text = myReader2(7).ToString
            TextBox8.Text = myReader2(8).ToString
            TextBox9.Text = myReader2(9).ToString

            strSQL = "SELECT IVACONSIGLIATA FROM Materiale WHERE Merce=" & myReader2(0)
            Dim objCmd4 As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim myReader4 As OleDb.OleDbDataReader = objCmd4.ExecuteReader()
            myReader4.Read()
            TextBox19.Text = myReader4(0).ToString
            myReader4.Close()

            TextBox10.Text = myReader2(10).ToString
            TextBox11.Text = myReader2(11).ToString
            TextBox12.Text = myReader2(12).ToString

            TextBox26.Text = myReader2(13).ToString & myReader2(14).ToString & myReader2(15).ToString & myReader2(16).ToString


            TextBox15.Text = myReader2(17).ToString

            ' The unsearched code box is filled only after the other fields, the reverse of the
            ' order in riempicampidamerce.
            If RadioButton2.Checked = True Then TextBox1.Text = myReader2(1).ToString Else : TextBox2.Text = myReader2(2).ToString

            If myReader2(19).ToString = "SI" Then
                ComboBox4.SelectedItem = "AD"
            Else
                ComboBox4.SelectedItem = "  "
            End If

            myReader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(sFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Loads the lists in order: warehouses, the 2.0 flag, the free-field labels, employees and
    ''' clients. The lookups that read them run afterwards.
    ''' </summary>
    Private Sub Vendita_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        riempicombomagazzini()
        controllo2_0()
        AssegnaDatiMerce()
        caricaDIPENDENTI()
        caricaClienti()

        riempicombocodici()
        ' Runs only when the CondizioniVendita form is open, and after caricaClienti so that
        ' ComboBox3 already holds the clients it selects among.
        If CondizioniVendita.Visible = True Then RiempiDaCV()
        ' Runs last, so ComboBox4 always starts on the blank item.
        RiempiTipoDiSpesa()
    End Sub

    ''' <summary>
    ''' A fixed list with the blank entry "  " first; the product lookups and canc2 select items
    ''' from it by their text.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add("  ")
        ComboBox4.Items.Add("AA")
        ComboBox4.Items.Add("TK")
        ComboBox4.Items.Add("FC")
        ComboBox4.Items.Add("FV")
        ComboBox4.Items.Add("SV")
        ComboBox4.Items.Add("SP")
        ComboBox4.Items.Add("AD")
        ComboBox4.Items.Add("AS")
        ComboBox4.Items.Add("SR")
        ComboBox4.Items.Add("CT")
        ComboBox4.Items.Add("PI")
        ComboBox4.Items.Add("IC")
        ComboBox4.SelectedItem = "  "
    End Sub

    ''' <summary>
    ''' Copies the barcode from CondizioniVendita into TextBox1 and selects in ComboBox3 the client
    ''' whose ID equals CondizioniVendita.TextBox4.
    ''' </summary>
    Private Sub RiempiDaCV()

        Dim mycond As Object = CondizioniVendita.TextBox4.Text
        ComboBox1.SelectedIndex = 0
        TextBox1.Text = CondizioniVendita.TextBox19.Text

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim strSQL As Object = "SELECT Count(*) FROM Anagrafica"
        objCmd = New OleDb.OleDbCommand(strSQL, objConnection)
        myReader = objCmd.ExecuteReader()

        myReader.Read()
        Dim conteggio As Integer = myReader(0)
        myReader.Close()

        strSQL = "SELECT ID,Nome,Cognome,Ragionesociale FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
        Dim objCmd2 As New OleDb.OleDbCommand(strSQL, objConnection)
        Dim myReader2 As OleDb.OleDbDataReader = objCmd2.ExecuteReader()

        ' The rows come in the same order that caricaClienti used to fill ComboBox3, so row i is
        ' combo item i: if TextBox4 holds "42" and the fourth row has ID 42, item 3 is selected.
        ' With no match the selection is left as it was.
        For i As Integer = 0 To conteggio - 1
            myReader2.Read()
            If mycond = myReader2(0) Then
                ComboBox3.SelectedIndex = i
                Exit For
            End If
        Next

        myReader2.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Nessun prodotto trovato: svuota i dati del prodotto lasciando i codici digitati.
    ''' </summary>
    Private Sub canc2()
        ' Emptying TextBox17 is what makes Vendi exit without writing until a product is found
        ' again.
        TextBox17.Text = ""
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
        TextBox15.Text = ""
        TextBox19.Text = ""
        TextBox26.Text = ""
        ComboBox4.SelectedItem = "  "
    End Sub

    ''' <summary>
    ''' Sets ModuloROL from the licence data: it reads Sblocco from DatiSoftware row 0 and counts
    ''' Table19 rows with CODICE 'ROL', CampoA2 'B' and Note2 equal to that value followed by "MMS".
    ''' </summary>
    Private Sub ControllaROL()
        Dim frammento2 As String
        Dim sql As Object
        ' With Resume Next a failed query does not stop the routine; conta22 then keeps its
        ' default of 0 and ModuloROL ends at 0.
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        Dim cmdROLB As New OleDb.OleDbCommand(CStr(sql), objConnection)
        Dim readerROLB As OleDb.OleDbDataReader = cmdROLB.ExecuteReader()
        readerROLB.Read()
        frammento2 = CStr(readerROLB.Item(0))
        readerROLB.Close()
        sql = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=?"
        Dim cmdROL As New OleDb.OleDbCommand(CStr(sql), objConnection)
        cmdROL.Parameters.AddWithValue("?", frammento2 & "MMS")
        Dim readerROL As OleDb.OleDbDataReader = cmdROL.ExecuteReader()
        readerROL.Read()
        Dim conta22 As Integer = CInt(readerROL.Item(0))
        readerROL.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Only exactly one matching row turns the module on; zero rows or several rows both give
        ' 0.
        If conta22 = 1 Then
            ModuloROL = 1
        Else
            ModuloROL = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets controlloDUE_ZERO to 1 only when Table19 has exactly one row with CODICE '2.0', and to
    ''' 0 otherwise.
    ''' </summary>
    Private Sub controllo2_0()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando As OleDb.OleDbCommand
        Dim Dr As OleDb.OleDbDataReader
        Dim EsisteTabella As Object
        Dim Stringa = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"
        Comando = New OleDb.OleDbCommand(Stringa, objConnection)
        Dr = Comando.ExecuteReader()
        Dr.Read()
        EsisteTabella = Dr(0)
        Dr.Close()
        If EsisteTabella = 1 Then controlloDUE_ZERO = 1 Else controlloDUE_ZERO = 0
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Intestazioni dei sei campi liberi della merce (Table04, ID 1), come in zScaricoMerce.
    ''' </summary>
    Private Sub AssegnaDatiMerce()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDb.OleDbCommand("SELECT count(*) FROM Table04 WHERE ID=1", objConnection)
        Dim Reader As OleDb.OleDbDataReader = cmd.ExecuteReader
        Reader.Read()
        Dim row As Integer = Reader(0)
        Reader.Close()
        If row > 0 Then
            Dim cmd2 As New OleDb.OleDbCommand("SELECT * FROM Table04 WHERE ID=1", objConnection)
            Dim Reader2 As OleDb.OleDbDataReader = cmd2.ExecuteReader
            Reader2.Read()
            ' Only spaces are trimmed, so "  Size " shows as "Size", and a column holding only
            ' spaces or nothing falls back to its "Dato 0n" default.
            Label5.Text = Reader2(2).ToString.Trim(" "c)
            If Label5.Text = "" Then Label5.Text = "Dato 01"
            Label6.Text = Reader2(3).ToString.Trim(" "c)
            If Label6.Text = "" Then Label6.Text = "Dato 02"
            Label7.Text = Reader2(4).ToString.Trim(" "c)
            If Label7.Text = "" Then Label7.Text = "Dato 03"
            Label10.Text = Reader2(5).ToString.Trim(" "c)
            If Label10.Text = "" Then Label10.Text = "Dato 04"
            Label11.Text = Reader2(6).ToString.Trim(" "c)
            If Label11.Text = "" Then Label11.Text = "Dato 05"
            Label12.Text = Reader2(7).ToString.Trim(" "c)
            If Label12.Text = "" Then Label12.Text = "Dato 06"
            Reader2.Close()
        Else
            ' Without the row with ID 1, all six labels take their defaults.
            Label5.Text = "Dato 01"
            Label6.Text = "Dato 02"
            Label7.Text = "Dato 03"
            Label10.Text = "Dato 04"
            Label11.Text = "Dato 05"
            Label12.Text = "Dato 06"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Clienti in ComboBox3, nell'ordine usato da RiempiDaCV; CLIENTE(i) è l'ID del cliente i.
    ''' </summary>
    Private Sub caricaClienti()
        ' Clears the combo before reloading so its items stay aligned one to one with CLIENTE.
        ComboBox3.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDb.OleDbCommand("SELECT count(*) FROM Anagrafica", objConnection)
        Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
        dr.Read()
        Dim quanti As Integer = CInt(dr(0))
        dr.Close()
        ' ReDim with quanti gives quanti+1 slots, indexes 0 to quanti; only 0 to quanti-1 are
        ' filled.
        ReDim CLIENTE(quanti)
        If quanti > 0 Then
            Dim cmd1 As New OleDb.OleDbCommand("SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome", objConnection)
            Dim dr1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
            For m As Integer = 0 To quanti - 1
                dr1.Read()
                ' With a company name an item reads "Company (Surname Name)"; otherwise just
                ' "Surname Name".
                If dr1(1).ToString <> "" Then
                    ComboBox3.Items.Add(dr1(1) & " (" & dr1(2) & " " & dr1(3) & ")")
                Else
                    ComboBox3.Items.Add(dr1(2) & " " & dr1(3))
                End If
                ' CLIENTE(m) is the ID behind combo item m, which Vendi reads through
                ' ComboBox3.SelectedIndex.
                CLIENTE(m) = CInt(dr1(0))
            Next m
            dr1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Dipendenti in ComboBox2 (Cognome Nome); DIPENDENTE(i) è l'ID del dipendente i.
    ''' </summary>
    Private Sub caricaDIPENDENTI()
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDb.OleDbCommand("SELECT count(*) FROM Dipendenti", objConnection)
        ' The count sizes DIPENDENTE and the number of reads; when it is 0 the loop below does not
        ' run and the combo stays empty.
        Dim quanti As Integer = CInt(cmd.ExecuteScalar())
        ReDim DIPENDENTE(quanti)
        Dim cmd1 As New OleDb.OleDbCommand("SELECT ID,Cognome,Nome FROM Dipendenti ORDER BY Cognome, Nome", objConnection)
        Dim dr1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
        For m As Integer = 0 To quanti - 1
            dr1.Read()
            ComboBox2.Items.Add(dr1(1) & " " & dr1(2))
            DIPENDENTE(m) = CInt(dr1(0))
        Next m
        dr1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Codici interni della merce in ComboBox5 (la scelta compila TextBox2).
    ''' </summary>
    Private Sub riempicombocodici()
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' DISTINCT and the <>'' filter leave each non-empty internal code once, in sorted order.
        Dim cmd As New OleDb.OleDbCommand("SELECT DISTINCT CODINT FROM Merce WHERE CODINT<>'' ORDER BY CODINT", objConnection)
        Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
        While dr.Read()
            ComboBox5.Items.Add(dr(0).ToString)
        End While
        dr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Vende la merce mostrata dal magazzino scelto: il movimento di SCARICO, la vendita in StatCli
    ''' (che Situazioni Vendite legge e modifica), i punti della tessera fidelity del cliente, la
    ''' riga della lista di vendita (colonne come SalvaListaVendite le salva), il registro
    ''' operazioni e, con il modulo ROL, la giacenza in rete. La vendita rapida vende q.tà 1 senza
    ''' cliente.
    ''' </summary>
    Private Sub Vendi()
        ' Any error jumps to esci and skips the remaining steps; the statements run without a
        ' transaction, so rows already written by earlier commands stay written.
        On Error GoTo esci
        ' Quick sale forces a quantity of 1; this change also reruns TextBox13_TextChanged1.
        If CheckBox2.Checked Then TextBox13.Text = "1"
        ' Stops when the quantity check failed or no product ID is loaded.
        If VenditaOK = 0 Or TextBox17.Text = "" Then Exit Sub
        Dim Quantita As Double = CDbl(TextBox13.Text)
        ' Val reads only a dot as the decimal sign, so the comma is swapped first: "12,50" becomes
        ' 12.5.
        Dim Prezzo As Double = Val(TextBox9.Text.Replace(",", "."))
        ' CH is "N" when CheckBox1 is ticked and "S" otherwise.
        Dim CH As String = If(CheckBox1.Checked, "N", "S")
        Dim PAG As String = ""
        ' Each checked radio overwrites PAG, so the last one checked wins; with none checked PAG
        ' stays empty.
        If RadioButton3.Checked Then PAG = "Contanti"
        If RadioButton4.Checked Then PAG = "Assegni"
        If RadioButton5.Checked Then PAG = "Carta"
        Dim IDCliente As Integer = 0
        ' Quick sale never records a client; without a selection IDCliente stays 0, which also
        ' skips the loyalty points below.
        If CheckBox2.Checked = False And ComboBox3.SelectedIndex >= 0 Then IDCliente = CLIENTE(ComboBox3.SelectedIndex)
        Dim IDDip As Integer = If(ComboBox2.SelectedIndex >= 0, DIPENDENTE(ComboBox2.SelectedIndex), 0)

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDb.OleDbCommand("INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (?,?,'SCARICO',?,?,?)", objConnection)
        ' OLE DB parameters are positional, so the array order must follow the ? order in the SQL;
        ' the chosen warehouse fills both Magazzino1 and Magazzino2.
        For Each valore As Object In New Object() {CInt(TextBox17.Text), DateTimePicker1.Value.Date, Quantita, MAGAZZINO(ComboBox1.SelectedIndex), MAGAZZINO(ComboBox1.SelectedIndex)}
            cmd.Parameters.AddWithValue("?", valore)
        Next
        cmd.ExecuteNonQuery()

        cmd = New OleDb.OleDbCommand("INSERT INTO StatCli (IDCliente,CodBar,Descrizione,Prezzo,Data,Ora,Qta,CH,PAG,IDMerce,NomeCli,IDDipendente,NomeDip,PrezzoIntero,PercentualeSconto) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,0)", objConnection)
        ' PrezzoIntero receives the same price as Prezzo and PercentualeSconto is a literal 0;
        ' NomeCli is left empty when there is no client.
        For Each valore As Object In New Object() {IDCliente, TextBox1.Text, TextBox3.Text, Prezzo, DateTimePicker1.Value.Date, Now, Quantita, CH, PAG, CInt(TextBox17.Text), If(IDCliente = 0, "", ComboBox3.Text), IDDip, ComboBox2.Text, Prezzo}
            cmd.Parameters.AddWithValue("?", valore)
        Next
        cmd.ExecuteNonQuery()

        ' Punti come li toglie e rimette Situazioni Vendite: 1 ogni 10 euro, la q.tà, gli euro, 1 ogni 50 euro.
        Dim PuntiA1 As Integer = Prezzo * Quantita / 10
        Dim PuntiA2 As Integer = Quantita
        Dim PuntiA3 As Integer = Prezzo * Quantita
        Dim PuntiA10 As Integer = Prezzo * Quantita / 50
        ' Assigning a Double to an Integer rounds half to even: price 12.5 and quantity 3 give
        ' 37.5, so PuntiA1=4 (3.75), PuntiA2=3, PuntiA3=38 and PuntiA10=1 (0.75).
        If IDCliente <> 0 Then
            cmd = New OleDb.OleDbCommand("UPDATE TessereFidelity SET PuntiA1=PuntiA1+?,PuntiA2=PuntiA2+?,PuntiA3=PuntiA3+?,PuntiA10=PuntiA10+? WHERE IDCliente=?", objConnection)
            ' The client ID is sent as text for the IDCliente comparison.
            For Each valore As Object In New Object() {PuntiA1, PuntiA2, PuntiA3, PuntiA10, IDCliente.ToString}
                cmd.Parameters.AddWithValue("?", valore)
            Next
            cmd.ExecuteNonQuery()
        End If

        cmd = New OleDb.OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", objConnection)
        ' The log entry stores the date as text and the time as hour:minute with no zero padding,
        ' so 9:05 is written 9:5; the user comes from Principale.TextBox6.
        For Each valore As Object In New Object() {CStr(Now.Date), Now.Hour & ":" & Now.Minute, "Movimento VENDITA merce: " & TextBox1.Text & "  Q.tà " & Quantita & "  Data " & DateTimePicker1.Value.Date & " Magazzino: " & ComboBox1.Text, Principale.TextBox6.Text}
            cmd.Parameters.AddWithValue("?", valore)
        Next
        cmd.ExecuteNonQuery()
        ' The connection is closed before the grid row, the sync and the stock recount run.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Adds the sold row to the on-screen sale list: ID, description, quantity, price, internal
        ' code, CH, VAT, payment and the trimmed ComboBox4 code.
        DataGridView1.Rows.Add(TextBox17.Text, TextBox3.Text, Quantita, Prezzo, TextBox2.Text, CH, TextBox19.Text, PAG, ComboBox4.Text.Trim)
        ' The network sync runs only when ControllaROL has enabled the module and IDRete is not
        ' empty.
        If ModuloROL = 1 And IDRete <> "" Then sincronizza()
        calcolagiacenza()
        ' Writing "0" fires TextBox13_TextChanged1, which sets VenditaOK back to 1 and hides
        ' Label15, unless TextBox14 holds a negative number.
        TextBox13.Text = "0"
esci:
        ' A sale that completes falls through with Err.Number 0, so nothing is logged.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
End Class
