' Edits one line of an invoice grid on this form and keeps the per-rate summary grid and the
' totals grid in step with it, alongside event handlers for the form's controls. modificariga
' first takes the selected line's old amounts out of DataGridView2 (the row is picked by matching
' the line's rate against FIVA1 to FIVA4) and out of DataGridView3, then rewrites the line's cells
' from the edit controls and recomputes its amount columns. ComboBox6 fills TextBox13 from the
' ARTIVA table over the shared objConnection, which it opens if needed and closes afterwards. The
' other handlers block typing into two combo boxes and toggle PictureBox3, Label28 and the radio
' buttons as TextBox19 to TextBox21 are filled.
Option Strict Off

Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

#Region " Procedure "

    ''' <summary>
    ''' Works on DataGridView1.CurrentRow, so a row must be selected; with none, the first access
    ''' raises an error and control passes to errore, which reports it and exits.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo errore
        Dim righe As Integer
        Dim z As Integer
        Dim appo As Double
        Dim ivsez As String


        ' z stays 0 when the line's rate matches none of FIVA1 to FIVA4, so the old amounts are
        ' then taken from the first summary row.
        z = 0


        ' Cell 6 holds the rate as text, so each FIVA value is compared through CStr.
        ivsez = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

        If ivsez = CStr(FIVA1) Then
            z = 0
            righe = FIVA1
        ElseIf ivsez = CStr(FIVA2) Then
            z = 1
            righe = FIVA2
        ElseIf ivsez = CStr(FIVA3) Then
            z = 2
            righe = FIVA3
        ElseIf ivsez = CStr(FIVA4) Then
            z = 3
            righe = FIVA4
        End If

        'elimina la vecchia riga
        DataGridView2.Rows(z).Cells(0).Value = Math.Round(DataGridView2.Rows(z).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(z).Cells(2).Value = Math.Round(DataGridView2.Rows(z).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(z).Cells(3).Value = Math.Round(DataGridView2.Rows(z).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        ' The totals row loses the same cell 7 and cell 8 amounts as the summary row. All these
        ' subtractions must run before the cells are overwritten below, or the new values would be
        ' removed instead of the old ones.
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        Call controlloartiva()
        Dim appo2

        Dim arr2() As String
        arr2 = Split(TextBox12.Text, ",")
        Dim a2 = UBound(arr2)

        ' UBound is 1 only when the text holds exactly one comma. Otherwise ",00" is appended, so
        ' "12" is shown as "12,00" while "12,5" gets no suffix.
        If a2 = 1 Then
            appo2 = ""
        Else
            appo2 = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        Dim sconto As Double
        Double.TryParse(TextBox12.Text, sconto)
        ' Cell 4 keeps two decimals and cell 9 keeps three. Both come from TextBox12, and text
        ' that does not parse leaves sconto at 0.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(sconto, 2, MidpointRounding.AwayFromZero).ToString & appo2
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(sconto, 3, MidpointRounding.AwayFromZero).ToString & appo2


        'ali iva
        If ComboBox3.Text = FIVA1 Then
            ' Storing 0 as the rate makes iva zero in both amount formulas below, so this line
            ' carries no tax. ARTIVA is set to 1 and ComboBox6 is disabled.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        Dim arr1() As String
        arr1 = Split(TextBox14.Text, ",")
        Dim a1 = UBound(arr1)
        If a1 = 1 Then
            appo2 = ""
        Else
            appo2 = ",00"
        End If

        ' CDbl fails on text that is not a number and jumps to errore. By then the old amounts are
        ' already subtracted and some cells rewritten.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1D * CDbl(TextBox14.Text) & appo2
        ' Cell 5 is cell 1 times the two-decimal value in cell 4.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        appo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Any discount other than 0, one below 1 included, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim prezzo As Double
            Dim qta As Double
            Dim iva As Integer
            Dim effettivo As Double

            prezzo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            qta = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            effettivo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            iva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            Dim xx = Math.Round(prezzo * effettivo - qta, 2, MidpointRounding.AwayFromZero)
            Dim yy = Math.Round(xx * iva / 100D, 2, MidpointRounding.AwayFromZero)
            ' Example: prezzo 10, effettivo 2, qta 4, iva 22 gives (10 + (10 - 4/2) * 0.22) * 2 -
            ' 4 = 11.76 * 2 - 4 = 19.52.
            Dim zz As Object = Math.Round((prezzo + (prezzo - qta / effettivo) * iva / 100D) * effettivo - qta, 2, MidpointRounding.AwayFromZero)

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = zz

        Else
            Double.TryParse(TextBox12.Text, sconto)
            ' The rounded text is turned back into a Double implicitly, which Option Strict Off
            ' allows.
            sconto = Math.Round(sconto, 3, MidpointRounding.AwayFromZero).ToString & If(a2 = 1, "", ",00")
            ' Here cell 7 is 0. Example: sconto 0, cell 9 10, rate 22, cell 1 2 gives round(0 + 10
            ' * 0.22 - 0, 2) * 2 = 4.4. The inner round runs before the multiplication by cell 1.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(sconto + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

        ' Any runtime error has already jumped to errore, so on the normal path Err.Number is 0
        ' here.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
               "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Appends one line per error to Error.log beside the executable, with day/month/year,
            ' hour:minute, the error number, Err.Erl and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log",
                               DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub


' Reached only through On Error GoTo. It shows the message, logs it like the block above and
' leaves the row as far as it was rewritten.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
               "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log",
                                DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If

    End Sub

#End Region


    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged

        ' objConnection is shared with other code, so it is opened only when closed.
        If objConnection.State = ConnectionState.Closed Then          'se la connessione è chiusa
            objConnection.Open()             ' la apro 
        End If

        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader


        Dim strSql = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva"
        cmd = New MySqlCommand(strSql, objConnection)
        cmd.Parameters.AddWithValue("@artiva", Me.ComboBox6.Text)
        Try
            reader = cmd.ExecuteReader
            ' The note is read only when a matching ARTIVA row is found.
            If reader.Read() Then Me.TextBox13.Text = (reader.Item(0)).ToString
        Finally
            ' reader is still Nothing if ExecuteReader throws. The exception then propagates after
            ' this cleanup.
            If reader IsNot Nothing Then reader.Close()
            ' Closes the connection even if it was already open before this handler ran, so later
            ' code must reopen it.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try

    End Sub


    Private Sub ComboBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        ' Drops every typed character, so the value changes only by picking from the list, and
        ' each pick raises SelectedIndexChanged, which calls riempicombofatture.
        e.Handled = True
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        riempicombofatture()
    End Sub


    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        ' Uses And, not AndAlso, so all three texts are read. The controls are shown only when all
        ' three boxes are filled.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' Runs after the checked button is set, so controlloradiobutton sees the forced choice.
        Call controlloradiobutton()
    End Sub

    Private Sub ComboBox2_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' As with ComboBox10, typed keys are discarded, so ComboBox2 takes its value only from its
        ' list.
        e.Handled = True
    End Sub


End Class
