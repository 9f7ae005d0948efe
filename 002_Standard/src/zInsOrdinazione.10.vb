Imports System.Data.OleDb
Imports System
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' Any runtime error jumps to errHandler, so every step after the failing one is skipped and
    ''' the form opens partly filled.
    ''' </summary>
    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errHandler
        Dim i As Integer


        ' Adds exactly four rows, one per VAT rate, so the loop bound 0 To 3 and the four Case
        ' branches must stay in step with this count.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            ' Amounts are seeded as text using a comma as the decimal separator.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    ' Only the first rate can show as exempt, and only when its text is exactly
                    ' "0"; the other three rows always get a percent sign.
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(i).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        ' A single totals row, seeded to zero like the rate rows.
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
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        ' No zero padding is added, so day 5 of month 3 shows as "5/3/" followed by the year.
        TextBox2.Text = CStr(Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year)

        ' Any text other than "Menu" preloads the price-list items.
        If Principale.OrdinazioneINS.Text = "Menu" Then
        Else
            Call CaricaDaListino()
        End If

        If Err.Number <> 0 Then
            ' Str puts a leading space before a non-negative number, which separates it from the
            ' word before.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log sits in the startup folder, and AppendAllText creates it on first use.
            Dim filePath As String = String.Concat(Application.StartupPath, "\Error.log")
            File.AppendAllText(filePath, _
                DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
                " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        ' Stops execution from running on into the handler.
        Exit Sub

errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = String.Concat(Application.StartupPath, "\Error.log")
            File.AppendAllText(filePath, _
                DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
                " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            ' Clears the error so its number does not carry over to later checks of Err.
            Err.Clear()
        End If
        Exit Sub
    End Sub
End Class
