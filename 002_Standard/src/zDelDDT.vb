' Supplies the data-loading side of a Windows Forms form that reads a MySQL database to fill its
' lists and grids. On Load it seeds the VAT and totals grids with zero amounts, then calls a
' series of fill routines that populate the supplier, material-code and year combo boxes. Every
' database routine shares one connection field: each opens it only if it is closed, and most close
' it again when done. Errors are handled VB-style: a failure jumps to a local label that shows a
' message and appends a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zDelDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Built once, when the form instance is created, from the text boxes on Principale at that
    ''' moment, so later edits there do not reach an already-created instance of this form.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Holds supplier IDs from Fornitori, filled by riempicomboclienti. Index i holds the ID for
    ''' the i-th ComboBox8 item.
    ''' </summary>
    Dim CLIENTE() As Integer

    ''' <summary>
    ''' On success, execution falls through to ErrorHandler with Err.Number = 0 and exits. Any
    ''' raised error jumps there instead and is reported and logged, so the remaining steps are
    ''' skipped.
    ''' </summary>
    Private Sub zDelDDT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        Dim x As Integer
        ' Adds four rows, one per VAT class. Columns 0, 2 and 3 start at "0,00" (comma decimal),
        ' and column 1 holds the class label, matching the four ComboBox3 choices added by
        ' riempiiva.
        DataGridView2.Rows.Add(4)
        For x = 0 To 3
            DataGridView2.Rows(x).Cells(0).Value = "0,00"
            Select Case x
                Case 0
                    DataGridView2.Rows(x).Cells(1).Value = "Esente"
                Case 1
                    DataGridView2.Rows(x).Cells(1).Value = "4%"
                Case 2
                    DataGridView2.Rows(x).Cells(1).Value = "10%"
                Case 3
                    DataGridView2.Rows(x).Cells(1).Value = "20%"
            End Select
            DataGridView2.Rows(x).Cells(2).Value = "0,00"
            DataGridView2.Rows(x).Cells(3).Value = "0,00"
        Next
        ' A single totals row, also zeroed.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' Each fill routine opens and closes the shared connection itself, so their order only
        ' matters for which lists exist when an error stops the sequence.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
