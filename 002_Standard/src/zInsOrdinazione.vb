' Prepares a purchase-order entry form and, on load, fills its grids, combo boxes and defaults
' from the MySQL database and from controls on Principale. A four-row tax grid takes its labels
' from the four rates on Principale, and a one-row totals grid starts at zero. Helpers then load
' the internal codes from Materiale, the entries of ARTIVA and the rate list, and propose the next
' order number for the current year. Unless Principale.OrdinazioneINS reads "Menu", the first
' detail row is copied from the row selected in SfogliaListini. All queries share objConnection:
' each helper opens it if closed; riempicodici and riempiartiva close it again, while
' numerofattura and NumeroClienti leave it open.
Imports MySql.Data.MySqlClient
Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind to these controls'
    ''' events.
    ''' </summary>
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
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Order matters: the grids are built before the combo and number helpers run, and the
    ''' price-list row is added last. Any runtime error jumps to MyEH and skips every remaining
    ''' step. The normal path also falls into MyEH, where Err.Number is 0, so nothing is reported.
    ''' </summary>
    Private Sub zInsOrdinazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error GoTo MyEH
        ' Adds four rows, indexes 0 to 3, which the loop fills with one rate each.
        DataGridView2.Rows.Add(4)
        Dim a As Integer = 0
        Do
            ' Amounts are strings with a comma as the decimal separator, like the rest of the
            ' form.
            DataGridView2.Rows(a).Cells(0).Value = "0,00"
            Select Case a
                Case 0
                    ' Only the first rate is checked for zero; a zero there is labelled "Esente"
                    ' rather than "0%".
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(a).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(a).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If
                Case 1
                    DataGridView2.Rows(a).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(a).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(a).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(a).Cells(2).Value = "0,00"
            DataGridView2.Rows(a).Cells(3).Value = "0,00"
            a = a + 1
        Loop Until a = 4
        ' The totals grid has a single row with two zero amounts.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        Call riempicomboclienti()
        Call riempicodici()
        Call riempiMisura()
        Call riempiPagamento()
        Call riempiiva()
        Call riempiartiva()
        Call numerofattura()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = 1
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' Builds day/month/year without zero padding, so a single-digit day or month stays one
        ' digit.
        TextBox2.Text = DateTime.Today.Day & "/" & DateTime.Today.Month & "/" & DateTime.Today.Year

        ' The empty Then branch means a form opened from the menu starts with no detail rows.
        If Principale.OrdinazioneINS.Text = "Menu" Then
        Else
            Call CaricaDaListino() 'menu di un listino
        End If
MyEH:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString _
            & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log file sits in the application's startup folder. Each entry is appended as one
            ' line with the date, time, error number and description.
            Dim carpetta As String = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(carpetta, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Takes the row that has focus in SfogliaListini's grid. Its cell 9 goes to column 2, cell 1
    ''' goes to column 3 after a "Codice Barre: " prefix, and cell 10 is the unit price in column 4.
    ''' Quantity is 1, the rate is fixed at 20 and the discount is "0,00". Column 5 is quantity ×
    ''' price. Column 8 is price plus tax minus discount, rounded to two decimals, then times
    ''' quantity. For example, price 10 gives 10 + 10×20/100 − 0 = 12, and 12 × 1 = 12. The math
    ''' relies on VB converting the string cell values to numbers.
    ''' </summary>
    Private Sub CaricaDaListino()
        DataGridView1.Rows.Add(1)
        Dim cliente As String = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = "1"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(9).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Codice Barre: " & SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(1).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(10).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = "20"
        ' Keeps the rate combo in step with the rate written into the new row.
        ComboBox3.Text = "20"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
    End Sub


    ''' <summary>
    ''' Returns the row count of Fornitori. The reader is closed before returning so later commands
    ''' can use the shared connection, but the connection itself stays open.
    ''' </summary>
    Function NumeroClienti()
        Dim codice As Integer = 0

        Dim comand As MySqlCommand
        Dim MySQLDR As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql = "SELECT Count(*) FROM Fornitori"
        comand = New MySqlCommand(sql, objConnection)
        MySQLDR = comand.ExecuteReader()
        MySQLDR.Read()
        codice = MySQLDR(0)
        MySQLDR.Close()
        NumeroClienti = codice
    End Function
    ''' <summary>
    ''' Counts ARTIVA rows first, then reads exactly that many values into ComboBox6, so the loop
    ''' relies on the two queries seeing the same rows.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comand As MySqlCommand
        Dim commandx As MySqlCommand
        Dim MySQLDR As MySqlDataReader
        Dim MySQLDRx As MySqlDataReader
        Dim codice As String
        Dim x As Integer
        ' Each reader is closed before the next command runs, because the MySQL connection allows
        ' one open reader at a time.
        Dim sql = "SELECT count(*) FROM ARTIVA "
        commandx = New MySqlCommand(sql, objConnection)
        MySQLDRx = commandx.ExecuteReader()
        MySQLDRx.Read()
        x = MySQLDRx(0)
        MySQLDRx.Close()
        sql = "SELECT ARTIVA FROM ARTIVA "
        comand = New MySqlCommand(sql, objConnection)
        MySQLDR = comand.ExecuteReader()
        ' With an empty table the second reader is not closed here; closing the connection at the
        ' end ends it.
        If x > 0 Then
            For y = 0 To x - 1
                MySQLDR.Read()
                codice = MySQLDR(0).ToString
                ComboBox6.Items.Add(codice)
            Next
            MySQLDR.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Proposes the next order number for the current year in TextBox1. If the year has no orders,
    ''' NOx stays 0 and the proposal is 1. Otherwise it is max(numero) + 1: numbers 1, 2 and 5 give
    ''' 6, so gaps are not reused. The year is an Integer joined into the SQL text.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo MyEH
        Dim anno As Integer = DateTime.Now.Date.Year
        Dim OrdinazioneAttuale As New MySqlCommand
        Dim NOA As Object
        Dim NOx As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        OrdinazioneAttuale.Connection = objConnection
        Dim sql As String = "SELECT count(*) FROM Ordinazioni WHERE Anno=" & anno & ""
        Dim comand = New MySqlCommand(sql, objConnection)
        Dim MySQLDR = comand.ExecuteReader()
        MySQLDR.Read()
        NOA = MySQLDR(0)
        MySQLDR.Close()
        ' NOA is an Object, so this comparison and the assignment rely on late-bound conversion of
        ' the count.
        If NOA = 0 Then
            NOx = NOA
        Else
            sql = "SELECT max(numero) FROM Ordinazioni WHERE Anno=" & anno & ""
            Dim comand1 = New MySqlCommand(sql, objConnection)
            Dim MySQLDR1 = comand1.ExecuteReader()
            MySQLDR1.Read()
            NOx = MySQLDR1(0)
            MySQLDR1.Close()
        End If
        TextBox1.Text = NOx + 1
