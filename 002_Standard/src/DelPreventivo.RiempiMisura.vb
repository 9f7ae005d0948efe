' Builds priced line items for a document in DataGridView1, with lookup lists for the measure and
' payment combos read from a Jet/Access database through objConnection. Key filters keep the
' amount boxes to digits, backspace and a single comma. The TextChanged and SelectedIndexChanged
' handlers enable Button5 only when every entry field is filled and the TextBox14 amount does not
' exceed the price. Button5 calls inserisciriga and then, only if a row was kept, aggiornatotali,
' which adds that row to the per-rate totals in DataGridView2 and the grand totals in
' DataGridView3. ARTIVA is shared between inserisciriga and the rate combo's handler to decide
' whether the exemption fields stay visible.
Imports System.IO

Imports MySql.Data.MySqlClient

Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The path comes from Principale.TextBox5 when the form instance is built. Each fill method
    ''' opens the connection only if it is closed (State 0) and closes it again if it is open (State
    ''' 1), so it is not left open between calls.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' ARTIVA is untyped and starts as Nothing, which VB compares as equal to 0. inserisciriga sets
    ''' it to 1 once a row with rate "0" is added, and from then on ComboBox3 no longer hides the
    ''' exemption fields.
    ''' </summary>
    Dim ARTIVA

    ''' <summary>
    ''' These controls are declared WithEvents so the Handles clauses in this file can bind to their
    ''' events.
    ''' </summary>
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button


    ''' <summary>
    ''' Swallowing every key means the rate can only be picked from the list, so its text matches
    ''' one of the Case values aggiornatotali maps to a totals row.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Swallowing every key means the measure can only be picked from the list loaded by
    ''' riempiMisura.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' This declaration has no Handles clause, so it runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Enables the client button and reloads client data. Button6 needs at least one item row and a
    ''' chosen payment.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Toggling the checkbox reloads the client data through the same routine as a client
    ''' selection.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of Misura. It counts the rows first and then reads
    ''' exactly that many, so an empty table leaves the combo empty without opening a second reader.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errHandler: 'se va in errore salta alla riga con etichetta errHAndler:
        ComboBox2.Items.Clear()
        ' State 0 is ConnectionState.Closed.
        If objConnection.State = 0 Then objConnection.Open()

        Dim strSQL As String = "SELECT count(*) FROM Misura "
        Dim cmd As New OleDb.OleDbCommand(strSQL, objConnection)
        Dim myReader As OleDb.OleDbDataReader = cmd.ExecuteReader()

        ' count(*) always returns a single row, so one Read is enough.
        myReader.Read()
        Dim linee As Integer = myReader.Item(0)
        myReader.Close()

        If linee > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            Dim cmd1 As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim myReader1 As OleDb.OleDbDataReader = cmd1.ExecuteReader()

            For z = 0 To linee - 1
                myReader1.Read()
                Me.ComboBox2.Items.Add(myReader1.Item(0))
            Next

            myReader1.Close()
        End If
        ' On success, execution falls through to errHandler with Err.Number at 0, so nothing is
        ' logged.
        If objConnection.State = 1 Then objConnection.Close()

