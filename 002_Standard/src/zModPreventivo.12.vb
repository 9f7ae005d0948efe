Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports excel = Microsoft.Office.Interop.Excel    ' add .net (Microsoft Excel 14.0 Object Library) reference in Project -Add reference – Com – Microsoft Excel 14.0 Object Library
Imports System.Drawing.Printing

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label

    Private Sub InsFattura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        Dim x As Integer

        ' Four rows, one per VAT rate from Principale.IVA1 to IVA4; the loop below writes rows 0
        ' to 3, so the rows must exist first.
        DataGridView2.Rows.Add(4)


        x = 0
        Do
            ' Amounts are stored as text with a comma decimal separator, for example "0,00", not
            ' as numbers.
            DataGridView2.Rows(x).Cells(0).Value = "0,00"
            If x = 0 Then
                ' Column 1 shows the rate as a label, for example a rate text of 22 becomes "22%".
                DataGridView2.Rows(x).Cells(1).Value = Principale.IVA1.Text & "%"
            ElseIf x = 1 Then
                DataGridView2.Rows(x).Cells(1).Value = Principale.IVA2.Text & "%"
            ElseIf x = 2 Then
                DataGridView2.Rows(x).Cells(1).Value = Principale.IVA3.Text & "%"
            ElseIf x = 3 Then
                DataGridView2.Rows(x).Cells(1).Value = Principale.IVA4.Text & "%"
            End If
            DataGridView2.Rows(x).Cells(2).Value = "0,00"
            DataGridView2.Rows(x).Cells(3).Value = "0,00"
            x = x + 1
        Loop Until x = 4

        ' The totals grid has a single row, which starts with both amounts at zero.
        DataGridView3.Rows.Add(1)

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"


        riempicomboclienti()
        riempicodici()
        riempiMisura()

        riempiPagamento()
        ' Gets the same four rates used for the VAT grid labels, so the rates and the grid rows
        ' stay in the same order.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
        Exit Sub
ErrorHandler:
        ' Any error in the steps above jumps here, so the later fills and the text box defaults
        ' are skipped. The message is shown and logged, and then the form opens partly filled.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Declared without an As clause, so the caller gets the count as an Object holding an Integer.
    ''' </summary>
    Function NumeroClienti()
        Dim sql As MySqlCommand
        Dim sqlreader As MySqlDataReader
        Dim sqlquery As String
        Dim ConteggioClienti As Integer = 0


        ' State 0 is ConnectionState.Closed. The shared connection is opened only when closed, and
        ' this function leaves it open.
        If objConnection.State = 0 Then
            objConnection.Open()
        End If
        sqlquery = "SELECT Count(*) FROM Anagrafica"
        sql = New MySqlCommand(sqlquery, objConnection)
        sqlreader = sql.ExecuteReader()
        sqlreader.Read()
        ' COUNT(*) comes back as a 64-bit value and is narrowed to Integer here.
        ConteggioClienti = sqlreader(0)
        sqlreader.Close()

        Return ConteggioClienti
    End Function

    Private Sub riempiartiva()
        Dim sqlreader As MySqlDataReader
        Dim sql As MySqlCommand
        Dim sqlquery As String
        Dim art As String
        Dim articoli As Integer

        If objConnection.State = 0 Then
            objConnection.Open()
        End If
        ' The count sets how many times the second reader is read below, one ComboBox6 item per
        ' row.
        sqlquery = "SELECT count(*) FROM ARTIVA "
        sql = New MySqlCommand(sqlquery, objConnection)
        sqlreader = sql.ExecuteReader()
        sqlreader.Read()
        articoli = sqlreader(0)
        sqlreader.Close()

        sqlquery = "SELECT ARTIVA FROM ARTIVA "
        sql = New MySqlCommand(sqlquery, objConnection)
        sqlreader = sql.ExecuteReader()
        ' With no rows, the loop does not run, and the reader is not read.
        If articoli > 0 Then
            For i As Integer = 0 To articoli - 1
                sqlreader.Read()
                art = sqlreader(0).ToString
                ComboBox6.Items.Add(art)
            Next
            sqlreader.Close()
        End If

        ' State 1 is ConnectionState.Open. The connection is closed after the exemption articles
        ' are loaded, so later loads must open it again.
        If objConnection.State = 1 Then
            objConnection.Close()
        End If
    End Sub


    Private Sub riempicombofatture()
        riempianni()
    End Sub


End Class
