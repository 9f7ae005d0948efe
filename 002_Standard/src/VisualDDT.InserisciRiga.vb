' Builds and clears the rows of a VisualDDT document. Picking a code in ComboBox5 looks it up in
' the Materiale table and fills the description and price boxes. inserisciriga then turns the
' entry boxes into a DataGridView1 row with amount, discount, VAT rate and total, and cancellariga
' empties the boxes for the next row. controlloartiva scans the rows for a zero rate to decide
' whether the exemption controls show. cancellafattura wipes the rows, the totals grids and the
' customer fields. On error, each handler shows a message box and appends a line to Error.log in
' the startup folder.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' WithEvents is what lets ComboBox5_SelectedIndexChanged below attach to this combo through
    ''' its Handles clause.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    Private Sub inserisciriga()
        On Error GoTo errorhandler


        ' The discount is read before the row is added, so an empty or non-numeric discount adds
        ' no row; if a later step fails, the handler removes the row.
        Dim rigaaggiunta As Boolean = False
        Dim sconto As Double = 1 * TextBox14.Text
        DataGridView1.Rows.Add(1)
        rigaaggiunta = True
        Dim via As Object
        ' A price with exactly one comma already has decimals, so nothing is appended; "10"
        ' becomes "10,00", while "10,5" stays as typed.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            via = ""
        Else
            via = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & via
        ' An exempt row stores the rate as the number 0, which controlloartiva later matches
        ' against "0", and it locks ComboBox6.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        ' Only these three rates are copied. Any other text leaves cell 6 unset, and it still
        ' feeds the total below.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            via = ""
        Else
            via = ",00"
        End If

        ' The discount read above as a number, then ",00" may be appended.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = sconto & via
        ' Amount is quantity times price, each converted from its cell text. For example, 2 and
        ' "10,50" give 21.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' The discount is subtracted as an absolute amount rather than a percentage. With a
        ' discount of 1, the 21 above becomes 20.
        Dim Tempvar As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' The net amount is increased by its own VAT percentage. At rate 20, 20 becomes 20 + 20 ×
        ' 20/100 = 24.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Tempvar + (Tempvar * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        Exit Sub
errorhandler:
        ' Only the row this call added is removed, so a failure leaves the grid with the same rows
        ' as before.
        If rigaaggiunta Then
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            ' The date and time parts are not zero-padded, so 9:05 is logged as 9:5.
            File.AppendAllText(filePath, "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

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
        ' The loop stops at the first row whose rate is "0", so one exempt row anywhere makes
        ' ARTIVA 1 and shows the exemption controls. Rows checked before it set ARTIVA to 0 only
        ' for that moment. With no rows, nothing changes.
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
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
        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub

    Private Sub cancellafattura()
        On Error GoTo errorhandler


        Dim i As Integer
        ' The detail rows are removed outright, while the summary grids keep their rows and only
        ' have their values reset.
        DataGridView1.Rows.Clear()

        ' This assumes DataGridView2 has at least four rows. If it has fewer, the jump to
        ' errorhandler skips the resets that follow, including the customer fields.
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""

        cancelladaticliente()

        Exit Sub
errorhandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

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
        ' Marking every key as handled blocks typing, so ComboBox4 only changes through its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled. Any other state,
        ' including the other combinations, disables it.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces the field on each click, and the choice the user makes is not read
        ' anywhere.
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()

        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo errorhandler


        ' objConnection is shared across the form. It is opened only if it is closed, and it is
        ' closed again at the end even if it was already open on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open() 'apre la connessione col database
        End If

        Dim objMyCommandRDP As OleDbCommand
        Dim objMyDataReaderRDP As OleDbDataReader
        Dim strQuery3 As String
        Dim currentvar3 As String = ComboBox5.Text
        strQuery3 = "SELECT * FROM Materiale WHERE CodInterno=?" 'seleziona tabella nel database
        objMyCommandRDP = New OleDbCommand(strQuery3, objConnection)
        ' The code goes in as an OleDb positional parameter, so its text is never joined into the
        ' SQL string.
        objMyCommandRDP.Parameters.AddWithValue("?", currentvar3)
        objMyDataReaderRDP = objMyCommandRDP.ExecuteReader()

        ' When no material matches, Read returns False and the Item calls throw. Control then goes
        ' to errorhandler, and the boxes keep their previous values.
        objMyDataReaderRDP.Read()
        TextBox11.Text = objMyDataReaderRDP.Item(1).ToString
        ' Column 5 becomes the price that inserisciriga later reads from TextBox12 to build the
        ' row amount.
        TextBox12.Text = objMyDataReaderRDP.Item(5).ToString

        objMyDataReaderRDP.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close() 'chiude la connessione col database
        End If
        Exit Sub

errorhandler:
        ' The reader may still be open if Item failed, so it is closed before the connection.
        If objMyDataReaderRDP IsNot Nothing AndAlso Not objMyDataReaderRDP.IsClosed Then
            objMyDataReaderRDP.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation appears after emettifattura returns, whatever that call did.
        emettifattura()
        MsgBox("DDT modificato", MsgBoxStyle.OkOnly)
    End Sub

End Class
