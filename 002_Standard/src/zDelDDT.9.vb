#Region "Imports"
Imports MySql.Data.MySqlClient
Imports System.IO
#End Region

Partial Public Class zDelDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

#Region "Load"
    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error from here on jumps to Form_Error, so the remaining fill and reset steps are
        ' skipped and the form opens partly filled.
        On Error GoTo Form_Error
        Dim i As Integer
        ' Each row has a fixed VAT rate label: row 0 is exempt, then 4%, 10% and 20%. The loop
        ' bounds must match these four rows.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            ' Amounts are text with a comma decimal separator, matching the totals reset below.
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
        Next i
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' Unlike the amount boxes, TextBox10 starts at 1 rather than 0,00.
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        On Error GoTo Form_Error
        Exit Sub

Form_Error:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line is appended to Error.log in the startup folder, and the file is created
            ' if it does not exist. Fields are not zero-padded, so 9:05 on 3 April is logged as
            ' "3/4/... Ora:9:5". Erl is 0 unless the failing line carries a line number.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
#End Region
#Region "Riempi nificatio clienti *"

    ''' <summary>
    ''' This counts rows in Fornitori. With no As clause it returns the count as Object.
    ''' </summary>
    Public Function NumeroClienti()
        ' This opens the shared connection only if it is closed, and leaves it open afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objOleSearch As Object
        Dim objOleSearchCmd As MySqlCommand
        Dim objOleSearchReader As MySqlDataReader
        Dim clienti As Integer
        clienti = 0
        objOleSearch = "SELECT Count(*) FROM Fornitori"
        objOleSearchCmd = New MySqlCommand(objOleSearch, objConnection)
        objOleSearchReader = objOleSearchCmd.ExecuteReader
        objOleSearchReader.Read()
        ' Count(*) always yields exactly one row, so the single Read is enough. The value is
        ' converted to Integer, so a count above Integer.MaxValue would throw here.
        clienti = objOleSearchReader.Item(0)

        objOleSearchReader.Close()
        Return clienti
    End Function
#End Region

    Private Sub riempicombofatture()
        ' Filling the invoice list only delegates to riempianni.
        Call riempianni()
    End Sub


End Class
