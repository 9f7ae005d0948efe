' Sets up a form that lists registered invoices. On load it seeds a four-row VAT summary grid from
' the rates held on Principale and a one-row totals grid. It then fills combo boxes from MySQL
' tables and sets the Plus-related controls from Principale.TextBox7. Every database method shares
' the objConnection field: it opens the connection only when State is 0 (closed), and most methods
' close it again when State is 1 (open). Each loader first runs a count(*) query and then reads
' exactly that many rows from a second query. Error handlers reached through On Error GoTo close
' the connection, show a message and append a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.ServiceModel.Security
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' The connection string is built once, when the form instance is constructed, from
    ''' Principale's address, database, user and password boxes, so edits made to those boxes
    ''' afterwards do not reach this form.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private ARTIVA As Object


    Private Sub zVisualFatturaR_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error in the loading sequence jumps to errLoad, which skips the remaining
        ' steps.
        On Error GoTo errLoad
        ' Adds four rows, indexed 0 to 3, one for each VAT rate configured on Principale.
        DataGridView2.Rows.Add(4)
        For x1 = 0 To 3
            ' Amounts are seeded as text with a comma decimal separator, matching the other "0,00"
            ' defaults in this form.
            DataGridView2.Rows(x1).Cells(0).Value = "0,00"
            ' Column 1 shows the rate as a label, so an IVA1 text of "10" becomes "10%".
            Select Case x1
                Case 0
                    DataGridView2.Rows(x1).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(x1).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(x1).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(x1).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(x1).Cells(2).Value = "0,00"
            DataGridView2.Rows(x1).Cells(3).Value = "0,00"
        Next
        ' The second grid holds a single row of two totals, both starting at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' Each loader opens the shared connection if it is closed, so their order does not depend
        ' on the connection's state. riempiartiva closes it again before returning.
        riempiartiva()

        riempicombonumerazione()
        filtroanno()
        riempiGRIGLIAfatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' Runs last so the title, the MaxLength and the numbering controls reflect the Plus
        ' setting after all fields have been filled.
        controllomoduloPLUS()
        Exit Sub
