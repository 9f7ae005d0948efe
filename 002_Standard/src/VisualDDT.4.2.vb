' Builds and edits the line grid of a delivery document on the VisualDDT form. Choosing a material
' code loads its description and price from the Materiale table through the shared OleDb
' connection. inserisciriga then turns the input fields into a grid row with computed totals.
' controlloartiva sets the shared ARTIVA flag and shows or hides the exemption controls from the
' VAT column. The clearing routines reset the input fields, the grids and the customer fields.
' Each handler with On Error shows a message box and appends a line to Error.log in the startup
' folder.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills a new DataGridView1 row from the input controls. Cells 0 to 4 are copied from the
    ''' inputs, cell 6 gets the VAT rate, cell 7 the discount, cell 5 is cell 1 times cell 4, and
    ''' cell 8 is cell 5 minus the discount, plus VAT.
    ''' </summary>
    Private Sub inserisciriga()

        On Error GoTo errorhandlerY

        ' The discount is read before the row is added, so an empty or non-numeric discount adds
        ' no row. An error after the row is added removes it again in the error handler.
        Dim riga As Integer = -1
        Dim sconto As Double = 1 * TextBox14.Text
        riga = DataGridView1.Rows.Add(1)

        Dim accisa
        ' A value with exactly one comma is kept as typed. "12" becomes "12,00", "12,5" stays
        ' "12,5", and "1,2,3" also gets ",00" appended.
        If Split(TextBox12.Text, ",").GetUpperBound(0) = 1 Then
            accisa = ""
        Else
            accisa = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & accisa
        ' Only "Esente", "4", "10" and "20" set cell 6; any other text leaves the VAT cell unset.
        ' "Esente" also raises ARTIVA and locks ComboBox6.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If Split(TextBox14.Text, ",").GetUpperBound(0) = 1 Then
            accisa = ""
        Else
            accisa = ",00"
        End If

        ' The discount read above as a number, then ",00" may be appended.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = sconto & accisa

        ' Example: cell 1 "2" and cell 4 "10,00" give 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim iva As Double
        iva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Continuing the example, discount 5 and VAT 20 give iva = 15 and a total of 15 + 15 * 0.2
        ' = 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = iva + (iva * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

' On success execution falls through to this label with Err.Number 0, so the handler body is
' skipped.
errorhandlerY:
        If Err.Number Then
            ' riga is still -1 when the discount conversion fails, so in that case no row is
            ' removed.
            If riga >= 0 Then DataGridView1.Rows.RemoveAt(riga)
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            ' Log line format: day/month/year, hour:minute, error number, Erl line, form name and
            ' description.
            File.AppendAllText(percorso, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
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

    ''' <summary>
    ''' Stops at the first row whose VAT cell equals "0", setting ARTIVA to 1 and showing the
    ''' exemption fields. If no row matches, the last row checked leaves ARTIVA at 0 with the fields
    ''' hidden. An empty grid changes nothing.
    ''' </summary>
    Private Sub controlloartiva()

        Dim i As Integer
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
        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If

    End Sub
    ''' <summary>
    ''' DataGridView2 must have at least four rows. Otherwise the loop raises an error after
    ''' DataGridView1 has already been cleared, and the handler reports it.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo errorhandlerY

        Dim i As Integer
        DataGridView1.Rows.Clear()
        For i = 0 To 3 'ad ogni cancella fattura el colonne parità e ritenuta d'acconto vengono messe a 0 perchè il secondo DDT le perde
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()

errorhandlerY:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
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
    ''' Discards every keystroke, so ComboBox4 can change only by picking from its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True

    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 becomes usable only while both Button3 and Button5 are enabled.
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo errorhandlerX
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strSQL As String
        Dim ComandoSQL As OleDbCommand
        Dim dr As OleDbDataReader
        Dim tempid As String
        tempid = ComboBox5.Text
        ' OleDb binds "?" by position, so the parameter name given below has no effect on
        ' matching.
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=?"
        ComandoSQL = New OleDbCommand(strSQL, objConnection)
        ComandoSQL.Parameters.AddWithValue("@CodInterno", tempid)
        dr = ComandoSQL.ExecuteReader
        ' The result of Read is not checked. If no row matches the code, dr(1) raises an error and
        ' control goes to the handler.
        dr.Read()

        ' Columns 1 and 5 fill TextBox11 and TextBox12, which inserisciriga later copies into
        ' cells 3 and 4.
        TextBox11.Text = dr(1).ToString
        TextBox12.Text = dr(5).ToString
        dr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errorhandlerX:
        If Err.Number Then
            ' The reader and connection are closed here too, so a failed lookup does not leave
            ' them open.
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If
    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation message is shown after emettifattura returns.
        emettifattura()
        MsgBox("DDT modificato")

    End Sub
End Class
