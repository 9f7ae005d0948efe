' Part of the invoice form, holding the line-entry logic. It loads the unit-of-measure and payment
' names from the database into combo boxes, and it keeps the line fields to digits, backspace and
' one decimal comma. Whenever a line field changes it re-enables Button5 only if every field is
' filled in and the amount is no more than quantity times price. Button5_Click calls inserisciriga
' to append a computed row to DataGridView1, then calls aggiornatotali only if the row survived.
' aggiornatotali folds that last row into the per-rate totals in DataGridView2 and the grand
' totals in DataGridView3. The database methods share objConnection, opening it when it is closed
' and closing it when they finish.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office
Imports Microsoft.Office.Interop


Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Untyped flag that inserisciriga sets to 1 after it adds an "Esente" line. While it is still
    ''' unset, ComboBox3_SelectedIndexChanged may hide the exemption controls again.
    ''' </summary>
    Dim ARTIVA
    ''' <summary>
    ''' Per-rate totals grid. aggiornatotali addresses rows 0 to 3 (Esente, 4, 10, 20), so it must
    ''' hold at least four rows before any line is added.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Grand totals grid. aggiornatotali adds to cells 0 and 1 of row 0, so that row must exist.
    ''' </summary>
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The combo boxes are pick-only: swallowing every keypress keeps their text to the listed
    ''' items, which the Select Case and string tests later rely on.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
        'My Application does not allow users to type custom entries.
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
        'My Application does not allow users to type custom entries.
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
        'My Application does not allow users to type custom entries.
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub
    ''' <summary>
    ''' Reloads the customer data and enables Button6 only when at least one invoice line exists and
    ''' a payment has been chosen in ComboBox4.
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
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub
    ''' <summary>
    ''' Fills ComboBox2 with every Nome in Misura. It first runs a count query and then reads
    ''' exactly that many rows, so an empty table leaves the list cleared.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo er

        ComboBox2.Items.Clear()

        ' The connection may already be open from a caller. It is opened only when closed, and it
        ' is closed again at the end on success and on error.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQL As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim NR As Integer
        SQL = "SELECT count(*) FROM Misura "
        cmd = New OleDbCommand(SQL, objConnection)
        reader = cmd.ExecuteReader
        reader.Read()
        ' count(*) comes back as one scalar row, and it is read before the reader closes because
        ' OleDb allows only one open reader per connection.
        NR = reader(0)
        reader.Close()
        If NR > 0 Then
            SQL = "SELECT Nome FROM Misura "
            Dim cmd2 As OleDbCommand = New OleDbCommand(SQL, objConnection)
            Dim reader2 As OleDbDataReader = cmd2.ExecuteReader
            Dim listap(-1) As String
            Dim X As Integer

            For X = 0 To NR - 1
                reader2.Read()
                ComboBox2.Items.Add(reader2(0))
            Next
            reader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Success also falls through to this label, but then Err.Number is 0 and nothing runs. On a
' failure the user is shown the error number, a dated line with Erl and the description is
' appended to Error.log beside the executable, and the reader and connection are closed.
er:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
            If reader IsNot Nothing Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Else

        End If

    End Sub
    ''' <summary>
    ''' Same pattern as riempiMisura, but it lists Pagamento names into ComboBox4, which is the
    ''' payment choice that gates Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo er

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQL As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim NR As Integer
        SQL = "SELECT count(*) FROM Pagamento "
        cmd = New OleDbCommand(SQL, objConnection)
        reader = cmd.ExecuteReader
        reader.Read()
        NR = reader(0)
        reader.Close()
        If NR > 0 Then
            SQL = "SELECT Nome FROM Pagamento "
            Dim cmd2 As OleDbCommand = New OleDbCommand(SQL, objConnection)
            Dim reader2 As OleDbDataReader = cmd2.ExecuteReader
            Dim listap(-1) As String
            Dim X As Integer

            For X = 0 To NR - 1
                reader2.Read()
                ComboBox4.Items.Add(reader2(0))
            Next
            reader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
er:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)

            If reader IsNot Nothing Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else

        End If
    End Sub
    ''' <summary>
    ''' Accepts only digit characters, backspace (code 8) and comma (code 44). The comma is the
    ''' decimal separator for these fields.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A value with more than one comma splits into three or more parts, so UBound exceeds 1. For
    ''' example, "1,2,3" gives UBound 2 and the field is emptied, while "1,5" gives 1 and is kept.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim simbolo As Integer
        Dim arrp() As String
        arrp = Split(TextBox10.Text, ",")
        simbolo = UBound(arrp)
        If simbolo > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Every line-field change runs the same gate. On Error Resume Next means a text that fails to
    ''' convert (for example an empty box) leaves its variable at 0. Button5 is enabled only if all
    ''' six fields are filled in and the amount in TextBox14 does not exceed TextBox12 times
    ''' TextBox10. Example: 10 × 2 = 20, so an amount of 30 disables it and 15 enables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim ammontare As Double
        Dim qta As Double
        Dim totale As Double

        ammontare = TextBox14.Text * 1
        qta = TextBox12.Text * 1
        totale = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ammontare <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim ammontare As Double
        Dim qta As Double
        Dim totale As Double

        ammontare = TextBox14.Text * 1
        qta = TextBox12.Text * 1
        totale = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ammontare <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' An empty price is turned into "0,00" so the later multiplications have a number. A value
    ''' with two or more commas is reset to "0,00" the same way.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim simbolo As Integer
        Dim arrp() As String
        arrp = Split(TextBox12.Text, ",")
        simbolo = UBound(arrp)
        If simbolo > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click so the user can type straight away. The Leave handler
    ''' puts it back if the field is left empty.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim ammontare As Double
        Dim qta As Double
        Dim totale As Double

        ' The amount is converted twice here: CDbl overwrites the first result only when the box
        ' is not empty. After that the same enable test runs as in the other handlers.
        ammontare = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            ammontare = CDbl(TextBox14.Text)
        End If
        qta = TextBox12.Text * 1
        totale = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ammontare <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim simbolo As Integer
        Dim arrp() As String
        arrp = Split(TextBox14.Text, ",")
        simbolo = UBound(arrp)
        If simbolo > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim ammontare As Double
        Dim qta As Double
        Dim totale As Double

        ammontare = TextBox14.Text * 1
        qta = TextBox12.Text * 1
        totale = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ammontare <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Picking a unit also counts as a line-field change, so the Button5 gate is re-evaluated here
    ''' as well.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim ammontare As Double
        Dim qta As Double
        Dim totale As Double
        ammontare = CDbl(TextBox14.Text)
        qta = CDbl(TextBox12.Text)
        totale = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ammontare <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim ammontare As Double
        Dim qta As Double
        Dim totale As Double

        ammontare = CDbl(TextBox14.Text)
        qta = CDbl(TextBox12.Text)
        totale = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ammontare <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' The exemption controls appear whenever the rate is "Esente". Once an exempt line has
        ' been added, ARTIVA is 1 and they stay visible even after another rate is chosen.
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
    ''' Button6 depends on Button3 being enabled (a customer has been chosen) and on a payment being
    ''' chosen.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The row count is taken before inserting because inserisciriga removes its row on error.
        ' Totals are updated only when the grid really grew, so a failed line never reaches
        ' DataGridView2 or DataGridView3.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the newest DataGridView1 row into the totals. Its cells 5, 7 and 8 go to cells 0, 2 and
    ''' 3 of the DataGridView2 row for the selected rate, and cells 7 and 8 go to row 0 of
    ''' DataGridView3. An unlisted rate text leaves pos at 0, so it is added to the Esente row.
    ''' </summary>
    Private Sub aggiornatotali()
        Dim tassa As Integer
        Dim pos As Integer = 0
        Select Case ComboBox3.Text
            Case "Esente"
                pos = 0
                tassa = 0
            Case "4"
                pos = 1
                tassa = 4
            Case "10"
                pos = 2
                tassa = 10
            Case "20"
                pos = 3
                tassa = 20
        End Select

        ' The * 1 and the operator precedence force numeric addition where a cell holds text such
        ' as "5,00". Without them, + on two strings would concatenate the values.
        DataGridView2.Rows(pos).Cells(0).Value = (DataGridView2.Rows(pos).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(pos).Cells(2).Value = DataGridView2.Rows(pos).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(pos).Cells(3).Value = (DataGridView2.Rows(pos).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

    End Sub
    ''' <summary>
    ''' Appends one row to DataGridView1 and fills it from the entry fields. The price (cell 4) and
    ''' the amount (cell 7) are given a ",00" suffix when they contain no comma. Cell 5 is quantity
    ''' × price, and cell 8 is (cell 5 − cell 7) plus the rate percent of that difference.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo er
        ' The count before Add lets the error path remove only the row this call added.
        Dim righe As Integer = DataGridView1.Rows.Count
        DataGridView1.Rows.Add()
        Dim simbolo As Integer
        Dim arrp() As String
        arrp = Split(TextBox12.Text, ",")
        simbolo = UBound(arrp)
        Dim virgola As Object
        ' UBound is 1 when the text has exactly one comma, so it already has decimals. Otherwise
        ' ",00" is appended: for example "10" is stored as "10,00".
        If simbolo = 1 Then
            '"," e' nel numero, QTA acquistata
            virgola = ""
        Else
            virgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = Me.ComboBox2.Text    'unita' di misura
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = Me.TextBox10.Text     'Quantita'
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = Me.ComboBox5.Text     'descrizione articolo
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = Me.TextBox11.Text     'Lotto Articolo
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Me.TextBox12.Text & virgola 'qta acquistata 
        ' An exempt line gets a rate of 0, sets ARTIVA and locks ComboBox6, which keeps the
        ' exemption controls visible for later lines.
        If Me.ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If Me.ComboBox3.Text = "4" Or Me.ComboBox3.Text = "10" Or Me.ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = Me.ComboBox3.Text     'IVA
        End If
        Dim arr() As String
        arr = Split(TextBox14.Text, ",")
        simbolo = UBound(arr)
        If simbolo = 1 Then
            '"," e' nel numero, QTA acquistata
            virgola = ""
        Else
            virgola = ",00"
        End If
        ' Multiplying by 1 turns the text into a number before it is formatted back to text with
        ' the suffix. For example, "5" becomes "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & virgola 'imponibile acquistata
        ' The cells hold text, so the products rely on conversion in the current culture, where
        ' the comma is the decimal separator. Example: quantity "2", price "10,50", amount "5",
        ' rate "10". Cell 5 is 21, parziale is 21 − 5 = 16, and cell 8 is 16 + 1,6 = 17,6.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        Dim parziale As Double
        parziale = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = (parziale) + (parziale * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

' Success also reaches this label with Err.Number 0. On a failure the error is shown and logged,
' and the half-filled row is removed so the caller sees no change in the row count.
er:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)

            If DataGridView1.Rows.Count > righe Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Empties the line-entry fields. Each change fires its TextChanged or selection handler, and
    ''' with empty fields the gate leaves Button5 disabled.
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
