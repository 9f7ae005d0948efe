' Sets up a document-entry form. On load it fills a four-row VAT summary grid and a one-row totals
' grid with zero amounts, and fills drop-downs with supplier names and IDs from the Fornitori
' table and internal material codes from the Materiale table. It also proposes the next document
' number for the current year, taken from the DDT table. Every query goes through the single
' shared objConnection, which is opened only when closed; the two list loaders close it again,
' while the numbering and counting routines leave it open. The supplier combo and the CLIENTE
' array are filled together so that a combo position maps to a supplier ID.
Imports MySql.Data.MySqlClient

Partial Public Class zInsDDT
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
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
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
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' Built once, when the form is created, from the address, database, user and password in
    ''' Principale's text boxes, so later edits there do not reach this form; every method here
    ''' shares it and checks State before opening.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Supplier IDs stored in the same order as the entries riempicomboclienti adds to ComboBox1;
    ''' it stays Nothing when Fornitori is empty, and each refill re-dimensions it, discarding the
    ''' old contents.
    ''' </summary>
    Dim CLIENTE() As Integer

    ''' <summary>
    ''' riempicomboclienti, riempicodici and numerofattura trap their own errors, so a failed query
    ''' in one of them does not stop the later setup steps; an error raised directly in this routine
    ''' jumps to ErrorHandler and skips everything after it.
    ''' </summary>
    Private Sub zInsDDT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler

        ' Adds one row per VAT bracket (exempt, 4%, 10%, 20%); columns 0, 2 and 3 start as the
        ' text 0,00, written with a decimal comma.
        DataGridView2.Rows.Add(4)
        For j As Integer = 0 To 3
            DataGridView2.Rows(j).Cells(0).Value = "0,00"
            If j = 0 Then
                DataGridView2.Rows(j).Cells(1).Value = "Esente"
            ElseIf j = 1 Then
                DataGridView2.Rows(j).Cells(1).Value = "4%"
            ElseIf j = 2 Then
                DataGridView2.Rows(j).Cells(1).Value = "10%"
            ElseIf j = 3 Then
                DataGridView2.Rows(j).Cells(1).Value = "20%"
            End If
            DataGridView2.Rows(j).Cells(2).Value = "0,00"
            DataGridView2.Rows(j).Cells(3).Value = "0,00"
        Next
        ' Adds the single totals row, with both cells starting at 0,00.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        'Prendo ed inserisco il Numero della prossima fattura
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        ' Runs after the two list loaders have closed the connection, so it reopens it and leaves
        ' it open.
        numerofattura()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        ' Day and month are not zero-padded, so a single-digit day or month appears as one digit
        ' before the slash.
        TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year

