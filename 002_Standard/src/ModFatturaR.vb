' Sets up a form for editing a registered invoice: it seeds two grids with zero amounts and fills
' its combo boxes from an OLE DB database. All queries go through the shared objConnection, and
' each filler opens it when it is closed. The fillers that read from the database close it again
' afterwards, except NumeroClienti. Lists are filled by running a COUNT query first, then reading
' exactly that many rows from a second query, so the two queries must select the same rows. Errors
' are shown, logged to Error.log and skipped with Resume Next, so the form can still open with
' some lists only partly filled.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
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
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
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

    ''' <summary>
    ''' Runs the setup in a fixed order: grids, lookup lists, default totals, then the Plus check.
    ''' That check comes last so its MaxLength and visibility settings are not changed by anything
    ''' after it.
    ''' </summary>
    Private Sub ModFatturaR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo MsgError
        ' Adds four rows to DataGridView2, one per rate read from Principale.IVA1 to IVA4, shown
        ' as text such as "22%" when IVA1 holds "22". Cells 0, 2 and 3 start as the comma-decimal
        ' string "0,00", not as numbers.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3 Step 1
            DataGridView2.Rows.Item(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select

            DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
        Next
        ' DataGridView3 gets a single row whose two cells also start at "0,00".
        DataGridView3.Rows.Add(1)

        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"


        ' Each filler reopens objConnection if an earlier one closed it, so this order is not tied
        ' to connection state.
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
        ' TextBox10 starts at "1"; the other totals start at "0,00" in the same comma-decimal
        ' format as the grids.
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"


        controllomoduloPLUS()


Exit_Sub:
        Exit Sub
' Shows the error number, then appends one line to Error.log in the startup folder with
' day/month/year and hour:minute. These are not zero-padded, so 9:05 is written "9:5". Err.Erl is
' 0 here because no statement carries a line number. Resume Next then continues after the failing
' statement.
MsgError:
        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Resume Next
    End Sub
    ''' <summary>
    ''' Offers a blank entry plus the letters A to D and selects the blank one, so the default
    ''' numbering has no letter.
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
    ''' Returns the Fornitori row count; with no declared return type the result is an Object
    ''' holding an Integer. Unlike the fillers, it leaves objConnection open.
    ''' </summary>
    Public Function NumeroClienti()
        Dim commandDB As OleDbCommand
        Dim readerDB As OleDbDataReader
        Dim clienti As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strCommand = "SELECT Count(*) FROM Fornitori"
        commandDB = New OleDbCommand(strCommand, objConnection)
        readerDB = commandDB.ExecuteReader
        readerDB.Read()
        clienti = readerDB(0)
        readerDB.Close()
        Return clienti
    End Function
    ''' <summary>
    ''' Compares Principale.TextBox7 with exactly "SI" or "NO". Any other value, including different
    ''' case, leaves the designer's MaxLength, visibility and title unchanged. Plus mode allows 200
    ''' characters in TextBox11 and shows the numbering combo; otherwise the limit is 36 and the
    ''' combo is hidden.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Visible = True
            Me.Text = "Modifica Fattura Registrata Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Visible = False
            Me.Text = "Modifica Fattura Registrata"
        End If
    End Sub
    ''' <summary>
    ''' Adds every ARTIVA value to ComboBox6 as text; ComboBox6 is not cleared first, so each call
    ''' adds to what is already there.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim command As OleDbCommand
        Dim querydb As String
        Dim reader As OleDbDataReader
        Dim command1 As OleDbCommand
        Dim reader1 As OleDbDataReader
        Dim numero As Integer
        Dim iva As String
        querydb = "SELECT count(*) FROM ARTIVA "
        command1 = New OleDbCommand(querydb, objConnection)

        reader1 = command1.ExecuteReader
        reader1.Read()
        numero = reader1(0)
        reader1.Close()
        ' There is no ORDER BY, so the items appear in whatever order the provider returns the
        ' rows.
        querydb = "SELECT ARTIVA FROM ARTIVA "
        command = New OleDbCommand(querydb, objConnection)

        reader = command.ExecuteReader
        ' The loop calls Read once per counted row without checking its result. If the table
        ' changes between the two queries, rows can be skipped or reads can run past the end.
        If numero > 0 Then
            For i = 0 To numero - 1 Step 1

                reader.Read()
                iva = reader(0).ToString
                ComboBox6.Items.Add(iva)
            Next
            reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only calls riempianni, so the invoice list is filtered by year.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()

    End Sub
    Private Sub riempianni()
        On Error GoTo MsgError

        Dim rsDB As OleDbCommand = New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        rsDB.Connection = objConnection
        Dim commandDB As OleDbCommand
        Dim readerDB As OleDbDataReader
        Dim numero As Integer
        ' Counts the distinct Anno values among FattureR rows whose Numerazione is an empty
        ' string; rows with any other Numerazione do not add to the count.
        Dim strCommand = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='')"
        commandDB = New OleDbCommand(strCommand, objConnection)
        readerDB = commandDB.ExecuteReader
        readerDB.Read()
        numero = readerDB(0)
        readerDB.Close()


        ' ComboBox1 is rebuilt from scratch. With two matching distinct years, numero is 2 and two
        ' reads add two items. With none, the box is disabled and shows a message instead.
        ComboBox1.Items.Clear()
        If numero <> 0 Then
            strCommand = "SELECT Anno FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='')"

            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            command = New OleDbCommand(strCommand, objConnection)
            reader = command.ExecuteReader

            For i = 0 To numero - 1 Step 1

                reader.Read()
                ComboBox1.Items.Add(reader(0))
            Next
            reader.Close()
            ' Setting Text puts a prompt in the box that is not one of the items, so no year is
            ' selected until the user picks one.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna fattura registrata"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


Exit_Sub:
        Exit Sub
MsgError:
        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Resume Next
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox5 from Materiale.CodEsterno, using the same count-then-read pattern. The
    ''' box is cleared first, so calling it again does not duplicate entries.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo MsgError

        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim commandDB As OleDbCommand
        Dim readerDB As OleDbDataReader
        Dim numero As Integer
        Dim strCommand = "SELECT count(*) FROM Materiale"
        commandDB = New OleDbCommand(strCommand, objConnection)
        readerDB = commandDB.ExecuteReader
        readerDB.Read()
        numero = readerDB(0)
        readerDB.Close()
        If numero > 0 Then
            strCommand = "SELECT CodEsterno FROM Materiale"

            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            command = New OleDbCommand(strCommand, objConnection)
            reader = command.ExecuteReader

            For i = 0 To numero - 1 Step 1

                reader.Read()
                ComboBox5.Items.Add(reader(0))
            Next
            reader.Close()

        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Exit_Sub:
        Exit Sub
MsgError:
        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Resume Next
    End Sub
    ''' <summary>
    ''' Lists the four rates in ComboBox3 in the order received and stores the same values in FIVA1
    ''' to FIVA4. The parameters are Object, so any value, such as the TextBox text passed by the
    ''' Load handler, is accepted without conversion.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)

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
