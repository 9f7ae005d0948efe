' Runs the order-entry form's button and selection handlers. It clears the order grids and
' customer fields, looks up material details by internal code, saves and prints an order, and
' checks that company header data exists. cancellatutto is shared by the clear button and the save
' flow. Button6 runs emettifattura, asks to print, resets the form, reloads customers and calls
' numerofattura, in that order. The database handlers open the shared objConnection only when it
' is closed and close it afterwards. On error they show a message and append a line to Error.log
' in the startup folder.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Linq
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

#Region "UtilizzoTasti"

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click

        ' Nothing is cleared unless the user answers Yes, and numerofattura runs before the reset.
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call numerofattura()
            Call cancellatutto()
        End If

    End Sub
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        Dim i As Integer = 0

        ' Rows 0 through 3 are reset, so DataGridView2 needs at least four rows or the Item access
        ' fails; column 1 is left untouched.
        Do While i <= 3
            ' Totals are stored as text with a comma decimal separator, not as numbers.
            DataGridView2.Rows.Item(i).Cells(0).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
            i = i + 1
        Loop
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"

        Call cancelladaticliente()
        Button10.Visible = False
    End Sub
    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox22.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every keypress as handled blocks typing, so ComboBox4 changes only by picking
        ' from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 (save) is enabled only when both Button3 and Button5 are enabled at the moment
        ' of selection.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Each click builds a new PrintDialog, and the dialog result is not used here.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Any failure jumps to gestisci; on success execution falls through to the label with
        ' Err.Number at 0, so the handler does nothing.
        On Error GoTo gestisci

        ' The connection is opened only when closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strcodice As String
        strcodice = ComboBox5.Text
        Dim ssql3 = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim objcommand3 As OleDbCommand = New OleDbCommand(ssql3, objConnection)
        ' OleDb binds parameters by the position of each ? placeholder, so the order of added
        ' parameters matters, not their names.
        objcommand3.Parameters.AddWithValue("@CodInterno", strcodice)
        Dim objreader3 As OleDbDataReader = objcommand3.ExecuteReader
        ' Only the first matching row is used, and its columns are read by ordinal (1, 4, 8). If
        ' no row matches, the Item access raises an error that ends in the handler.
        objreader3.Read()
        TextBox11.Text = objreader3.Item(1).ToString
        TextBox12.Text = objreader3.Item(4).ToString
        ComboBox3.Text = objreader3.Item(8).ToString

        objreader3.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

gestisci:
        If Err.Number <> 0 Then
            ' Reader and connection are closed before reporting, so the shared connection is not
            ' left open for the next query.
            If objreader3 IsNot Nothing AndAlso Not objreader3.IsClosed Then
                objreader3.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line records day/month/year, hour:minute, the error number, Err.Erl and the
            ' description.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        Else

        End If
    End Sub
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' If emettifattura returns False, the form keeps its data and nothing is printed or reset.
        If Not emettifattura() Then Exit Sub
        MsgBox("Ordinazione salvata")
        Call richiedistampa()
        Call cancellatutto()
        Call riempicomboclienti()
        Call numerofattura()
    End Sub
    Private Sub controlloDS()
        On Error GoTo gestisci

        Dim objcommand5 As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objcommand5.Connection = objConnection
        ' A count of zero means no company header data has been entered yet.
        Dim ssql = "SELECT count(*) FROM DatiOrdinazione"
        Dim objcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(ssql, objConnection)
        Dim objreader As OleDbDataReader = objcmd.ExecuteReader
        objreader.Read()
        Dim w
        w = objreader.Item(0)
        objreader.Close()
        ' Either answer closes this form; Yes first opens DatiFatt as an MDI child of Principale.
        If w = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter effettuare Ordinazioni è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) _
                      & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If

        ' Reached after Me.Close as well, so the connection is still closed when the form shuts.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

gestisci:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
        Else

        End If
    End Sub


#End Region

End Class
