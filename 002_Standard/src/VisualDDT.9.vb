Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label

    ''' <summary>
    ''' Prepares the form on opening. A failure is reported and logged, and does not stop the form
    ''' from loading.
    ''' </summary>
    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errore

        ' The loop below writes rows 0 to 3, which are these new rows only while the grid starts
        ' empty. The Add count and the loop bound must change together.
        DataGridView2.Rows.Add(4)
        Dim riga As Integer = 0
        Do
            ' Amounts are stored as text with a comma as decimal separator, not as numbers.
            DataGridView2.Rows(riga).Cells(0).Value = "0,00"
            ' Each row index is tied to one rate: row 0 is exempt, 1 is 4%, 2 is 10% and 3 is 20%.
            Select Case riga
                Case 0
                    DataGridView2.Rows(riga).Cells(1).Value = "Esente"
                Case 1
                    DataGridView2.Rows(riga).Cells(1).Value = "4%"
                Case 2
                    DataGridView2.Rows(riga).Cells(1).Value = "10%"
                Case 3
                    DataGridView2.Rows(riga).Cells(1).Value = "20%"
            End Select
            DataGridView2.Rows(riga).Cells(2).Value = "0,00"
            DataGridView2.Rows(riga).Cells(3).Value = "0,00"
            riga = riga + 1
        Loop Until (riga > 3)

        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"


        ' An error in either call that the call does not handle itself jumps to errore, so the
        ' default text box values below are never set.
        filtroanno()
        riempiGRIGLIAfatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If


        ' Without this the normal path would fall through into the handler below.
        Exit Sub

' Errors raised anywhere above land here. An error raised inside this handler, such as the log
' file failing to open, is not trapped by it again and passes to the caller.
errore:


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The timestamp is day/month/year, then hour:minute with no zero padding, so 9:05 is
            ' written as 9:5.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        On Error GoTo 0
    End Sub
End Class