errHandler:
        If Err.Number Then
            ' Closes the connection so a failure halfway does not leave it open for the next fill.
            If objConnection IsNot Nothing AndAlso objConnection.State = 1 Then objConnection.Close()

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per failure to Error.log in the program folder. Hour and Minute are
            ' not zero-padded, so 9 hours 5 minutes is written as 9:5.
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim Obj() As String
            ReDim Obj(17)
            Obj(0) = System.DateTime.Now.Day.ToString
            Obj(1) = "/"
            Obj(2) = System.DateTime.Now.Month.ToString
            Obj(3) = "/"
            Obj(4) = System.DateTime.Now.Year.ToString
            Obj(5) = " Ora:"
            Obj(6) = System.DateTime.Now.Hour
            Obj(7) = ":"
            Obj(8) = System.DateTime.Now.Minute
            Obj(9) = " - Error Number: "
            Obj(10) = Err.Number
            Obj(11) = " Line:"
            ' Err.Erl is the numeric label of the failing statement, or 0 when that statement has
            ' no label.
            Obj(12) = Err.Erl
            Obj(13) = " in Form "
            Obj(14) = Me.Name.ToString
            Obj(15) = " - Descrizione Tecnica: "
            Obj(16) = Err.Description
            Obj(17) = vbCrLf
            File.AppendAllText(path, String.Concat(Obj))

        Else
        End If

    End Sub

    ''' <summary>
    ''' Works the same way as riempiMisura, but fills ComboBox4 from the Nome column of Pagamento.
    ''' ComboBox4 must have a value before Button6 is enabled.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errHandler: 'se va in errore salta alla riga con etichetta errHAndler:
        ComboBox4.Items.Clear()
        If objConnection.State = 0 Then objConnection.Open()

        Dim strSQL As String = "SELECT count(*) FROM Pagamento "
        Dim cmd As New OleDb.OleDbCommand(strSQL, objConnection)
        Dim myReader As OleDb.OleDbDataReader = cmd.ExecuteReader()

        myReader.Read()
        Dim linee As Integer = myReader.Item(0)
        myReader.Close()

        If linee > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            Dim cmd1 As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim myReader1 As OleDb.OleDbDataReader = cmd1.ExecuteReader()

            For z = 0 To linee - 1
                myReader1.Read()
                Me.ComboBox4.Items.Add(myReader1.Item(0))
            Next

            myReader1.Close()
        End If
        If objConnection.State = 1 Then objConnection.Close()

errHandler:
        If Err.Number Then
            If objConnection IsNot Nothing AndAlso objConnection.State = 1 Then objConnection.Close()

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim Obj() As String
            ReDim Obj(17)
            Obj(0) = System.DateTime.Now.Day.ToString
            Obj(1) = "/"
            Obj(2) = System.DateTime.Now.Month.ToString
            Obj(3) = "/"
            Obj(4) = System.DateTime.Now.Year.ToString
            Obj(5) = " Ora:"
            Obj(6) = System.DateTime.Now.Hour
            Obj(7) = ":"
            Obj(8) = System.DateTime.Now.Minute
            Obj(9) = " - Error Number: "
            Obj(10) = Err.Number
            Obj(11) = " Line:"
            Obj(12) = Err.Erl
            Obj(13) = " in Form "
            Obj(14) = Me.Name.ToString
            Obj(15) = " - Descrizione Tecnica: "
            Obj(16) = Err.Description
            Obj(17) = vbCrLf
            File.AppendAllText(path, String.Concat(Obj))

        Else
        End If

    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (8) and comma (44), the decimal separator these fields
    ''' use.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave


        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        ' Splitting on the comma detects a second separator: "1,2,3" gives three parts, UBound 2 >
        ' 1, so the field is cleared.
        Dim V() As String = Split(TextBox10.Text, ",", , CompareMethod.Binary)
        Dim n As Integer = UBound(V)
        If n > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")

        End If

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' With Resume Next, a text that does not convert (for example an empty box) leaves the
        ' Double at 0 instead of raising an error.
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text * 1
        ' The check is quantity × unit price: with quantity "2" and price "10,50" under a
        ' comma-decimal culture, prezzoatt is 21, so a TextBox14 amount of 5 enables Button5.
        Dim prezzoatt As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzoatt Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Repeats the Button5 check whenever the TextBox11 field changes.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text * 1
        Dim prezzoatt As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzoatt Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key filter as the quantity box: digits, backspace and comma.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the field empty puts back the "0,00" default, and a text with more than one comma is
    ''' reset to it.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave

        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim V() As String = Split(TextBox12.Text, ",", , CompareMethod.Binary)
        Dim n As Integer = UBound(V)
        If n > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")

        End If


    End Sub

    ''' <summary>
    ''' Clears the "0,00" default on click so the user can type a fresh value without deleting it
    ''' first.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Repeats the Button5 check, with TextBox14 read only when it is non-empty.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            totaleriga = TextBox14.Text
        End If
        Dim prezzoatt As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzoatt Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Uses the same key filter as the price box: digits, backspace and comma.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Puts back the "0,00" default when the field is empty or holds more than one comma.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave

        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim V() As String = Split(TextBox14.Text, ",", , CompareMethod.Binary)
        Dim n As Integer = UBound(V)
        If n > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")

        End If


    End Sub

    ''' <summary>
    ''' Clears the "0,00" default on click, as for the price box.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Repeats the Button5 check whenever the TextBox14 amount changes.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text * 1
        Dim prezzoatt As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzoatt Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        ' Unlike the text-box handlers, this handler compares TextBox14 with the unit price alone,
        ' not with quantity × price.
        Dim totaleriga As Double = TextBox14.Text
        Dim prezzoatt As Double = TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzoatt Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        ' Uses the same unit-price comparison as ComboBox2_SelectedIndexChanged.
        Dim totaleriga As Double = TextBox14.Text
        Dim prezzoatt As Double = TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzoatt Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If


        ' "Esente" shows ComboBox6, TextBox13 and their labels. Any other rate hides them only
        ' while ARTIVA is still 0.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If

        End If

    End Sub
    ''' <summary>
    ''' Button6 is decided before the row is added: it needs Button3 enabled and a payment chosen.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' inserisciriga removes its own row on failure, so the totals are updated only when the
        ' row count actually grew.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub


    ''' <summary>
    ''' Adds the last grid row to the DataGridView2 row for its rate, and to the grand totals in
    ''' DataGridView3 row 0. DataGridView2 needs at least four rows.
    ''' </summary>
    Private Sub aggiornatotali()
        ''REPARTO
        Dim aliq As Integer
        Dim trova As Integer = 0

        ' "Esente", "4", "10" and "20" map to rows 0 to 3. Any other text, such as "0", leaves
        ' trova at 0, so it is added to the first row.
        Select Case ComboBox3.Text

            Case "Esente"
                trova = 0
                aliq = 0


            Case "4"
                trova = 1
                aliq = 4


            Case "10"
                trova = 2
                aliq = 10

            Case "20"
                trova = 3
                aliq = 20

        End Select


        ' The "* 1" forces a numeric sum, so a stored text like "5,00" is added as 5 rather than
        ' joined as text.
        DataGridView2.Rows(trova).Cells(0).Value = (DataGridView2.Rows(trova).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1

        DataGridView2.Rows(trova).Cells(2).Value = DataGridView2.Rows(trova).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(trova).Cells(3).Value = (DataGridView2.Rows(trova).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ''TOTALI
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
    End Sub
    ''' <summary>
    ''' Appends one row from the entry fields and derives its amount columns. If anything fails, the
    ''' added row is removed again so the row count is unchanged.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errHandler: 'se va in errore salta alla riga con etichetta errHAndler:
        Dim righeprima As Integer = DataGridView1.Rows.Count
        DataGridView1.Rows.Add(1)

        Dim V() As String = Split(TextBox12.Text, ",", , CompareMethod.Binary)
        Dim n As Integer = UBound(V)
        Dim ciao

        ' A price with no comma gets ",00" appended ("10" becomes "10,00"). A price with one comma
        ' is kept as typed ("10,5" stays "10,5").
        If n = 1 Then
            ciao = ""
        Else
            ciao = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & ciao
        ' Rate "0" is stored as 0. It also sets ARTIVA so the exemption fields stay visible, and
        ' disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If


        V = Split(TextBox14.Text, ",", , CompareMethod.Binary)
        n = UBound(V)

        If n = 1 Then
            ciao = ""

        Else
            ciao = ",00"
        End If

        ' The amount is converted to a number before the suffix is added: "5" becomes "5,00",
        ' while "5,50" becomes 5.5 and is written as "5,5" under a comma-decimal culture.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = ((TextBox14.Text * 1) & ciao)

        ' Cell 5 is quantity × unit price. Cell 8 removes the cell 7 amount and applies the rate.
        ' Example: 2 × 10,00 = 20, minus 5 gives 15, and at 20% this is 15 + 3 = 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim scorporo As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = scorporo + (scorporo * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

errHandler:
        If Err.Number Then
            ' Removes the half-filled row, which keeps the row-count test in Button5_Click from
            ' calling aggiornatotali.
            If DataGridView1.Rows.Count > righeprima Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim Obj() As String
            ReDim Obj(17)
            Obj(0) = System.DateTime.Now.Day.ToString
            Obj(1) = "/"
            Obj(2) = System.DateTime.Now.Month.ToString
            Obj(3) = "/"
            Obj(4) = System.DateTime.Now.Year.ToString
            Obj(5) = " Ora:"
            Obj(6) = System.DateTime.Now.Hour
            Obj(7) = ":"
            Obj(8) = System.DateTime.Now.Minute
            Obj(9) = " - Error Number: "
            Obj(10) = Err.Number
            Obj(11) = " Line:"
            Obj(12) = Err.Erl
            Obj(13) = " in Form "
            Obj(14) = Me.Name.ToString
            Obj(15) = " - Descrizione Tecnica: "
            Obj(16) = Err.Description
            Obj(17) = vbCrLf
            File.AppendAllText(path, String.Concat(Obj))

        Else
        End If
    End Sub


    ''' <summary>
    ''' Resets the entry fields. Each change fires its TextChanged or selection handler, and the
    ''' empty fields disable Button5.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

  End Class
