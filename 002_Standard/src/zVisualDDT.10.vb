Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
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

    ''' <summary>
    ''' Fills the VAT summary grid with one zero row per rate, then the totals grid, the year filter
    ''' and the invoice list, then the text fields. Any error is shown to the user and appended to
    ''' Error.log.
    ''' </summary>
    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears any error number left by earlier code, so the check after the setup reports only
        ' errors raised here.
        Err.Clear()
        Try
            ' Rows 0 to 3 are taken to be the four rows added here, so the grid must be empty when
            ' the form loads.
            DataGridView2.Rows.Add(4)
            For x As Integer = 0 To 3
                ' Amounts are stored as text with a comma as the decimal separator, not as
                ' numbers. Columns 0, 2 and 3 hold amounts, and column 1 holds the rate label.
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
            ' The totals grid gets a single row with two zero amounts.
            DataGridView3.Rows.Add(1)
            DataGridView3.Rows(0).Cells(0).Value = "0,00"
            DataGridView3.Rows(0).Cells(1).Value = "0,00"
            filtroanno()
            riempiGRIGLIAfatture()
            ' If either call above throws, execution jumps to Catch, so these fields are never
            ' set.
            TextBox12.Text = "0,00"
            TextBox14.Text = "0,00"
            TextBox10.Text = "1"
            TextBox15.Text = "0,00"
            TextBox16.Text = "0,00"
            TextBox17.Text = "0,00"
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim ErrorMsg As String = Application.StartupPath & "\Error.log"
                ' The date and time fields are not zero-padded. Erl gives 0 because this code has
                ' no line labels.
                File.AppendAllText(ErrorMsg, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch ex As Exception
            ' Catching the exception fills Err from it, so this branch runs for any caught
            ' exception.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim ErrorMsg As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(ErrorMsg, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        End Try
    End Sub
End Class