MyEH:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString _
            & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim carpetta As String = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(carpetta, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Clears ComboBox5 first so a reload does not duplicate codes. It then reads as many
    ''' CodInterno values as the preceding count returned.
    ''' </summary>
    Private Sub riempicodici()
        ' RIEMPI COMBO CODICI INTERNI

        On Error GoTo MyEH
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ComboBox5.Items.Clear()
        Dim comand As MySqlCommand
        Dim MySQLDR As MySqlDataReader
        Dim codice As String
        Dim x As Integer
        Dim sql = "SELECT count(*) FROM Materiale"
        comand = New MySqlCommand(sql, objConnection)
        MySQLDR = comand.ExecuteReader()
        MySQLDR.Read()
        x = MySQLDR(0)
        MySQLDR.Close()
        If x > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            comand = New MySqlCommand(sql, objConnection)
            MySQLDR = comand.ExecuteReader()
            For y = 0 To x - 1
                MySQLDR.Read()
                codice = MySQLDR(0)
                ComboBox5.Items.Add(codice)
            Next
            MySQLDR.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
MyEH:
        If Err.Number Then
            ' On failure, the handler closes the reader and connection before reporting, so the
            ' next helper can open the connection cleanly.
            If MySQLDR IsNot Nothing AndAlso Not MySQLDR.IsClosed Then MySQLDR.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString _
            & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim carpetta As String = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(carpetta, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Adds the four rates from Principale in the same order as the tax grid rows. Items are
    ''' appended without clearing, so a second call would duplicate them.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)
    End Sub

End Class
