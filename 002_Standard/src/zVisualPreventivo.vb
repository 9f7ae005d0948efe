' A Windows Forms window that sets up blank amount grids for four VAT rates and fills its
' drop-down lists from a MySQL database: VAT names from ARTIVA, quote years from Preventivi,
' material codes from Materiale and customers from Anagrafica. All database helpers share the
' objConnection field. Each opens it only if it is closed, and most close it again when done, so
' the next helper reopens it. Each list is loaded in two steps: a COUNT(*) query sizes the loop,
' then a second query is read exactly that many times. Errors jump to a handler that shows a
' message box and appends a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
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
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the server,
    ''' database, user and password text boxes on Principale. Later edits to those boxes only reach
    ''' a newly created instance of this form.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' CLIENTE runs parallel to ComboBox8: item i of the combo is the customer whose Anagrafica ID
    ''' is CLIENTE(i). FIVA1 to FIVA4 hold the four rates passed to riempiiva.
    ''' </summary>
    Dim CLIENTE() As Integer, ARTIVA As Object, FIVA1 As Integer, FIVA2 As Integer, FIVA3 As Integer, FIVA4 As Integer
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Runs when the form loads. It prepares both grids with zero amounts, loads the VAT names,
    ''' then fills the fields with defaults. Any error jumps to Err_Handler, which skips every step
    ''' after the failing one.
    ''' </summary>
    Private Sub zVisualPreventivo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'griglia sconti
        On Error GoTo Err_Handler
        ' Adds four rows, one per VAT rate, which the loop then fills by index 0 to 3.
        DataGridView2.Rows.Add(4)

        Dim cou As Integer
        For cou = 0 To 3
            ' Amounts are stored as text with a comma as the decimal separator ("0,00"), not as
            ' numbers.
            DataGridView2.Rows(cou).Cells(0).Value = "0,00"
            Select Case cou
                Case 0
                    ' Column 1 labels each row with the rate text from Principale plus a percent
                    ' sign, so a rate typed as "10" shows as "10%".
                    DataGridView2.Rows(cou).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(cou).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(cou).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(cou).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(cou).Cells(2).Value = "0,00"
            DataGridView2.Rows(cou).Cells(3).Value = "0,00"
        Next

        'Seconda griglia
        DataGridView3.Rows.Add(1)
        ' The second grid has a single row with two zero amounts.
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' riempiartiva has no handler of its own, so an error inside it lands in this method's
        ' Err_Handler.
        riempiartiva()
        riempiGRIGLIAfatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 defaults to "1", while every other amount box defaults to "0,00".
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        Exit Sub
Err_Handler:
        ' Err.Number is non-zero only when an error was raised, so the Else branch does nothing.
        ' Err.Erl reports 0 unless the failing statement carries a numeric line label.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Nomefile As String = Application.StartupPath & "\Error.log"
            ' Each log line starts with day/month/year and an unpadded hour and minute, so 9:05 is
            ' written as "9:5".
            File.AppendAllText(Nomefile, "" &
                                    "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No Error
        End If
    End Sub

    ''' <summary>
    ''' Returns the number of Anagrafica rows. The function has no As clause, so its type is Object.
    ''' It opens the connection when needed but does not close it, and it has no error handler, so
    ''' any exception goes to the caller.
    ''' </summary>
    Public Function NumeroClienti()
        ' Ritorna il numero dei clienti
        Dim NumClienti As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim numeroRecord As Object = "SELECT Count(*) FROM Anagrafica"
        Dim RecordsCountCommand As New MySqlCommand(numeroRecord, objConnection)
        Dim numeroRecordReader As MySqlDataReader = RecordsCountCommand.ExecuteReader()
        numeroRecordReader.Read()
        NumClienti = numeroRecordReader(0)
        numeroRecordReader.Close()
        Return NumClienti
    End Function

    ''' <summary>
    ''' Adds one ComboBox6 item per ARTIVA row, in the order the server returns them. The combo is
    ''' not cleared first, so a second call adds every name again.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim AddRemoveCommand As MySqlCommand
        Dim Data As MySqlDataReader
        Dim cou As Integer
        Dim riga As Object = "SELECT count(*) FROM ARTIVA "
        Dim RecordsCountCommand As New MySqlCommand(riga, objConnection)
        Dim RecordsCount As MySqlDataReader = RecordsCountCommand.ExecuteReader()
        RecordsCount.Read()
        ' Numrec sets how many times the second reader is read.
        Dim Numrec As Integer = RecordsCount(0)
        RecordsCount.Close()
        riga = "SELECT ARTIVA FROM ARTIVA "
        AddRemoveCommand = New MySqlCommand(riga, objConnection)
        Data = AddRemoveCommand.ExecuteReader()
        If Numrec > 0 Then
            For cou = 0 To Numrec - 1
                Data.Read()
                Dim NomeIva As String = Data(0).ToString
                ComboBox6.Items.Add(NomeIva)
            Next
            Data.Close()
        End If
        ' Closing the connection here lets the next helper's "open if closed" check reopen it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub

    ''' <summary>
    ''' Replaces ComboBox1's items with the distinct years found in Preventivi. If there are none,
    ''' the combo shows a notice and is disabled, so no year can be picked.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo Err_Handler
        Dim query As String
        Dim command As MySql.Data.MySqlClient.MySqlCommand, VarCount As Integer, Data As MySql.Data.MySqlClient.MySqlDataReader
        Dim MYDATE As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        MYDATE.Connection = objConnection
        ' Counting over the same DISTINCT subquery that the next query reads keeps VarCount equal
        ' to the number of rows that query returns.
        query = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi) AS T"
        command = New MySqlCommand(query, objConnection)
        Data = command.ExecuteReader
        Data.Read()
        VarCount = Data(0)
        Data.Close()
        ComboBox1.Items.Clear()
        If VarCount <> 0 Then
            query = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi) AS T"

            Dim AddRemoveCommand As New MySqlCommand(query, objConnection)
            Dim MyData As MySqlDataReader = AddRemoveCommand.ExecuteReader()
            For cou As Integer = 0 To VarCount - 1
                MyData.Read()
                ComboBox1.Items.Add(MyData(0))
            Next
            MyData.Close()
            ' The prompt text is set only after the items are loaded, and the combo is enabled.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuno preventivo emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
