' Handles the entry part of the DelDDT form. riempiMisura and riempiPagamento fill the ComboBox2
' and ComboBox4 lists from the Misura and Pagamento tables through the shared objConnection.
' TextBox10, TextBox12 and TextBox14 accept only digits, backspace and comma, and are checked
' again when focus leaves them. Whenever any entry field or combo changes, the same test decides
' whether Button5 is enabled. Button5 then calls inserisciriga and aggiornatotali, which adds the
' last row of DataGridView1 into the totals in DataGridView2 and DataGridView3.
Imports System.IO
Imports System.Math

Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' aggiornatotali reads columns 5, 7 and 8 of the last row of this grid, and
    ''' ComboBox1_SelectedIndexChanged checks its row count before enabling Button6.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Every key press is discarded, so ComboBox2 can only take a value picked from the list that
    ''' riempiMisura fills.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Button6 needs both at least one grid row and a payment chosen in ComboBox4, so an empty
    ''' document or one with no payment cannot reach it.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        riempidaticlienti()
        '----SE C'è ALMENO UN ART STAMPA BUTTON -------
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Counts the Misura rows first, then reads Nome that many times into ComboBox2, and leaves the
    ''' connection closed on both the normal and the error path.
    ''' </summary>
    Private Sub riempiMisura()

        On Error GoTo errhand

        '------RIEMPIE COMBO ULTIMI Misura
        ComboBox2.Items.Clear()

        ' The connection is only opened when it is closed, so a connection already open is reused
        ' rather than opened twice.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As OleDb.OleDbCommand
        Dim objDatareader As OleDb.OleDbDataReader
        Dim totMisura As Integer
        Dim strsql As String

        ' The count sets the loop bound below, and a zero count skips the second query.
        strsql = "SELECT count(*) FROM Misura "
        objCommand = New OleDb.OleDbCommand(strsql, objConnection)
        objDatareader = objCommand.ExecuteReader()
        objDatareader.Read()
        totMisura = objDatareader.Item(0)
        objDatareader.Close()

        If totMisura > 0 Then
            strsql = "SELECT Nome FROM Misura "

            objCommand = New OleDb.OleDbCommand(strsql, objConnection)
            objDatareader = objCommand.ExecuteReader()

            ' The loop calls Read exactly totMisura times without checking its result, so fewer
            ' rows than counted raises an error that jumps to errhand.
            For j As Integer = 0 To totMisura - 1
                objDatareader.Read()
                ComboBox2.Items.Add(objDatareader.Item(0))
            Next
            objDatareader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The code falls through to this label after a normal run as well as jumping here on error, so the
' close checks are repeated and guard against a reader that was never assigned.
errhand:
        If objDatareader IsNot Nothing AndAlso Not objDatareader.IsClosed Then objDatareader.Close()
        If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()


#If DEBUG Then
#Else
        ' Only in non-DEBUG builds, and only when an error occurred, the user sees a message and a
        ' line with date, time, error number, Erl value and description is appended to Error.log
        ' in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
#End If
    End Sub

    ''' <summary>
    ''' Follows the same count-then-read pattern as riempiMisura, but on table Pagamento and into
    ''' ComboBox4, the payment list that gates Button6.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo errhand
        '------RIEMPIE COMBO ULTIMI PAGAMENTI 
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As OleDb.OleDbCommand
        Dim objDatareader As OleDb.OleDbDataReader
        Dim TotPagamento As Integer
        Dim strsql As String

        strsql = "SELECT count(*) FROM Pagamento "
        objCommand = New OleDb.OleDbCommand(strsql, objConnection)
        objDatareader = objCommand.ExecuteReader()
        objDatareader.Read()
        TotPagamento = objDatareader.Item(0)
        objDatareader.Close()

        If TotPagamento > 0 Then
            strsql = "SELECT Nome FROM Pagamento "

            objCommand = New OleDb.OleDbCommand(strsql, objConnection)
            objDatareader = objCommand.ExecuteReader()

            For j As Integer = 0 To TotPagamento - 1
                objDatareader.Read()
                ComboBox4.Items.Add(objDatareader.Item(0))
            Next

            objDatareader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errhand:
        If objDatareader IsNot Nothing AndAlso Not objDatareader.IsClosed Then objDatareader.Close()
        If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()