errLoad:
        If Err.Number <> 0 Then
            ' State 1 means Open, so the connection is closed only if the error left it open.
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line records the day/month/year and hour:minute without zero padding,
            ' followed by the error number, Erl, the form name and the error description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Offers a blank entry plus the letters A to D, and selects the blank entry by default.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox11.Items.Clear()
        ComboBox11.Items.Add(" ")
        ComboBox11.Items.Add("A")
        ComboBox11.Items.Add("B")
        ComboBox11.Items.Add("C")
        ComboBox11.Items.Add("D")

        ComboBox11.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Returns the number of rows in Fornitori. It opens the shared connection when it is closed
    ''' and leaves it open on return. An empty table returns 0.
    ''' </summary>
    Function NumeroClienti()
        Dim rowcount As Integer = 0
        Dim reader As MySqlDataReader
        Dim RowsQuery As MySqlCommand

        If objConnection.State = 0 Then objConnection.Open()

        Dim strSQL = "SELECT Count(*) FROM Fornitori"

        RowsQuery = New MySqlCommand(strSQL, objConnection)
        reader = RowsQuery.ExecuteReader

        reader.Read()

        ' Count(*) comes back as a single row with one column, converted here to Integer.
        rowcount = CInt(reader(0))
        reader.Close()
        Return rowcount
    End Function

    ''' <summary>
    ''' Only the exact strings "SI" and "NO" change anything. Any other value leaves the length
    ''' limit, the visibility of the numbering controls and the title as designed.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            ' In Plus mode TextBox11 accepts up to 200 characters instead of 36.
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox11.Visible = True
            Text = "Lista Fatture Registrate Plus"


        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox11.Visible = False
            Text = "Lista Fatture Registrate"
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox6 with every ARTIVA value. It does not clear the list first, so each call
    ''' appends another copy of the entries.
    ''' </summary>
    Private Sub riempiartiva()
        Dim reader As MySqlDataReader
        Dim reader2 As MySqlDataReader
        Dim queryCommand As MySqlCommand
        Dim queryCommand2 As MySqlCommand
        Dim testo As String
        Dim rowcount As Integer
        If objConnection.State = 0 Then objConnection.Open()
        Dim strSQL = "SELECT count(*) FROM ARTIVA "
        queryCommand2 = New MySqlCommand(strSQL, objConnection)
        ' The row count fixes how many Read calls the loop below makes on the second query.
        reader2 = queryCommand2.ExecuteReader

        reader2.Read()
        rowcount = CInt(reader2(0))
        reader2.Close()
        strSQL = "SELECT ARTIVA FROM ARTIVA "

        queryCommand = New MySqlCommand(strSQL, objConnection)
        reader = queryCommand.ExecuteReader


        ' With zero rows the loop and the Close call are both skipped.
        If rowcount > 0 Then
            For i = 0 To rowcount - 1
                reader.Read()
                testo = reader(0).ToString
                ComboBox6.Items.Add(testo)
            Next
            reader.Close()
        End If


        If objConnection.State = 1 Then objConnection.Close()
    End Sub


    ''' <summary>
    ''' Currently delegates entirely to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()

        riempianni()

    End Sub

    ''' <summary>
    ''' Loads the distinct years found in FattureR into ComboBox1, clearing the list first.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errriempiart
        Dim cmd As New MySqlCommand

        Dim queryCommand As MySqlCommand
        Dim reader As MySqlDataReader
        Dim rowcount As Integer
        If objConnection.State = 0 Then objConnection.Open()
        cmd.Connection = objConnection
        ' Wrapping the DISTINCT in a derived table lets count(*) count years rather than invoice
        ' rows.
        Dim strSQL = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM FattureR) AS T"


        queryCommand = New MySqlCommand(strSQL, objConnection)
        reader = queryCommand.ExecuteReader

        reader.Read()
        rowcount = CInt(reader(0))
        reader.Close()

        ComboBox1.Items.Clear()

        ' When at least one year exists the combo is enabled with a prompt. For example, invoices
        ' spread over two distinct years give a rowcount of 2, so the loop makes two reads and
        ' adds two items.
        If rowcount <> 0 Then

            strSQL = "SELECT Anno FROM (SELECT DISTINCT Anno FROM FattureR) AS T"
            Dim queryCommands2 As New MySqlCommand(strSQL, objConnection)
            Dim readers2 As MySqlDataReader = queryCommands2.ExecuteReader
            For i = 0 To rowcount - 1
                readers2.Read()

                ComboBox1.Items.Add(readers2(0))
            Next
            readers2.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ' With no invoices the combo shows a message and is disabled, so no year can be
            ' picked.
            ComboBox1.Text = "Nessuna fattura registrata"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = 1 Then objConnection.Close()
        Exit Sub
errriempiart:
        If Err.Number <> 0 Then
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Replaces the contents of ComboBox5 with every CodInterno from Materiale, using the same
    ''' count-then-read pattern.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errr1
        ComboBox5.Items.Clear()
        If objConnection.State = 0 Then objConnection.Open()
        Dim queryCommand2 As MySqlCommand
        Dim reader2 As MySqlDataReader
        Dim queryCommand As MySqlCommand
        Dim reader As MySqlDataReader

        Dim rowcount As Integer
        Dim strSQL = "SELECT count(*) FROM Materiale"
        queryCommand2 = New MySqlCommand(strSQL, objConnection)
        reader2 = queryCommand2.ExecuteReader

        reader2.Read()
        rowcount = CInt(reader2(0))
        reader2.Close()
        ' An empty Materiale table leaves ComboBox5 empty after the Clear above.
        If rowcount > 0 Then
            strSQL = "SELECT CodInterno FROM Materiale"

            queryCommand = New MySqlCommand(strSQL, objConnection)
            reader = queryCommand.ExecuteReader


            For i = 0 To rowcount - 1
                reader.Read()
                ComboBox5.Items.Add(reader(0))
            Next
            reader.Close()
        End If
        If objConnection.State = 1 Then objConnection.Close()
' On success, execution falls through to this label with Err.Number at 0, so the handler block is
' skipped.
errr1:
        If Err.Number <> 0 Then
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub



    ''' <summary>
    ''' Adds a fixed list of VAT choices ("Esente", 4, 10, 20) without clearing ComboBox3, so
    ''' repeated calls add duplicates.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
    End Sub

End Class
