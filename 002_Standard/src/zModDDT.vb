' Sets up a Windows form that, on load, fills its grids, combo boxes and text boxes with starting
' values and with lists read from a MySQL database. The load handler seeds a tax summary grid with
' four rate rows and a totals grid with one row, then calls the fill routines in turn. Each
' database fill routine shares objConnection: it opens the connection only when closed, counts the
' rows first, uses that count to drive a read loop, then closes the connection. Any error goes to
' the routine's handler, which shows a message and appends a line to Error.log in the startup
' folder.
Imports System
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Globalization.NumberFormatInfo
Imports Microsoft.Office.Interop
Imports excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Printing.PrinterSettings

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the distinct Anno values from DDT, or shows a notice and is disabled when there are
    ''' none.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Holds one row per tax rate, with the rate label in cell 1 and amounts in cells 0, 2 and 3.
    ''' </summary>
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
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog     'PrintPreviewDialog used to Preview File
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument            'PrintDocument - Object Which Actually Sends the File to Printer
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog                   'PrintDialog to get the Printer Settings

    ''' <summary>
    ''' On Error sends any failure in the seeding or fill calls to the handler; the handler also
    ''' runs after normal completion, but then Err.Number is 0 and nothing is reported.
    ''' </summary>
    Private Sub zModDDT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo vbErrorHandler
        Dim i As Integer

        ' Rows 0 to 3 map to the rates Esente, 4%, 10% and 20%, and every amount cell starts at
        ' "0,00", written with a comma decimal separator.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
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

        ' The second grid gets a single row of two zero amounts.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' Each fill routine leaves objConnection closed when it succeeds, so the next one in this
        ' sequence reopens it.
        Call riempicomboclienti()
        Call riempicodici()
        Call riempiMisura()
        Call riempiPagamento()

        Call riempiiva()
        Call riempicombofatture()

        ' TextBox10 starts at "1" and the others at "0,00" in the same comma format as the grids.
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

vbErrorHandler:
        ' This handler does not close objConnection. The logged date is built from unpadded day,
        ' month and year, so 5 March gives "5/3/...".
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Returns the row count of Fornitori. It opens objConnection when closed but never closes it,
    ''' so a fill routine called next finds it already open and uses it without reopening.
    ''' </summary>
    Function NumeroClienti()
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim i As Integer
        i = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql As Object

        strsql = "SELECT Count(*) FROM Fornitori"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        i = objReader(0)
        objReader.Close()
        Return i

    End Function
    ''' <summary>
    ''' Delegates entirely to riempianni, which fills the year list.
    ''' </summary>
    Private Sub riempicombofatture()
        Call riempianni()

    End Sub

    Private Sub riempianni()
        On Error GoTo vbErrorHandler

        Dim objCmd As New MySqlCommand
        Dim i As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd.Connection = objConnection
        Dim objCommand As MySqlCommand
        Dim strsql As String
        Dim objReader As MySqlDataReader

        ' The subquery makes the count equal the number of distinct years, which is then used as
        ' the exact number of rows to read below.
        strsql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT) as T1"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader

        objReader.Read()

        i = objReader(0)
        objReader.Close()

        ComboBox1.Items.Clear()
        ' With no years the combo shows "Nessun DDT emesso" and is disabled; otherwise it holds
        ' one item per year and shows a prompt as its text.
        If i <> 0 Then

            strsql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT) as T1"
            Dim cmd As MySqlCommand = New MySqlCommand(strsql, objConnection)
            Dim rdr As MySqlDataReader = cmd.ExecuteReader
            For i1 = 0 To i - 1 Step 1
                rdr.Read()
                ComboBox1.Items.Add(rdr(0))
            Next i1
            rdr.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If


        ' The fill routines share objConnection. Each opens it only when closed and closes it
        ' here, so the next routine called from Load finds it closed. An error jumps to the
        ' handler, which closes it as well.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached both after the normal close and from a jump on error, so the connection check runs
' again. No statement here carries a numeric label, so Err.Erl logs 0.
vbErrorHandler:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
    Private Sub riempicodici()
        On Error GoTo vbErrorHandler
        Dim i As Integer
        ' The list is cleared before filling, so reloading never duplicates codes.
        ComboBox5.Items.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        strsql = "SELECT count(*) FROM Materiale"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader

        objReader.Read()

        i = objReader(0)
        objReader.Close()

        ' Reads exactly as many CodInterno values as the count query returned; with zero rows no
        ' second query runs and the combo stays empty.
        If i > 0 Then
            strsql = "SELECT CodInterno FROM Materiale"
            Dim cmd As MySqlCommand = New MySqlCommand(strsql, objConnection)
            Dim rdr As MySqlDataReader = cmd.ExecuteReader
            For i1 = 0 To i - 1 Step 1
                rdr.Read()
                ComboBox5.Items.Add(rdr(0))
            Next i1
            rdr.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

vbErrorHandler:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
    ''' <summary>
    ''' Items carry no percent sign, unlike the grid labels, and are appended without clearing, so
    ''' every call adds another four entries.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
        ' The default selection is the exempt rate.
        ComboBox3.SelectedItem = "Esente"


    End Sub

    Private Sub riempicomboclienti()
        On Error GoTo vbErrorHandler
        Dim i As Integer

        ComboBox8.Items.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        ' Counts the same table that NumeroClienti counts; the result sizes both the read loop and
        ' the CLIENTE array.
        strsql = "SELECT count(*) FROM Fornitori"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader

        objReader.Read()

        i = objReader(0)
        objReader.Close()

        If i > 0 Then
            strsql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmd As MySqlCommand = New MySqlCommand(strsql, objConnection)
            Dim rdr As MySqlDataReader = cmd.ExecuteReader
            ' CLIENTE is rebuilt as an array parallel to ComboBox8's items: item k in the combo
            ' corresponds to the ID stored in CLIENTE(k).
            ReDim CLIENTE(i - 1)
            For i1 = 0 To i - 1 Step 1
                rdr.Read()
                ' Builds the display text from RagioneSociale, Cognome and Nome. For example,
                ' "Alfa", "Beta", "Gamma" gives "Alfa (Beta Gamma)"; "", "Beta", "Gamma" gives
                ' "Beta Gamma"; and "Alfa", "", "" gives "Alfa". A row with all three empty adds
                ' an empty item, so the index alignment with CLIENTE is kept.
                If rdr(1).ToString <> "" And rdr(2).ToString <> "" Then
                    ComboBox8.Items.Add(rdr(1).ToString & " (" & rdr(2).ToString & " " & rdr(3).ToString & ")")
                ElseIf rdr(1).ToString = "" And rdr(2).ToString <> "" Then
                    ComboBox8.Items.Add(rdr(2).ToString & " " & rdr(3).ToString)
                Else
                    ComboBox8.Items.Add(rdr(1).ToString)
                End If
                ' Column 0 is the ID, stored at the same index as the combo item just added.
                CLIENTE(i1) = rdr(0)
            Next i1
            rdr.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

vbErrorHandler:
        ' Closes the connection again when an error jumped here before the normal close ran.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
End Class
