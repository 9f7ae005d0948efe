' Manages the item rows of a DDT on this form: field values become a grid row with a line total,
' and the grid and its summary cells can be reset. Choosing a code in ComboBox5 loads that item's
' text and price from the MySQL table Materiale into the entry fields, so selection comes before
' inserting a row. A zero VAT rate sets the shared ARTIVA flag and changes which exemption
' controls are usable or shown. Errors are shown in a message box and appended to Error.log in the
' application folder.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one row built from the entry fields. Cell 5 is cell 1 times cell 4, cell 7 is
    ''' subtracted, and cell 8 adds the cell 6 percentage. Example: 2 × "10,00" = 20, minus "5,00"
    ''' gives 15, and at rate 10 the total is 15 + 1.5 = 16.5.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Errore

        Dim resto
        Dim subtot As Double
        Dim nuovaRiga As Integer = -1

        ' The row is added before any value is parsed, so if a later step fails, the error handler
        ' removes the partly filled row from the grid.
        nuovaRiga = DataGridView1.Rows.Add(1)

        ' Split gives upper bound 1 only when there is exactly one comma. So "12,5" is kept as
        ' typed, while "12" becomes "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            resto = ""
        Else
            resto = ",00"

        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & resto

        ' The value "Esente" stores a rate of 0 and sets ARTIVA at once, without waiting for
        ' controlloartiva. Only 4, 10 and 20 are copied as numeric rates.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text

        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            resto = ""
        Else
            resto = ",00"

        End If
        ' Multiplying by 1.0 turns the text into a number first. Invalid discount text therefore
        ' raises an error here and sends control to the handler.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1.0 * TextBox14.Text) & resto


        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(5).Value = DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(1).Value * DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(4).Value
        subtot = DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(5).Value - DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(7).Value

        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(8).Value = subtot + (subtot * (DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(6).Value / 100))

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(path, Day(Now).ToString & "/" & Month(Now).ToString & "/" & Year(Now).ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        ' Exit Sub keeps the normal path from falling into the handler below.
        Exit Sub
Errore:
        ' The bounds check covers the case where the row was never added or has already been
        ' removed.
        If nuovaRiga >= 0 AndAlso nuovaRiga < DataGridView1.Rows.Count Then DataGridView1.Rows.RemoveAt(nuovaRiga)
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"

            ' Each entry is written as day/month/year followed by "Ora:" and hour:minute, with no
            ' zero padding, so it looks like 5/3/2024 Ora:9:7.
            File.AppendAllText(path, Day(Now).ToString & "/" & Month(Now).ToString & "/" & Year(Now).ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If

    End Sub
    Private Sub cancellariga()
        ' cancella campi sopra del DDT.
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""


    End Sub

    ''' <summary>
    ''' Scans the rows in order and stops at the first one whose rate cell is zero. A non-zero row
    ''' met first resets ARTIVA to 0, and a later zero row sets it back. The net result is ARTIVA =
    ''' 1 when any row is exempt. With no rows, the flag and the controls are left unchanged.
    ''' </summary>
    Private Sub controlloartiva()

        Dim righe As Integer
        For righe = 0 To DataGridView1.RowCount - 1

            If DataGridView1.Rows(righe).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True

                ' Leaving here stops later non-exempt rows from resetting the flag.
                Exit Sub
            Else : ARTIVA = 0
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
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Empties the item grid and resets the summary cells to "0,00", then clears the customer
    ''' fields. DataGridView2 must have at least four rows and DataGridView3 at least one; otherwise
    ''' indexing fails and the error handler logs it.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo Errore
        DataGridView1.Rows.Clear()
        Dim riga As Integer

        For riga = 0 To 3

            DataGridView2.Rows(riga).Cells(0).Value = "0,00"
            DataGridView2.Rows(riga).Cells(2).Value = "0,00"
            DataGridView2.Rows(riga).Cells(3).Value = "0,00"

        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        TextBox23.Text = ""

        cancelladaticliente()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(path, Day(Now).ToString & "/" & Month(Now).ToString & "/" & Year(Now).ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        Exit Sub
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(path, Day(Now).ToString & "/" & Month(Now).ToString & "/" & Year(Now).ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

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


    ''' <summary>
    ''' Marking every key press as handled means the value can only be changed by picking from the
    ''' list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 follows the state of Button3 and Button5 and is enabled only when both of them
        ' are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog instance is created on every click, replacing whatever PrintDialog1 held
        ' before.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub


    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Errore

        Dim objCommand2 As MySqlCommand
        Dim objReader As MySqlDataReader

        Dim sSQL2 As String
        Dim titolo As String

        ' objConnection is shared, so it is opened only when closed. It is closed again after the
        ' lookup, even if it was open before this handler ran.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        titolo = ComboBox5.Text

        sSQL2 = "SELECT * FROM Materiale WHERE CodInterno=@titolo"
        objCommand2 = New MySqlCommand(sSQL2, objConnection)
        objCommand2.Parameters.AddWithValue("@titolo", titolo)
        objReader = objCommand2.ExecuteReader()
        ' Only the first matching row is read. If no material has that code, Read returns False
        ' and the Item access below raises an error, which is handled at Errore.
        objReader.Read()

        ' Column 1 of the row goes to TextBox11, and column 5 goes to TextBox12, the price field
        ' that inserisciriga multiplies into cell 5.
        TextBox11.Text = objReader.Item(1).ToString
        TextBox12.Text = objReader.Item(5).ToString
        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(path, Day(Now).ToString & "/" & Month(Now).ToString & "/" & Year(Now).ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        Exit Sub
Errore:
        ' The reader may be Nothing if the failure happened before ExecuteReader, so it is checked
        ' before closing. The connection is also closed so it is not left open for the next
        ' lookup.
        If Not objReader Is Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(path, Day(Now).ToString & "/" & Month(Now).ToString & "/" & Year(Now).ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If

    End Sub



    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' creo la fatture grazie alla procedura 
        emettifattura()
        ' The confirmation appears as soon as emettifattura returns.
        MsgBox("DDT modificato")
    End Sub

End Class
