' Manages line entry on the VisualFattura form: it fills the unit and payment lists from the
' database, restricts and checks typed quantities and amounts, and enables the add-line button
' only when a line is complete. Each added line is then folded into the per-rate and overall
' totals grids. All the text and combo handlers repeat one check that gates Button5. Button5_Click
' calls inserisciriga and, only if a row was really added, aggiornatotali, which reads that new
' last row of DataGridView1. riempiMisura and riempiPagamento share objConnection and leave it
' closed, and ComboBox3 also shows or hides the extra Esente fields depending on the ARTIVA field.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Web.Mail.MailMessage
Imports System.Web.Mail.SmtpMail
Imports System.IO.IOException
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.IO
Imports Microsoft
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.Security.Permissions
Imports System.Data
Imports System.ServiceModel
Imports System.Threading.Thread
Imports IMAPI_CDBurner

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only by ComboBox3_SelectedIndexChanged: when a rate other than Esente is chosen, the
    ''' extra fields are hidden only if this equals 0, otherwise they keep their current visibility.
    ''' </summary>
    Dim ARTIVA As Object

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Discarding every typed key means the combo text can only come from picking a list item, so
    ''' the emptiness tests in the other handlers only ever see list values.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is wired elsewhere. Button6 is enabled only
    ''' when at least one line exists and a payment is chosen in ComboBox4.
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
    ''' Fills ComboBox2 with the Nome of each Misura row: the row count is read first and then
    ''' exactly that many rows are read. On success, execution falls through into errHandler, where
    ''' Err.Number is 0, so nothing more happens.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errHandler
        ComboBox2.Items.Clear()
        ' The connection is opened only if it is closed, and it is closed again at the end. An
        ' error closes it in the handler below.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmdPeriodo As OleDbCommand
        Dim dtrPeriodo As OleDbDataReader
        Dim sSql As String
        Dim conta As Integer
        sSql = "SELECT count(*) FROM Misura "
        cmdPeriodo = New OleDbCommand(sSql, objConnection)
        dtrPeriodo = cmdPeriodo.ExecuteReader
        dtrPeriodo.Read()
        conta = dtrPeriodo(0)
        dtrPeriodo.Close()
        ' A zero count skips the second query, leaving the combo empty after the Clear above.
        If conta > 0 Then
            sSql = "SELECT Nome FROM Misura "
            Dim cmdPeriodo1 = New OleDbCommand(sSql, objConnection)
            Dim dtrPeriodo1 As OleDbDataReader
            dtrPeriodo1 = cmdPeriodo1.ExecuteReader
            For i As Integer = 0 To conta - 1
                dtrPeriodo1.Read()
                ComboBox2.Items.Add(dtrPeriodo1(0))
            Next
            dtrPeriodo1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Runs its block only after a jump from an error. It closes the count reader and the connection,
' shows the message, and appends the date, time, error number, Erl line and description to
' Error.log in the startup folder.
errHandler:
        If (Err.Number) Then
            If Not dtrPeriodo Is Nothing AndAlso Not dtrPeriodo.IsClosed Then dtrPeriodo.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & "" & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(sFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Fills ComboBox4 from the Nome column of Pagamento with the same count-then-read pattern and
    ''' connection handling as riempiMisura.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmdPeriodo As OleDbCommand
        Dim dtrPeriodo As OleDbDataReader
        Dim sSql As String
        Dim conta As Integer
        sSql = "SELECT count(*) FROM Pagamento "
        cmdPeriodo = New OleDbCommand(sSql, objConnection)
        dtrPeriodo = cmdPeriodo.ExecuteReader
        dtrPeriodo.Read()
        conta = dtrPeriodo(0)
        dtrPeriodo.Close()
        If conta > 0 Then
            sSql = "SELECT Nome FROM Pagamento "
            Dim cmdPeriodo1 = New OleDbCommand(sSql, objConnection)
            Dim dtrPeriodo1 As OleDbDataReader
            dtrPeriodo1 = cmdPeriodo1.ExecuteReader
            For i As Integer = 0 To conta - 1
                dtrPeriodo1.Read()
                ComboBox4.Items.Add(dtrPeriodo1(0))
            Next
            dtrPeriodo1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errHandler:
        If (Err.Number) Then
            If Not dtrPeriodo Is Nothing AndAlso Not dtrPeriodo.IsClosed Then dtrPeriodo.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & "" & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(sFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and comma (code 44); every other key is
    ''' dropped, so the box holds digits with a comma as the decimal separator.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim sTemp() As String
        Dim iTemp As Integer
        ' Split yields one more part than there are commas, so UBound above 1 means two or more
        ' commas: "1,5" gives UBound 1 and is kept, while "1,2,5" gives 2 and the quantity is
        ' cleared.
        sTemp = Split(TextBox10.Text, ",")
        iTemp = UBound(sTemp)
        If iTemp > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Enables Button5 only when quantity, TextBox11, price, line total, unit and rate are all
    ''' filled and the line total does not exceed price times quantity. For example, price 10 and
    ''' quantity 3 give 30, so a total of 25 enables it and 35 disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        ' The string-to-Double conversions follow the current culture. Under On Error Resume Next,
        ' a failed conversion, such as of an empty box, skips the assignment and leaves the value
        ' at 0.
        Dim totaleriga As Double = TextBox14.Text * 1
        Dim prezzounita As Double = TextBox12.Text * TextBox10.Text * 1
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzounita Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' The same gate is rerun here so that filling or clearing TextBox11 also updates Button5.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text * 1
        Dim prezzounita As Double = TextBox12.Text * TextBox10.Text * 1
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzounita Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as the quantity box: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' An empty price becomes the placeholder 0,00, and a value with two or more commas is reset to
    ''' it, using the same UBound test as the quantity.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim sTemp() As String
        Dim iTemp As Integer
        sTemp = Split(TextBox12.Text, ",")
        iTemp = UBound(sTemp)
        If iTemp > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Clearing the placeholder on click lets a price be typed straight away; any other value is
    ''' left as it is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub
    ''' <summary>
    ''' The same Button5 gate, run whenever the price changes.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            totaleriga = TextBox14.Text
        End If
        Dim prezzounita As Double = TextBox12.Text * TextBox10.Text * 1
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzounita Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' The line total box uses the same key filter as quantity and price.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Like the price box: empty or multi-comma text becomes 0,00.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim sTemp() As String
        Dim iTemp As Integer
        sTemp = Split(TextBox14.Text, ",")
        iTemp = UBound(sTemp)
        If iTemp > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Clears only the exact placeholder, so a real total is not lost on click.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The same gate, run when the line total changes; this is where the
    ''' total-versus-price-times-quantity limit usually flips.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text * 1
        Dim prezzounita As Double = TextBox12.Text * TextBox10.Text * 1
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzounita Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Choosing a unit can complete the line, so the gate is checked here too.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text
        Dim prezzounita As Double = TextBox12.Text * 1 * TextBox10.Text
        ' As in the text handlers, the line total is compared with price times quantity.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzounita Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' After the usual gate, choosing Esente shows ComboBox6, TextBox13, Label17 and Label18. Any
    ''' other rate hides them only while ARTIVA is 0.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim totaleriga As Double = TextBox14.Text
        Dim prezzounita As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriga <= prezzounita Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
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
    ''' Button6 also depends on Button3 being enabled, which within this code only
    ''' ComboBox1_SelectedIndexChanged sets.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The count is taken before inserting so the check below can tell whether inserisciriga
        ' kept a new row.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' A row that inserisciriga removed again adds nothing.
        If DataGridView1.Rows.Count = righe Then Exit Sub
        ' aggiornatotali must follow the insertion because it treats the last row of DataGridView1
        ' as the new line.
        aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the newest line of DataGridView1 to the DataGridView2 row chosen by the rate in
    ''' ComboBox3 and to the single totals row of DataGridView3. Cells 5, 7 and 8 of the line go to
    ''' cells 0, 2 and 3 of the rate row, and cells 7 and 8 also go to cells 0 and 1 of
    ''' DataGridView3. A rate text matching no case leaves indice at 0, so that line counts toward
    ''' the Esente row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errHandler
        Dim valore As Integer
        Dim indice As Integer = 0
        Select Case ComboBox3.Text 'Aliquote
            Case "Esente"       'SCACCO 0=ESENTE
                indice = 0
                valore = 0
            Case "4"            '1=4%
                indice = 1
                valore = 4
            Case "10"           '2=10%
                indice = 2
                valore = 10
            Case "20"           '3=20%
                indice = 3
                valore = 20
        End Select
        ' Needs DataGridView2 to have the row picked by indice (up to row 3) and DataGridView1 to
        ' have at least one row; otherwise the indexing raises an error that is handled below. For
        ' example, a line with rate 10 updates row 2.
        DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the line cell by 1 first turns a text value into a Double, so the sum is
        ' arithmetic rather than a string join.
        DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' The overall totals row receives the same two line amounts as the rate row, so over
        ' successive lines it accumulates across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
' Logs the same way as the list loaders but has no connection to close, since only grids are
' touched here; on success the block is skipped because Err.Number is 0.
errHandler:
        If (Err.Number) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & "" & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(sFileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub
End Class
