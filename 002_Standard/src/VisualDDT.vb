' Loads a Windows form that reads the DDT, Materiale and Fornitori tables through the shared OleDb
' connection objConnection. Most helpers open that connection if it is closed and close it again
' before returning. On load, the form seeds two grids and several text boxes with zero amounts,
' then fills the year and numbering combos. The lookups mostly run in two steps: a Count(*) query
' sizes the work, then a second reader adds at most that many values to a combo box. Routines
' using On Error share one handler shape that closes the connection, shows a message and appends a
' line to Error.log beside the executable.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls are declared WithEvents so that Handles clauses elsewhere in the partial class can
    ''' bind to their events.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox

    Private Sub VisualDDT_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore

        ' Rows.Add(4) creates rows 0 to 3, which the loop fills; amounts are strings using a comma
        ' as decimal separator, the same "0,00" form used for the text boxes below.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3

            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            ' Column 1 labels each row by index: row 0 is exempt and rows 1 to 3 carry the 4%, 10%
            ' and 20% labels.
            Select Case i
                Case 0
                    DataGridView2.Rows(i).Cells(1).Value = "Esente"
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = "4%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = "10%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = "20%"
            End Select

            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        ' A single row that holds two zero totals.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' filtroanno filters on ComboBox11.Text, so it uses whatever that combo holds at this
        ' point, before riempicombonumerazione resets it to the blank entry.
        filtroanno()
        riempiGRIGLIAfatture()
        riempicombonumerazione()


        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at "1" while every other seeded box starts at "0,00".
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        Exit Sub
Errore:
        ' Control only reaches this label through On Error, so Err.Number is nonzero here; the
        ' open connection is closed first so the next routine can reopen it.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The date and time parts are written without zero padding, so 9:07 is logged as 9:7.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub riempicombonumerazione()
        ComboBox11.Items.Clear()
        ' The blank entry is added first, so SelectedIndex 0 leaves ComboBox11.Text as a single
        ' space rather than a letter.
        ComboBox11.Items.Add(" ")
        ComboBox11.Items.Add("A")
        ComboBox11.Items.Add("B")
        ComboBox11.Items.Add("C")
        ComboBox11.Items.Add("D")
        ComboBox11.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the row count of Fornitori; with no declared return type, the function yields an
    ''' Object that holds the Integer.
    ''' </summary>
    Function NumeroClienti()
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim count As Integer = 0
        ' Opens the connection only if it is closed; nothing in this function closes it again.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql = "SELECT Count(*) FROM Fornitori"
        objCommand = New OleDbCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        count = CInt(objReader(0))
        objReader.Close()
        NumeroClienti = count
    End Function

    Private Sub filtroanno()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader

        ' OleDb binds "?" placeholders by position, so the parameter name added below does not
        ' affect matching; this counts the distinct years for the selected numbering.
        Dim sql = "SELECT count(*) FROM (SELECT distinct(Anno) FROM DDT WHERE Numerazione = ?)"
        objCommand = New OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        Dim numanni As Integer = CInt(objReader(0))
        objReader.Close()
        If numanni <> 0 Then
            ' Years are sorted descending, so index 0 is the most recent year.
            sql = "SELECT distinct(Anno) FROM DDT  WHERE Numerazione = ? ORDER BY ANNO DESC"

            Dim Command As OleDbCommand
            Dim Reader As OleDbDataReader
            Command = New OleDbCommand(sql, objConnection)
            Command.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
            Reader = Command.ExecuteReader
            ' The count from the first query caps the loop, and Exit For stops early if fewer rows
            ' come back; with a count of 3, at most rows 0, 1 and 2 are added.
            For i As Integer = 0 To numanni - 1
                If Not Reader.Read() Then Exit For
                ComboBox10.Items.Add(Reader(0).ToString)
            Next
            Reader.Close()
            ' Selects the newest year only when at least one item exists; ComboBox10 is not
            ' cleared first, so repeated calls append to it.
            If ComboBox10.Items.Count > 0 Then ComboBox10.SelectedIndex = 0
        End If
        ' Closes the connection so later helpers find it in the Closed state they test for.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub riempicombofatture()
        riempianni()
    End Sub




    Private Sub riempianni()
        On Error GoTo Errore
        Dim objCommand As OleDbCommand
        Dim objSqlCommand As New OleDbCommand
        Dim objReader As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objSqlCommand.Connection = objConnection
        ' Counts years across every numbering, unlike filtroanno, which restricts to ComboBox11's
        ' value.
        Dim sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT)"
        objCommand = New OleDbCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        Dim numanni As Integer = CInt(objReader(0))
        objReader.Close()

        ' The combo is cleared before the branch, so an empty DDT table leaves it with no items.
        ComboBox1.Items.Clear()

        If numanni <> 0 Then
            ' There is no ORDER BY, so the years appear in whatever order the provider returns.
            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT)"
            Dim Command As OleDbCommand
            Dim Reader As OleDbDataReader
            Command = New OleDbCommand(sql, objConnection)
            Reader = Command.ExecuteReader
            For i As Integer = 0 To numanni - 1
                If Not Reader.Read() Then Exit For
                ComboBox1.Items.Add(Reader(0))
            Next
            Reader.Close()
            ' Sets placeholder text; because the combo is not set to an index, no year is
            ' selected.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ' With no rows, the combo shows a notice and is disabled so no year can be picked.
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
Errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    Private Sub riempicodici()
        On Error GoTo Errore
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        ' Counts Materiale rows so the following loop knows how many codes to read.
        Dim sql = "SELECT count(*) FROM Materiale"
        objCommand = New OleDbCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        Dim nummateriale As Integer = CInt(objReader(0))
        objReader.Close()
        If nummateriale > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            Dim Command As OleDbCommand
            Dim Reader As OleDbDataReader
            Command = New OleDbCommand(sql, objConnection)
            Reader = Command.ExecuteReader
            For i As Integer = 0 To nummateriale - 1
                If Not Reader.Read() Then Exit For
                ' Adds each CodInterno value to ComboBox5, up to the count read above.
                ComboBox5.Items.Add(Reader(0))
            Next
            Reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
Errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Replaces ComboBox3's items with the four given rates in argument order and keeps copies in
    ''' FIVA1 to FIVA4 for use elsewhere in the class.
    ''' </summary>
    Private Sub riempiiva(iva1, iva2, iva3, iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

End Class