#If DEBUG Then
#Else
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
#End If
    End Sub
    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digit characters, backspace (code 8) and comma (code 44) get through. The comma is
        ' the only decimal mark that can be typed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(sender As Object, e As System.EventArgs) Handles TextBox10.Leave
        Dim ss() As String
        Dim conta As Integer

        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        ' More than one comma is rejected: "1,2,3" splits into three parts, UBound 2, and clears
        ' the box, while "1,5" gives UBound 1 and is kept. An empty text gives UBound 0.
        ss = Split(TextBox10.Text, ",")
        conta = UBound(ss)

        If conta > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox10.TextChanged
        ' Resume Next keeps an empty or unparsable field from stopping the check. The variable
        ' whose conversion failed stays 0.
        On Error Resume Next
        Dim numero As Double = TextBox14.Text * 1
        ' The strings are converted with the current culture. Where comma is the decimal mark,
        ' TextBox12 "2,50" and TextBox10 "4" give totale 10.
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        ' Button5 is enabled only when all six inputs are filled and numero does not exceed
        ' totale. With totale 10, a TextBox14 of "8" enables it and "12" disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And numero <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged
        ' Repeats the TextBox10 check so that filling TextBox11 last also re-evaluates Button5.
        On Error Resume Next
        Dim numero As Double = TextBox14.Text * 1
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And numero <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(sender As Object, e As System.EventArgs) Handles TextBox12.Leave
        Dim ss() As String
        Dim conta As Integer

        If TextBox12.Text = "" Then
            ' An empty amount is replaced by the "0,00" placeholder, so the field is never left
            ' blank after focus moves away.
            TextBox12.Text = "0,00"
        End If

        ss = Split(TextBox12.Text, ",")
        conta = UBound(ss)

        ' Two or more commas reset the amount to "0,00" with a warning, for the same split rule as
        ' TextBox10.
        If conta > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the "0,00" placeholder so that typing does not append to it. Any other value
    ''' is left as is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim numero As Double = TextBox14.Text * 1

        If TextBox14.Text <> "" Then
            numero = TextBox14.Text
        End If

        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And numero <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(sender As Object, e As System.EventArgs) Handles TextBox14.Leave
        Dim ss() As String
        Dim conta As Integer

        ' TextBox14 gets the same placeholder and comma checks as TextBox12.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        ss = Split(TextBox14.Text, ",")
        conta = UBound(ss)

        If conta > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim numero As Double = TextBox14.Text * 1
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And numero <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        ' Here the text is assigned straight to a Double without the "* 1", and the conversion is
        ' the same under Resume Next.
        Dim numero As Double = TextBox14.Text
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And numero <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim numero As Double = TextBox14.Text
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And numero <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If


        ' Only the "Esente" rate shows ComboBox6, TextBox13, Label17 and Label18.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        Else
            ' For any other rate the extra fields are hidden only while ARTIVA is 0. Otherwise
            ' they keep their current visibility.
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        End If
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled here from the state of Button3 and ComboBox4, before the new row is
        ' added.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' aggiornatotali takes its amounts from the last row of DataGridView1, so it runs after
        ' inserisciriga.
        inserisciriga()

        aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 to the DataGridView2 row for the selected rate and to the
    ''' single-row grand total in DataGridView3. Any error jumps to errhand.
    ''' </summary>
    Private Sub aggiornatotali()

        On Error GoTo errhand

        Dim perc As Integer
        Dim riga As Integer = 0
        ' Rates map to DataGridView2 rows: Esente to 0, 4 to 1, 10 to 2, 20 to 3. Any other text
        ' leaves riga at 0.
        Select Case ComboBox3.Text
            Case "Esente"
                riga = 0
                perc = 0
            Case "4"
                riga = 1
                perc = 4
            Case "10"
                riga = 2
                perc = 10
            Case "20"
                riga = 3
                perc = 20
        End Select

        ' With rate "10" and last-row cells 5, 7 and 8 equal to 3, 30 and 3, row 2 gains 3 in
        ' column 0, 30 in column 2 and 3 in column 3.
        DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1

        ' Multiplying the cell by 1 turns it into a number before the addition, so + adds values
        ' instead of joining strings.
        DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 row 0 holds totals across all rates: column 0 sums cell 7 and column 1
        ' sums cell 8 of each added row.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' No connection is used in this method, so this label only reports errors, in non-DEBUG builds.
errhand:

#If DEBUG Then
#Else

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
#End If


    End Sub

End Class