ErrorHandler:
        If Err.Number = 0 Then Exit Sub
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString _
        & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Returns the Fornitori row count as an Object, because the function has no declared return
    ''' type. It opens the connection if needed but does not close it afterwards.
    ''' </summary>
    Function NumeroClienti()
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim QtaClienti As Integer
        Dim scrivi As Integer
        QtaClienti = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim strSQL = "SELECT Count(*) FROM Fornitori"
        objCommand = New MySqlCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' COUNT(*) always yields exactly one row, so the single Read is enough to reach column 0.
        QtaClienti = objReader(0)

        objReader.Close()
        scrivi = QtaClienti
        Return scrivi
    End Function
    Private Sub riempicombofatture()

        riempianni()

    End Sub
    ''' <summary>
    ''' Lists each distinct Anno value from DDT in ComboBox1. It first counts the distinct values,
    ''' then reads exactly that many rows from the second query.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo ErrorHandler

        Dim strsql As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim QtaArticoli As Integer
        Dim objCmd As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmd.Connection = objConnection

        ' Counting over the DISTINCT subquery gives the number of different years rather than the
        ' number of DDT rows. For example, three DDT rows sharing two Anno values gives 2.
        strsql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT) as T1"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        QtaArticoli = objReader(0)
        objReader.Close()
        ComboBox1.Items.Clear()
        ' With no DDT rows, the combo is disabled and shows a message instead of a prompt, so the
        ' user cannot pick a year.
        If QtaArticoli <> 0 Then
            strsql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT) as T1"
            Dim objCommand1 As New MySqlCommand(strsql, objConnection)
            Dim objReader2 As MySqlDataReader = objCommand1.ExecuteReader
            Dim a As Integer
            For a = 0 To QtaArticoli - 1
                objReader2.Read()
                ComboBox1.Items.Add(objReader2(0))
            Next
            objReader2.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If

        ' On the success path the connection is closed here. The ErrorHandler block below does not
        ' close it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' Reached both by fall-through after success and by an error jump. Err.Number tells the two apart.
ErrorHandler:
        If Err.Number = 0 Then Exit Sub
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString _
        & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with every CodInterno from Materiale, clearing it first so reloading does
    ''' not duplicate entries.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo ErrorHandler

        Dim strsql As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim QtaArticoli As Integer
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strsql = "SELECT count(*) FROM Materiale"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        QtaArticoli = objReader(0)
        objReader.Close()

        If QtaArticoli > 0 Then
            strsql = "SELECT CodInterno FROM Materiale"
            Dim objCommand1 As New MySqlCommand(strsql, objConnection)
            Dim objReader2 As MySqlDataReader = objCommand1.ExecuteReader
            Dim a As Integer
            ' The loop runs for the count taken just before, one Read per row of the second query.
            For a = 0 To QtaArticoli - 1
                objReader2.Read()
                ComboBox5.Items.Add(objReader2(0))
            Next
            objReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ErrorHandler:
        If Err.Number = 0 Then Exit Sub
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString _
        & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Appends the four VAT choices without clearing first, so each call adds another set of four.
    ''' The labels omit the "%" used in the DataGridView2 rows.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
    End Sub

    ''' <summary>
    ''' Fills ComboBox8 with a display name for each Fornitori row and, at the same index, stores
    ''' that row's ID in CLIENTE. Code that maps a selected ComboBox8 index back to a supplier
    ''' relies on the two staying in step.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo ErrorHandler

        Dim strsql As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim QtaArticoli As Integer
        Dim a As Integer
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strsql = "SELECT count(*) FROM Fornitori"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        QtaArticoli = objReader(0)
        objReader.Close()

        ' With zero suppliers, CLIENTE is not redimensioned and keeps whatever it held before.
        If QtaArticoli > 0 Then
            ' ORDER BY fixes the item order, and CLIENTE is filled in that same order.
            strsql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand1 As New MySqlCommand(strsql, objConnection)
            Dim objReader2 As MySqlDataReader = objCommand1.ExecuteReader

            ' Sized from the count query, so CLIENTE(0) to CLIENTE(count-1) line up with the items
            ' added in the loop below.
            ReDim CLIENTE(QtaArticoli - 1)
            For a = 0 To QtaArticoli - 1
                objReader2.Read()
                ' If both RagioneSociale and Cognome are set, the item reads "RagioneSociale
                ' (Cognome Nome)". For example, "Alfa", "Beta", "Gamma" gives "Alfa (Beta Gamma)".
                ' If only Cognome is set, it reads "Cognome Nome". Otherwise it is RagioneSociale
                ' alone, which is an empty item when both fields are blank.
                If objReader2(1).ToString <> "" And objReader2(2).ToString <> "" Then
                    ComboBox8.Items.Add(objReader2(1).ToString & " (" & objReader2(2).ToString & " " & objReader2(3).ToString & ")")
                Else
                    If objReader2(1).ToString = "" And objReader2(2).ToString <> "" Then
                        ComboBox8.Items.Add(objReader2(2).ToString & " " & objReader2(3).ToString)
                    Else
                        ComboBox8.Items.Add(objReader2(1).ToString)
                    End If
                End If
                ' Written for every row, including ones with an empty display text, so indices
                ' never drift.
                CLIENTE(a) = objReader2(0)
            Next
            objReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ErrorHandler:
        If Err.Number = 0 Then Exit Sub
        ' Unlike the other fill routines, this handler closes the connection before reporting, so
        ' a failure here leaves the shared connection closed for the next routine.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString _
        & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' The log line records day/month/year and hour:minute (not zero-padded), the error number,
        ' Err.Erl and the description, appended as one line per error.
        File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

End Class