Err_Handler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Nomefile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(Nomefile, "" &
                                    "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No Error
        End If
    End Sub

    ''' <summary>
    ''' Replaces ComboBox5's items with each CodInterno from Materiale, in server order.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Err_Handler
        ComboBox5.Items.Clear()
        'Apre il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query As String
        Dim command As MySql.Data.MySqlClient.MySqlCommand, VarCount As Integer, Data As MySql.Data.MySqlClient.MySqlDataReader
        query = "SELECT count(*) FROM Materiale"
        command = New MySqlCommand(query, objConnection)
        Data = command.ExecuteReader
        Data.Read()
        VarCount = Data(0)
        Data.Close()
        ' With zero materials the combo is left empty and no second query runs.
        If VarCount > 0 Then
            query = "SELECT CodInterno FROM Materiale"
            Dim AddRemoveCommand As New MySqlCommand(query, objConnection)
            Dim MyData As MySqlDataReader = AddRemoveCommand.ExecuteReader()
            For cou As Integer = 0 To VarCount - 1
                MyData.Read()
                ComboBox5.Items.Add(MyData(0))
            Next
            MyData.Close()
        End If
        'Chiude il database
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Err_Handler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Nomefile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(Nomefile, "" &
                                    "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No Error
        End If
    End Sub

    ''' <summary>
    ''' Lists the four rates in ComboBox3, in argument order, and keeps them in FIVA1 to FIVA4.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        ' Converting Object to Integer rounds half to even, so a rate of 4.5 is stored as 4 while
        ' the combo still shows 4.5. A value that cannot be read as a number raises an error, and
        ' this method has no handler.
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox8 and CLIENTE together, so the same index refers to the same customer in
    ''' both.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Err_Handler
        ComboBox8.Items.Clear()
        'Apre il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query As String
        Dim command As MySql.Data.MySqlClient.MySqlCommand, VarCount As Integer, Data As MySql.Data.MySqlClient.MySqlDataReader
        query = "SELECT count(*) FROM Anagrafica"
        command = New MySqlCommand(query, objConnection)
        Data = command.ExecuteReader
        Data.Read()
        VarCount = Data(0)
        Data.Close()
        If VarCount > 0 Then
            ' The ORDER BY fixes the combo order, and because CLIENTE is filled in the same loop,
            ' it follows that order too.
            query = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim RagSoc, Cognome, Nome As String
            Dim AddRemoveCommand As New MySqlCommand(query, objConnection)
            Dim MyData As MySqlDataReader = AddRemoveCommand.ExecuteReader()
            ' ReDim discards the previous IDs and sizes the array to the row count.
            ReDim CLIENTE(VarCount - 1)
            For cou As Integer = 0 To VarCount - 1
                MyData.Read()
                RagSoc = MyData(1).ToString
                Cognome = MyData(2).ToString
                Nome = MyData(3).ToString
                ' Given company name A, surname B and first name C, the item text is "A (B C)".
                ' With no company name it is "B C". With no surname it is just "A", even if a
                ' first name exists. If both are empty, the item is an empty string.
                If RagSoc <> "" And Cognome <> "" Then
                    ComboBox8.Items.Add(RagSoc & " (" & Cognome & " " & Nome & ")")
                ElseIf RagSoc = "" And Cognome <> "" Then
                    ComboBox8.Items.Add(Cognome & " " & Nome)
                Else
                    ComboBox8.Items.Add(RagSoc)
                End If
                ' The ID is stored at the same index as the text just added to the combo.
                CLIENTE(cou) = MyData(0)
            Next
            MyData.Close()
        End If
        'Chiude il database
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Err_Handler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Nomefile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(Nomefile, "" &
                                    "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No Error
        End If
    End Sub

End Class
