' Turns the entry fields into invoice line rows in DataGridView1 and works out each row's amounts;
' cancellariga then clears those fields. controlloartiva scans the rate column to set ARTIVA and
' to show or hide the exemption controls. A code picked in ComboBox5 is looked up in the Materiale
' table and fills TextBox11 and TextBox12, opening and closing the shared objConnection around the
' query. cancellafattura clears every row, resets the total grids to "0,00" and then clears the
' customer fields. Each On Error routine logs failures to Error.log beside the executable.
Imports MySql.Data.MySqlClient
Imports System.IO


Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    Private Sub inserisciriga()
        On Error GoTo L0

        ' The row is added before any field is read, so a failing conversion below jumps to L0,
        ' which removes the row again.
        Dim rigaAggiunta As Boolean = False
        DataGridView1.Rows.Add(1)
        rigaAggiunta = True
        Dim controllo
        ' If the price has exactly one comma it is kept as typed; otherwise ",00" is added, so
        ' "12" becomes "12,00". A price with two commas still gets the suffix, fails to convert
        ' later, and the row is removed.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            controllo = ""
        Else
            controllo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & controllo
        ' Only "Esente", "4", "10" and "20" write column 6; "Esente" stores a rate of 0 and marks
        ' the invoice through ARTIVA.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            controllo = ""
        Else
            controllo = ",00"
        End If
        ' Multiplying by 1 forces a numeric conversion, so text that is not a number jumps to L0.
        ' The number is then joined with the suffix: "5" becomes "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & controllo

        ' Under a comma-decimal culture, quantity 2 and price "10,00" give 20 in column 5. A
        ' column 7 value of "5,00" leaves 15, and a rate of 10 makes column 8 equal 15 + 1,5 =
        ' 16,5.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim importo As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = importo + (importo * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)

' The success path also reaches this label; Err.Number is then 0 and nothing is undone.
L0:
        If Err.Number <> 0 Then
            If rigaAggiunta Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    Private Sub controlloartiva()
        ' The loop stops at the first row with a zero rate and leaves the exemption controls
        ' shown. Each other row hides them and sets ARTIVA to 0. On an empty grid nothing changes.
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If

    End Sub
    Private Sub cancellafattura()
        On Error GoTo L0

        ' DataGridView2 must hold at least four rows and DataGridView3 at least one; otherwise L0
        ' is taken and the customer fields are left as they are.
        DataGridView1.Rows.Clear()
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""

        cancelladaticliente()
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub




    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key as handled blocks typing, so a value can only come from the list.
        e.Handled = True
    End Sub


    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only when Button3 and Button5 are both enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is made on each click, and its result is not used.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub


    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo L0
        ' The connection is opened only if it is closed, and it is closed again once both fields
        ' are filled.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CodInterno As String
        CodInterno = ComboBox5.Text
        Dim strSQL As String
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Dim sqlcmd As New MySqlCommand(strSQL, objConnection)
        sqlcmd.Parameters.AddWithValue("@CodInterno", CodInterno)
        Dim reader As MySqlDataReader
        reader = sqlcmd.ExecuteReader()
        ' The return value of Read is ignored; if no record matches, reading column 1 raises an
        ' error and control goes to L0.
        reader.Read()
        TextBox11.Text = reader(1).ToString
        TextBox12.Text = reader(5).ToString
        reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        If Err.Number <> 0 Then
            ' reader is still Nothing if the failure came before ExecuteReader, so it is checked
            ' before it is closed.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation appears once emettifattura returns without raising an error.
        emettifattura()
        MsgBox("Fattura modificata")
    End Sub
End Class
