' A Windows form that fills its grids, combo boxes and text boxes with starting values when it
' opens, reading suppliers, material codes and DDT years from the database through the shared
' objConnection. Each database fill method opens that connection if it is closed, counts the rows
' first, then reads exactly that many rows into a combo box, and closes the connection when it
' finishes without error. Errors are caught with On Error, shown in a message box and appended to
' Error.log in the startup folder.
Imports System.Data.OleDb

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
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
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox

#Region "Form Events"

    ''' <summary>
    ''' The fill calls run in a fixed order, and each database fill finishes before the next starts,
    ''' because they all share one connection.
    ''' </summary>
    Private Sub ModDDT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The fill methods that have their own On Error handle their own failures, so those errors
        ' never reach this handler; an error in riempiiva or riempicombonumerazione does reach it.
        On Error GoTo error1

        Dim i As Integer

        ' Adds four rows to DataGridView2, one per VAT rate (exempt, 4, 10, 20), with the amount
        ' cells set to the comma-decimal string "0,00".
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    DataGridView2.Rows.Item(i).Cells(1).Value = "Esente"
                Case 1
                    DataGridView2.Rows.Item(i).Cells(1).Value = "4%"
                Case 2
                    DataGridView2.Rows.Item(i).Cells(1).Value = "10%"
                Case 3
                    DataGridView2.Rows.Item(i).Cells(1).Value = "20%"
            End Select
            DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
        Next
        ' DataGridView3 gets a single row with two zeroed cells.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempicombofatture()
        riempicombonumerazione()
        ' The amount boxes start at "0,00" and TextBox10 starts at "1".
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

' On success control falls through to this label with Err.Number at 0, so nothing happens; only a
' raised error takes the message and log path.
error1:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim str As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error, stamped as day/month/year and hour:minute, with the
            ' error number, Err.Erl and the description; the file is created if it does not exist.
            System.IO.File.AppendAllText(str, "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

#End Region

#Region "Functions & Sub"

    ''' <summary>
    ''' Clearing first means a repeat call does not duplicate entries, and index 0 selects the
    ''' leading single-space item.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")
        ComboBox10.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the supplier row count as Object, since no return type is declared. It opens the
    ''' shared connection if it is closed and leaves it open when it returns.
    ''' </summary>
    Public Function NumeroClienti()
        Dim comando As OleDbCommand
        Dim riga As OleDbDataReader
        Dim sql As Object
        Dim numero As Integer

        numero = 0
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        sql = "SELECT Count(*) FROM Fornitori"
        comando = New OleDbCommand(sql, objConnection)
        riga = comando.ExecuteReader
        ' Count(*) always yields exactly one row, so a single Read is enough before reading column
        ' 0.
        riga.Read()
        numero = riga(0)
        riga.Close()
        NumeroClienti = numero
    End Function

    Private Sub riempicombofatture()
        riempianni()
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with each distinct Anno value from DDT, counting them first with the same
    ''' DISTINCT subquery so the read loop runs exactly that many times.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo error1
        Dim comando As OleDbCommand
        Dim sql As String
        Dim numero As Integer
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader

        cmd = New OleDbCommand()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT)"
        comando = New OleDbCommand(sql, objConnection)
        dr = comando.ExecuteReader
        dr.Read()
        numero = dr(0)
        dr.Close()

        ComboBox1.Items.Clear()
        ' With no DDT rows the combo is disabled and shows a message instead of a prompt, so the
        ' user cannot pick a year.
        If numero <> 0 Then
            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT)"
            cmd = New OleDbCommand(sql, objConnection)
            dr = cmd.ExecuteReader
            ' Each Read advances one row in the order the query returns; the item order in
            ' ComboBox1 follows that order, since the query has no ORDER BY.
            For i = 0 To numero - 1
                dr.Read()
                ComboBox1.Items.Add(dr(0))
            Next
            dr.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If

        ' This close step runs only on the success path; an error jumps straight to error1.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

error1:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim str As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(str, "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Loads every CodInterno from Materiale into ComboBox5 after clearing it, using the same
    ''' count-then-read pattern; when the table is empty the combo is left empty.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errore
        ComboBox5.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim comando As OleDbCommand
        Dim riga As OleDbDataReader
        Dim sql As String
        Dim numero As Integer


        sql = "SELECT count(*) FROM Materiale"
        comando = New Data.OleDb.OleDbCommand(sql, objConnection)
        riga = comando.ExecuteReader
        riga.Read()
        numero = riga(0)
        riga.Close()
        If numero > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            comando = New OleDbCommand(sql, objConnection)
            riga = comando.ExecuteReader
            For i = 0 To numero - 1
                riga.Read()
                ComboBox5.Items.Add(riga(0))
            Next
            riga.Close()
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim str As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(str, "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' These entries match the rates in DataGridView2 without the percent sign. There is no Clear
    ''' here, so a second call would append a second set of entries.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
        ' Selecting by value picks the "Esente" entry added above.
        ComboBox3.SelectedItem = "Esente"
    End Sub

    ''' <summary>
    ''' Fills ComboBox8 with one display string per supplier, sorted by RagioneSociale, Cognome and
    ''' Nome, and fills CLIENTE with the matching IDs.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo error1
        ComboBox8.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim comando As OleDbCommand
        Dim riga As OleDbDataReader
        Dim sql As String
        Dim numero As Integer


        sql = "SELECT count(*) FROM Fornitori"
        comando = New Data.OleDb.OleDbCommand(sql, objConnection)
        riga = comando.ExecuteReader
        riga.Read()
        numero = riga(0)
        riga.Close()
        If numero > 0 Then
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            comando = New OleDbCommand(sql, objConnection)
            riga = comando.ExecuteReader
            ' ReDim sizes CLIENTE to the row count and drops its old contents, so index i in
            ' CLIENTE lines up with item i in ComboBox8; code that reads the selected combo index
            ' can use it to look up the ID.
            ReDim CLIENTE(numero - 1)
            For i = 0 To numero - 1
                riga.Read()
                ' Picks the label format for each supplier. With RagioneSociale "X", Cognome "Y"
                ' and Nome "Z" the label is "X (Y Z)". With RagioneSociale empty it is "Y Z". With
                ' Cognome empty it is just "X", which is an empty string when both fields are
                ' empty.
                If riga(1).ToString <> "" And riga(2).ToString <> "" Then
                    ComboBox8.Items.Add(riga(1).ToString & " (" & riga(2).ToString & " " & riga(3).ToString & ")")
                ElseIf riga(1).ToString = "" And riga(2).ToString <> "" Then
                    ComboBox8.Items.Add(riga(2).ToString & " " & riga(3).ToString)
                Else
                    ComboBox8.Items.Add(riga(1).ToString)
                End If
                ' The ID is stored in the same loop pass as the label, which keeps the two lists
                ' in the same order.
                CLIENTE(i) = riga(0)
            Next
            riga.Close()
        End If
        ' The connection is closed only if the method gets this far without an error.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
error1:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim str As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(str, "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

#End Region

End Class
