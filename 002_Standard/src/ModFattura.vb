' Windows Forms partial class for the invoice-editing window. On load it seeds a four-row VAT
' summary grid and a one-row totals grid with zero amounts, fills the combo boxes from the
' database through the shared objConnection, writes default field values, and then shows or hides
' the extended features according to a flag on Principale. The year list depends on the numbering
' series combo, so riempicombonumerazione must run before riempicombofatture. Several helpers open
' objConnection only when it is closed and close it again at the end, so they can be called in
' sequence. Closing the form can trigger SbloccaFattureOnline, depending on a flag and on the
' other invoice forms.
Imports System.Data.OleDb
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox


    Private Sub ModFattura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The text is compared with the number 0, so VB converts it numerically, and any nonzero
        ' value enters the branch.
        If Principale.TextBoxFOL.Text <> 0 Then
            ' The unlock is skipped while InsFattura or DelFattura is still visible.
            If Not InsFattura.Visible And Not DelFattura.Visible Then
                SbloccaFattureOnline()
            End If
        End If
    End Sub


    Private Sub ModFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error jumps to errGestione. Normal completion also falls through to that
        ' label, so the handler checks Err.Number to tell the two apart.
        On Error GoTo errGestione
        DataGridView2.Rows.Add(4)

        ' Row i takes the rate from Principale.IVA1 to IVA4 in order (row 0 gets IVA1, row 3 gets
        ' IVA4). Cells 0, 2 and 3 start at "0,00", written with a comma as the decimal separator.
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value() = "0,00"
            Select Case i
                Case 0
                    DataGridView2.Rows(i).Cells(1).Value() = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value() = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value() = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value() = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value() = "0,00"
            DataGridView2.Rows(i).Cells(3).Value() = "0,00"
        Next

        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value() = "0,00"
        DataGridView3.Rows(0).Cells(1).Value() = "0,00"

        ' The database fillers share objConnection. riempicombonumerazione selects the blank
        ' series, which riempianni then reads from ComboBox10.Text, so this order matters.
        riempicomboclienti()
        riempicodici()
        riempiMisura()

        riempiPagamento()
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombonumerazione()
        riempicombofatture()


        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        ' This runs last, after every field is filled, so its MaxLength, title and visibility
        ' settings are applied on top of the defaults.
        controllomoduloPLUS()
errGestione:
        ' Because the handler is reached on success too, only a nonzero Err.Number shows the
        ' message and appends a day/month/year hour:minute line with the number, Erl and
        ' description to Error.log in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errf As String
            errf = Application.StartupPath & "\Error.log"
            File.AppendAllText(errf, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Offers a single space plus the letters A to E as numbering series. Selecting index 0 makes
    ''' the blank series the default.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")
        ComboBox10.Items.Add("E")
        ComboBox10.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the Anagrafica row count from the first column of a single COUNT(*) row. It opens
    ''' objConnection if needed and does not close it afterwards.
    ''' </summary>
    Function NumeroClienti()
        Dim num = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim queryCount = "SELECT Count(*) FROM Anagrafica"
        Dim objCommand As New OleDbCommand(queryCount, objConnection)
        Dim objReader_Articolo As OleDbDataReader = objCommand.ExecuteReader()
        objReader_Articolo.Read()
        num = objReader_Articolo(0)
        objReader_Articolo.Close()

        Return num

    End Function

    ''' <summary>
    ''' A "SI" flag allows 200 characters in TextBox11 and shows the series controls and Button12,
    ''' but demo mode ("1") caps the length back to 36. A "NO" flag restores 36 characters and hides
    ''' them. Any other value leaves the controls unchanged.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Enabled = True
            Text = "Modifica Fattura Plus"
            Button12.Visible = True
            If Principale.TextBoxDEMO.Text = "1" Then
                TextBox11.MaxLength = 36
            End If

        End If
        If Principale.TextBox7.Text = "NO" Then

            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Enabled = False
            Me.Text = "Modifica Fattura"
            Button12.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' A first COUNT query fixes how many rows the second reader advances through. For example, a
    ''' count of 3 adds exactly three ARTIVA values to ComboBox6. Existing items are not cleared
    ''' first.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim queryCount = "SELECT count(*) FROM ARTIVA "
        Dim objCommand_articoloRTM As OleDbCommand
        Dim objCommandCount As New OleDbCommand(queryCount, objConnection)
        Dim objReader_Countiva As OleDbDataReader = objCommandCount.ExecuteReader()
        objReader_Countiva.Read()
        Dim num As Integer = objReader_Countiva(0)
        objReader_Countiva.Close()
        queryCount = "SELECT ARTIVA FROM ARTIVA "
        objCommand_articoloRTM = New OleDbCommand(queryCount, objConnection)
        Dim objReader_articolo As OleDbDataReader = objCommand_articoloRTM.ExecuteReader()
        ' With a zero count, no row is read.
        If num > 0 Then
            Dim numr As String
            For i As Integer = 0 To num - 1
                objReader_articolo.Read()
                numr = objReader_articolo(0).ToString
                ComboBox6.Items.Add(numr)
            Next
            objReader_articolo.Close()
        End If
        ' Closing here returns objConnection to the closed state that later fillers expect to
        ' find.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub


    ''' <summary>
    ''' Invoices are currently listed only by year, so this just delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with the distinct invoice years for the series in ComboBox10.Text. The
    ''' parameter is positional, matching the single ? in each query.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errGestione
        Dim objCmdSelect As New OleDbCommand()
        Dim objReader_anni As OleDbDataReader = Nothing
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmdSelect.Connection = objConnection
        Dim query As String
        ' The nested DISTINCT is counted so the loop below knows how many year rows to read.
        query = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Fatture WHERE Numerazione=?)"

        Dim objCommand As New OleDbCommand(query, objConnection)
        objCommand.Parameters.AddWithValue("?", ComboBox10.Text)
        Dim objReader_Countiva As OleDbDataReader = objCommand.ExecuteReader()
        objReader_Countiva.Read()
        Dim num As Integer = objReader_Countiva(0)
        objReader_Countiva.Close()

        ' The items are cleared before refilling, so calling this again after the series changes
        ' replaces the list instead of appending to it.
        ComboBox1.Items.Clear()
        ' With years found, the combo shows a prompt and is enabled. With none, it shows "Nessuna
        ' fattura emessa" and is disabled, so no year can be picked.
        If num <> 0 Then
            query = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Fatture WHERE Numerazione=?)"
            Dim objCommandAnni As New OleDbCommand(query, objConnection)
            objCommandAnni.Parameters.AddWithValue("?", ComboBox10.Text)
            objReader_anni = objCommandAnni.ExecuteReader()

            For i As Integer = 0 To num - 1
                objReader_anni.Read()
                ComboBox1.Items.Add(objReader_anni(0))
            Next
            objReader_anni.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna fattura emessa"
            ComboBox1.Enabled = False
        End If

' The label is reached on both success and error. Any reader still open is closed, and then the
' connection is closed, before the error check.
errGestione:
        If objReader_Countiva IsNot Nothing AndAlso Not objReader_Countiva.IsClosed Then
            objReader_Countiva.Close()
        End If
        If objReader_anni IsNot Nothing AndAlso Not objReader_anni.IsClosed Then
            objReader_anni.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Shows the message and writes the Error.log entry in the same format as ModFattura_Load,
        ' but only when an error actually occurred.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errf As String
            errf = Application.StartupPath & "\Error.log"
            File.AppendAllText(errf, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub

End Class
