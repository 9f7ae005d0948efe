' Builds and edits invoice lines in DataGridView1 of the zVisualFatturaR form. Product data is
' filled in from a MySQL lookup on the Materiale table, then inserisciriga copies the input
' controls into a new grid row and works out its total, net and taxed amounts. inserisciriga and
' controlloartiva both set the form-level ARTIVA flag and ComboBox6 from the VAT column (cell 6),
' where 0 marks an exempt line. cancellafattura resets the lines, the summary grids and the
' customer fields, while cancellariga clears only the line inputs. Procedures that use On Error
' write failures to Error.log beside the executable and show a message instead of throwing.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Data.Sql
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography
Imports System.Drawing.Printing

Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Emptied when the whole invoice is cleared.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Appends one invoice line from the input controls. Amount strings get ",00" appended unless
    ''' they already hold exactly one comma, so "12" becomes "12,00" and "12,5" stays as it is. A
    ''' text with two commas also gets the suffix. The cells are later turned back into numbers by
    ''' late binding under the current culture.
    ''' </summary>
    Private Sub inserisciriga()

        On Error GoTo Errore

        Dim nuovaRiga As Integer = -1
        nuovaRiga = DataGridView1.Rows.Add(1)
        Dim virgola
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            virgola = ""
        Else
            virgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & virgola
        ' "Esente" stores 0 as the rate and sets ARTIVA. Rates other than 4, 10 or 20 leave cell 6
        ' unset.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            virgola = ""
        Else
            virgola = ",00"
        End If
        ' & binds looser than *, so TextBox14 is first converted to a number and the suffix is
        ' added afterwards, which leaves a string in the cell. An empty or non-numeric discount
        ' raises an error here, after the row has already been added.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1.0 * TextBox14.Text & virgola
        ' Example with comma as the decimal separator: quantity 2 and price "10,00" give 20 in
        ' cell 5. A discount of "5,00" in cell 7 leaves 15, and a rate of 10 in cell 6 makes cell
        ' 8 15 + 1,5 = 16,5. Cell 7 is subtracted as an amount, not as a percentage.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim elemento1 As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = elemento1 + elemento1 * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)

' Success also falls through to this label; Err.Number is 0 then and the sub exits. An error after
' Rows.Add removes the new, partly filled row from the grid.
Errore:
        If Err.Number Then
            If nuovaRiga >= 0 And nuovaRiga < DataGridView1.Rows.Count Then DataGridView1.Rows.RemoveAt(nuovaRiga)
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim appPath As String = Application.StartupPath + "\Error.log"
            ' Appends one line per error to Error.log in the start-up folder, with day/month/year
            ' and hour:minute written without padding.
            System.IO.File.AppendAllText(appPath, System.DateTime.Now.Day.ToString + "/" + System.DateTime.Now.Month.ToString + "/" + System.DateTime.Now.Year.ToString + " Ora:" + CStr(System.DateTime.Now.Hour) + ":" + CStr(System.DateTime.Now.Minute) + " - " + "Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clears the line-entry fields; ComboBox5 and the grid are left untouched.
    ''' </summary>
    Private Sub cancellariga()

        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""

    End Sub

    ''' <summary>
    ''' Sets ARTIVA and the visibility of the exemption controls from the VAT cells already in the
    ''' grid.
    ''' </summary>
    Private Sub controlloartiva()

        Dim primaRiga As Integer = 0
        For riga As Integer = primaRiga To DataGridView1.RowCount - 1
            ' The first zero rate stops the scan, so ARTIVA stays 1 if any line is exempt.
            ' Otherwise each row sets it back to 0, and an empty grid leaves the flag and the
            ' controls as they were.
            If DataGridView1.Rows(riga).Cells(6).Value = "0" Then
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

        Dim messaggio = MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo)
        If messaggio = MsgBoxResult.Yes Then
            Call cancellafattura()
        End If

    End Sub

    ''' <summary>
    ''' Empties the whole invoice: lines, summary totals, TextBox23 and the customer fields, in that
    ''' order.
    ''' </summary>
    Private Sub cancellafattura()

        On Error GoTo Errore

        DataGridView1.Rows.Clear()
        Dim riga As Integer = 0
        ' Resets rows 0 to 3 of DataGridView2 in columns 0, 2 and 3; column 1 is kept. With fewer
        ' than four rows the indexer raises, and by then the line grid is already empty but the
        ' customer fields are not yet cleared.
        Do While riga <= 3
            DataGridView2.Rows(riga).Cells(0).Value = "0,00"
            DataGridView2.Rows(riga).Cells(2).Value = "0,00"
            DataGridView2.Rows(riga).Cells(3).Value = "0,00"
            riga = riga + 1
        Loop
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        Call cancelladaticliente()

Errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim appPath As String = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(appPath, System.DateTime.Now.Day.ToString + "/" + System.DateTime.Now.Month.ToString + "/" + System.DateTime.Now.Year.ToString + " Ora:" + CStr(System.DateTime.Now.Hour) + ":" + CStr(System.DateTime.Now.Minute) + " - " + "Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clears the customer fields as the last step of cancellafattura.
    ''' </summary>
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

        ' Marking every key as handled means ComboBox4 can only change by picking from its list.
        e.Handled = True

    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 is enabled only if Button3 and Button5 are both enabled when the selection
        ' changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Each click replaces the PrintDialog1 field with a new dialog, and the dialog result is
        ' not used here.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Fills TextBox11 from column 1 and TextBox12 from column 4 of the Materiale row whose
    ''' CodEsterno matches the chosen code. TextBox12 is the price that inserisciriga later puts in
    ''' cell 4.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo ErrorHandler
        Dim oCmd As MySqlCommand
        Dim oReader As MySqlDataReader
        Dim sSQL As String
        ' objConnection is shared at form level, so it is opened only when closed and closed again
        ' after the read.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Acc As String = ComboBox5.Text
        sSQL = "SELECT * FROM Materiale WHERE CodEsterno=@CodEsterno"
        oCmd = New MySqlCommand(sSQL, objConnection)
        oCmd.Parameters.AddWithValue("@CodEsterno", Acc)
        oReader = oCmd.ExecuteReader

        ' Only the first matching row is used. With no match, Read returns False, reading the
        ' columns raises, and the handler takes over.
        oReader.Read()
        TextBox11.Text = CStr(oReader(1).ToString())
        TextBox12.Text = CStr(oReader(4).ToString())
        oReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:
        If Err.Number Then
            ' oReader is still Nothing if the failure happens before ExecuteReader, hence the
            ' check. The shared connection is closed so that later lookups can reopen it.
            If oReader IsNot Nothing AndAlso Not oReader.IsClosed Then oReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim appPath As String = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(appPath, System.DateTime.Now.Day.ToString + "/" + System.DateTime.Now.Month.ToString + "/" + System.DateTime.Now.Year.ToString + " Ora:" + CStr(System.DateTime.Now.Hour) + ":" + CStr(System.DateTime.Now.Minute) + " - " + "Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        Else
            Exit Sub
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' The confirmation is shown after emettifattura returns, whatever that call did.
        Call emettifattura()
        MsgBox("Fattura modificata")

    End Sub

End Class
