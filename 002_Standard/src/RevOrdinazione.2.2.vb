' Loads a supplier's details and an order's header choice from an OleDb database into this form,
' fills the measure and payment combo boxes, limits numeric text boxes to digits and one comma,
' and opens a print preview. The loader methods share the form-level objConnection: each opens it
' if closed and closes it on the success path. riempidaticlienti depends on the CLIENTE array
' lining up with ComboBox8's items and on ComboBox7/ComboBox1 holding an order number and year.
' Button7 sets NumPagine and NumeroRighe before the preview renders PrintDocument1.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Web.Mail
Imports MySql.Data.MySqlClient

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the Fornitori row picked in ComboBox8 into the text boxes, then reads the order's
    ''' Intestazione flag to choose a radio button, and finally shows or hides that choice depending
    ''' on which name fields are filled.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo Errorhandler

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sSQL As String
        ' The ID comes from CLIENTE at ComboBox8's selected index, so that array must be in the
        ' same order as the combo's items.
        sSQL = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""

        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand(sSQL, objConnection)

        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader()

        ' The Read result is not tested; if no row matches, the first indexed read raises an error
        ' and control jumps to Errorhandler with the text boxes partly unchanged.
        objReader.Read()


        ' Columns are read by ordinal position, so adding or reordering columns in Fornitori
        ' changes which value lands in which box.
        TextBox20.Text = objReader(1).ToString
        TextBox19.Text = objReader(2).ToString
        TextBox21.Text = objReader(3).ToString

        TextBox3.Text = objReader(7).ToString
        TextBox4.Text = objReader(8).ToString
        TextBox5.Text = objReader(9).ToString
        TextBox7.Text = objReader(10).ToString
        TextBox18.Text = objReader(11).ToString
        TextBox8.Text = objReader(17).ToString
        TextBox9.Text = objReader(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)

        TextBox22.Text = objReader(31).ToString

        objReader.Close()

        Dim sSQL2 As String
        Dim objCommand2 As OleDbCommand
        Dim objReader2 As OleDbDataReader

        ' OleDb binds ? placeholders by position, not by name, so the parameters must be added in
        ' the order Numero then Anno. CInt on non-numeric combo text raises an error handled
        ' below.
        sSQL = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        objCommand = New OleDbCommand(sSQL, objConnection)
        objCommand.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        objCommand.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        objReader = objCommand.ExecuteReader()
        objReader.Read()

        ' The Ordinazioni ID found here is the key used as Fattura in ClienteOrdinazione.
        Dim numerofattura As Integer = objReader(0)
        objReader.Close()



        sSQL2 = "SELECT Intestazione FROM ClienteOrdinazione WHERE Fattura=" & numerofattura & ""
        objCommand2 = New OleDbCommand(sSQL2, objConnection)
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()

        ' Any Intestazione value other than "R", including an empty one, selects RadioButton2.
        If objReader2(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        objReader2.Close()

        ' Three cases: all three name fields filled shows the choice and keeps the stored flag;
        ' TextBox20 filled with one of the others empty hides it and forces RadioButton1;
        ' TextBox20 empty hides it and forces RadioButton2, overriding the value read above.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True

        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True

        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

Errorhandler:
        ' On any error the first reader and the connection are released before the message, so the
        ' next loader can open the connection again.
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error, with day, month, year, hour and minute written without
            ' zero padding, so a minute of 7 appears as "7".
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & _
                                                                      DateTime.Now.Month.ToString & "/" & _
                                                                      DateTime.Now.Year.ToString & " Ora:" & _
                                                                      DateTime.Now.Hour & ":" & _
                                                                      DateTime.Now.Minute & " - Error Number: " & _
                                                                      Err.Number & " Line:" & Err.Erl & _
                                                                      " in Form " & Me.Name.ToString & _
                                                                      " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub


    ''' <summary>
    ''' Works out the page count at 20 grid rows per page before showing the preview.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This gives the ceiling of rows/20: 20 rows give Int(1 + 1 - 0.01) = 1 page, 21 rows
            ' give Int(1 + 1.05 - 0.01) = 2, and 40 rows give Int(2.99) = 2.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
        End If


        ' A fresh dialog is created on each click and the old one disposed, so repeated previews
        ' do not pile up undisposed dialogs.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1


        ' An empty printer name in Principale.TextBox8 leaves the document's existing printer
        ' setting in place.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Swallowing every key keeps the combo text limited to items picked from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Reloads the supplier data, then enables Button6 only when the grid has rows and a payment is
    ''' chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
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
    ''' Fills ComboBox2 with every Nome from Misura; clearing first stops repeated calls from
    ''' duplicating entries.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo Errorhandler

        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sSQL As String

        sSQL = "SELECT count(*) FROM Misura "

        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand(sSQL, objConnection)

        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader()

        objReader.Read()

        ' The row count taken here decides how many times the next reader is advanced; Read's
        ' return value is not checked in the loop.
        Dim numeroelementi As Integer = objReader.Item(0)

        objReader.Close()

        If numeroelementi > 0 Then

            sSQL = "SELECT Nome FROM Misura "

            Dim objCommand2 As OleDbCommand
            objCommand2 = New OleDbCommand(sSQL, objConnection)

            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader()

            For i As Integer = 0 To numeroelementi - 1
                objReader2.Read()
                ComboBox2.Items.Add(objReader2.Item(0))
            Next i

            objReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

Errorhandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & _
                                                                      DateTime.Now.Month.ToString & "/" & _
                                                                      DateTime.Now.Year.ToString & " Ora:" & _
                                                                      DateTime.Now.Hour & ":" & _
                                                                      DateTime.Now.Minute & " - Error Number: " & _
                                                                      Err.Number & " Line:" & Err.Erl & _
                                                                      " in Form " & Me.Name.ToString & _
                                                                      " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as riempiMisura, filling ComboBox4 from the Pagamento table.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo Errorhandler

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim sSQL As String

        sSQL = "SELECT count(*) FROM Pagamento "

        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand(sSQL, objConnection)

        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader()

        objReader.Read()

        Dim numeroelementi As Integer = objReader.Item(0)

        objReader.Close()

        If numeroelementi > 0 Then


            sSQL = "SELECT Nome FROM Pagamento "

            Dim objCommand2 As OleDbCommand
            objCommand2 = New OleDbCommand(sSQL, objConnection)

            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader()

            For i As Integer = 0 To numeroelementi - 1
                objReader2.Read()
                ComboBox4.Items.Add(objReader2.Item(0))
            Next i

            objReader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

Errorhandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & _
                                                                      DateTime.Now.Month.ToString & "/" & _
                                                                      DateTime.Now.Year.ToString & " Ora:" & _
                                                                      DateTime.Now.Hour & ":" & _
                                                                      DateTime.Now.Minute & " - Error Number: " & _
                                                                      Err.Number & " Line:" & Err.Erl & _
                                                                      " in Form " & Me.Name.ToString & _
                                                                      " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through digits, backspace (code 8) and comma (code 44, the decimal separator);
        ' every other key is discarded.
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim arrayNumber() As String
        Dim iCount As Integer
        ' Split on the comma: "1,5" gives two parts and UBound 1, which is kept, while "1,2,3"
        ' gives UBound 2 and clears the box.
        arrayNumber = Split(TextBox10.Text, ",")
        iCount = UBound(arrayNumber)
        If iCount > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty amount is replaced with "0,00" so later code always finds a value in the box.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim arrayNumber() As String
        Dim iCount As Integer
        arrayNumber = Split(TextBox12.Text, ",")
        iCount = UBound(arrayNumber)
        ' More than one comma means an invalid decimal, so the amount is reset to "0,00" and the
        ' user is warned.
        If iCount > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking clears the "0,00" default so the user can type without deleting it first; any
        ' other value is left alone.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Same key filter as TextBox10: digits, backspace and comma only.
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' Same rule as TextBox12: empty or multi-comma input becomes "0,00".
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim arrayNumber() As String
        Dim iCount As Integer
        arrayNumber = Split(TextBox14.Text, ",")
        iCount = UBound(arrayNumber)
        If iCount > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' And binds tighter than Or, so this reads (Button3 enabled And payment chosen) Or
        ' TextBox20 filled Or (TextBox21 And TextBox19 filled); for example an empty payment with
        ' TextBox20 filled still enables Button6.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Runs in a fixed order: the row is inserted first, then aggiornatotali and
        ' sistemadecimali are called.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False
    End Sub

End Class