' This label is also reached when the routine finishes normally, so Err.Number is tested first; a
' non-zero value is shown to the user and appended as one line to Error.log in the application
' folder, which AppendAllText creates if it is absent.
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            ' Save the error log and append it if it exists otherwise creates it.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Returns the row count of Fornitori as an untyped result; it opens the shared connection if
    ''' needed, leaves it open, and has no error trap, so a failing query raises to the caller.
    ''' </summary>
    Public Function NumeroClienti()
        Dim comando As MySqlCommand
        Dim rs As MySqlDataReader
        Dim conta As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL = "SELECT Count(*) FROM Fornitori"
        comando = New MySqlCommand(strSQL, objConnection)
        rs = comando.ExecuteReader
        rs.Read()
        conta = rs.Item(0)
        rs.Close()
        Return conta
    End Function

    ''' <summary>
    ''' Puts into TextBox1 one more than the highest numero stored in DDT for the current year, or 1
    ''' when that year has no rows; for example, a maximum of 17 gives 18.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo ErrorHandler
        Dim strSQL As String
        Dim selQuery As MySqlCommand
        Dim reader As MySqlDataReader
        Dim Val As Object
        Dim selQuery2 As MySqlCommand
        Dim reader2 As MySqlDataReader
        Dim anno As Integer
        Dim num As Integer

        ' The year comes from the machine clock, so numbering restarts at 1 once the year changes.
        Dim myTime As DateTime = DateTime.Now
        Dim myDate As Date = myTime.Date
        anno = myDate.Year

        Dim myCmd As New MySqlCommand()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCmd.Connection = objConnection

        strSQL = "SELECT count(*) FROM DDT WHERE Anno=@anno"
        selQuery = New MySqlCommand(strSQL, objConnection)
        selQuery.Parameters.AddWithValue("@anno", anno)
        reader = selQuery.ExecuteReader
        reader.Read()
        Val = reader.Item(0)
        reader.Close()
        ' Testing the count first means max() is only run when rows exist; on an empty set max()
        ' would return NULL, which cannot be assigned to num.
        If Val = 0 Then
            num = Val
        Else
            strSQL = "SELECT max(numero) FROM DDT WHERE Anno=@anno"
            selQuery2 = New MySqlCommand(strSQL, objConnection)
            selQuery2.Parameters.AddWithValue("@anno", anno)
            reader2 = selQuery2.ExecuteReader
            reader2.Read()
            num = reader2.Item(0)
            reader2.Close()
        End If
        ' The Integer sum is converted implicitly to text.
        TextBox1.Text = num + 1

ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            ' Save the error log and append it if it exists otherwise creates it.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Empties ComboBox5 first, so repeated calls do not duplicate entries, then adds every
    ''' CodInterno from Materiale in the order the server returns them.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo ErrorHandler
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim selQuery As MySqlCommand
        Dim reader As MySqlDataReader
        ' The count fixes how many times the loop below calls Read, so the second query is
        ' expected to return that many rows.
        strSQL = "SELECT count(*) FROM Materiale"
        selQuery = New MySqlCommand(strSQL, objConnection)
        reader = selQuery.ExecuteReader
        reader.Read()
        Dim max As Integer = reader.Item(0)
        reader.Close()

        If max > 0 Then
            strSQL = "SELECT CodInterno FROM Materiale"
            Dim selQuery2 As New MySqlCommand(strSQL, objConnection)
            Dim reader2 As MySqlDataReader = selQuery2.ExecuteReader
            For cont As Integer = 0 To max - 1
                reader2.Read()
                ComboBox5.Items.Add(reader2.Item(0))
            Next
            reader2.Close()
        End If
        ' Closes the connection so the next loader finds it closed and reopens it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            ' Save the error log and append it if it exists otherwise creates it.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Offers fixed VAT choices as bare numbers, unlike the percent-suffixed labels in
    ''' DataGridView2, and preselects Esente; it does not clear the list, so a second call would
    ''' list each choice twice.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
        ComboBox3.SelectedItem = "Esente"
    End Sub

    ''' <summary>
    ''' Refills ComboBox1 with one display name per Fornitori row, sorted by business name, then
    ''' surname, then first name, and rebuilds CLIENTE with the matching IDs in step.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo ErrorHandler
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim selQuery As MySqlCommand
        Dim reader As MySqlDataReader
        strSQL = "SELECT count(*) FROM Fornitori"
        selQuery = New MySqlCommand(strSQL, objConnection)
        reader = selQuery.ExecuteReader
        reader.Read()
        Dim max As Integer = reader.Item(0)
        reader.Close()

        If max > 0 Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim selQuery2 As New MySqlCommand(strSQL, objConnection)
            Dim reader2 As MySqlDataReader = selQuery2.ExecuteReader
            ' CLIENTE is sized to the count, so its indexes run from 0 to max-1, the same range as
            ' the loop below.
            ReDim CLIENTE(max - 1)
            For cont As Integer = 0 To max - 1
                reader2.Read()
                ' A row with a business name shows it followed by surname and first name in
                ' brackets; a row without one shows only surname and first name.
                If reader2(1).ToString <> "" Then
                    ComboBox1.Items.Add(reader2(1) & " (" & reader2(2) & " " & reader2(3) & ")")
                Else
                    ComboBox1.Items.Add(reader2(2) & " " & reader2(3))
                End If
                ' Stores the ID at the same position as the entry just added, so
                ' ComboBox1.SelectedIndex can look up the supplier ID as long as the combo keeps
                ' items in insertion order.
                CLIENTE(cont) = reader2.Item(0)
            Next
            reader2.Close()
        End If
        ' Leaves the connection closed, as riempicodici does, before numerofattura runs.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            ' Save the error log and append it if it exists otherwise creates it.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
