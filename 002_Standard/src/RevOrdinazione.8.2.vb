' Part of an order-review form. It pads the amounts shown in three grids to two decimal places
' after a comma, and it loads the customer reference of the order chosen by number and year from
' an OleDb database into text boxes. It also enables buttons and shows or hides the heading radio
' buttons as fields change, strips VAT from a price, and clamps a day value to the selected month.
' riempicampicliente opens the shared objConnection when it is closed, runs two queries in
' sequence (order ID, then customer row keyed on that ID), and closes the connection on both the
' success and the error path.
Imports System.Data.OleDb
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For row riga, pads the DataGridView1 cells 4, 5, 7 and 8, then fixed cells of DataGridView2
    ''' and DataGridView3, using one rule. With exactly one comma, a single trailing digit gets "0"
    ''' and a trailing comma gets "00". Any other number of commas gets ",00" appended. Examples:
    ''' "12,5" becomes "12,50", "12," becomes "12,00", "12" becomes "12,00", and "12,345" stays as
    ''' it is.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim differenza As Object = ""
        Dim a As String

        a = DataGridView1.Rows(riga).Cells(4).Value
        If UBound(Split(a, ",")) = 1 Then
            If a.LastIndexOf(",") = a.Length - 2 Then
                differenza = "0"
            ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                differenza = "00"
            Else
                differenza = ""
            End If
        Else
            differenza = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = a & differenza

        a = DataGridView1.Rows(riga).Cells(5).Value
        differenza = ""
        If UBound(Split(a, ",")) = 1 Then
            If a.LastIndexOf(",") = a.Length - 2 Then
                differenza = "0"
            ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                differenza = "00"
            Else
                differenza = ""
            End If
        Else
            differenza = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = a & differenza

        a = DataGridView1.Rows(riga).Cells(7).Value
        differenza = ""
        If UBound(Split(a, ",")) = 1 Then
            If a.LastIndexOf(",") = a.Length - 2 Then
                differenza = "0"
            ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                differenza = "00"
            Else
                differenza = ""
            End If
        Else
            differenza = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = a & differenza

        a = DataGridView1.Rows(riga).Cells(8).Value
        differenza = ""
        If UBound(Split(a, ",")) = 1 Then
            If a.LastIndexOf(",") = a.Length - 2 Then
                differenza = "0"
            ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                differenza = "00"
            Else
                differenza = ""
            End If
        Else
            differenza = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = a & differenza

        'CONTROLLO TOTALI

        Dim df As String = ""
        Dim ridf As Integer
        Dim cidf As Integer
        ' Walks rows 0 to 3 and columns 0, 2 and 3 of DataGridView2, skipping column 1, so that
        ' grid must hold at least four rows and four columns.
        For ridf = 0 To 3
            For cidf = 0 To 3
                If cidf <> 1 Then
                    df = DataGridView2.Rows(ridf).Cells(cidf).Value
                    differenza = ""

                    If UBound(Split(df, ",")) = 1 Then
                        If df.LastIndexOf(",") = df.Length - 2 Then
                            differenza = "0"
                        ElseIf df.LastIndexOf(",") = df.Length - 1 Then
                            differenza = "00"
                        Else
                            differenza = ""
                        End If
                    Else
                        differenza = ",00"
                    End If

                    DataGridView2.Rows(ridf).Cells(cidf).Value = df & differenza
                End If
            Next
        Next

        df = ""
        ' Only the first row of DataGridView3 is padded, columns 0 and 1.
        For cidf = 0 To 1
            df = DataGridView3.Rows(0).Cells(cidf).Value
            differenza = ""
            If UBound(Split(df, ",")) = 1 Then
                If df.LastIndexOf(",") = df.Length - 2 Then
                    differenza = "0"
                ElseIf df.LastIndexOf(",") = df.Length - 1 Then
                    differenza = "00"
                Else
                    differenza = ""
                End If
            Else
                differenza = ",00"
            End If

            DataGridView3.Rows(0).Cells(cidf).Value = df & differenza
        Next
    End Sub
    Private Sub riempicampicliente()
        ' Any failure below, such as a non-numeric combo text or no matching row, jumps to errore.
        ' There it shows a message, appends a line to Error.log and still closes the reader and
        ' connection.
        On Error GoTo errore
        Dim myReader As OleDbDataReader = Nothing
        Dim comando As OleDbCommand
        Dim sql1 As String
        Dim a As Integer
        Dim objCommand As OleDbCommand
        'RIFERIMENTO CLIENTE
        objCommand = New OleDbCommand()

        'controllo per trovare ID
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand.Connection = objConnection
        sql1 = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        comando = New OleDbCommand(sql1, objConnection)
        ' The two parameters are positional, so Numero must be added before Anno to match the
        ' order of the placeholders.
        comando.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comando.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        myReader = comando.ExecuteReader
        ' The result of Read is not tested: when no order matches, reading column 0 raises an
        ' error and control moves to the handler.
        myReader.Read()
        a = myReader(0) : myReader.Close()
        'controllo per trovare riferimento cliente
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' a is an Integer, so the text joined into this query is always a plain number.
        sql1 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & a & ""
        comando = New OleDbCommand(sql1, objConnection)
        myReader = comando.ExecuteReader
        myReader.Read()
        ' The reader columns are not read in query order. For example, column 6 (Città) goes to
        ' TextBox3 and column 3 (Via) goes to TextBox4, so any change to the SELECT list must keep
        ' these indexes in step.
        TextBox20.Text = myReader(0).ToString
        TextBox19.Text = myReader(1).ToString
        TextBox21.Text = myReader(2).ToString
        TextBox3.Text = myReader(6).ToString
        TextBox4.Text = myReader(3).ToString
        TextBox5.Text = myReader(4).ToString
        TextBox7.Text = myReader(5).ToString
        TextBox18.Text = myReader(9).ToString
        TextBox8.Text = myReader(7).ToString
        TextBox9.Text = myReader(8).ToString
        TextBox22.Text = myReader(10).ToString
        ' Filling TextBox20 and TextBox19 above already ran controlloradiobutton, which may have
        ' set a radio button. This assignment comes afterwards, so the stored Intestazione wins:
        ' "R" selects RadioButton1 and anything else selects RadioButton2.
        If myReader(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        myReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' The success path also falls through to this label, but with Err.Number at 0 only the cleanup
' lines below run.
errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Scrive l'errore nel file Error.Log
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Cleanup shared by both paths, so neither the reader nor the connection is left open
        ' after an error.
        If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        ' After reloading customer data, Button6 is enabled only when the grid has rows and
        ' ComboBox4 has text.
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub controlloradiobutton()
        ' There are three cases. When all three name fields are filled, the heading choice is
        ' shown. When TextBox20 is filled but either of the others is empty, the choice is hidden
        ' and RadioButton1 is forced. When TextBox20 is empty, the choice is hidden and
        ' RadioButton2 is forced.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Does nothing unless both the price and the rate are numeric.
        If Not IsNumeric(TextBox12.Text) Or Not IsNumeric(ComboBox3.Text) Then Exit Sub
        Dim prezzo As Double = CDbl(TextBox12.Text)
        Dim iva As String = ComboBox3.Text
        Dim nuovoprezzo As Double
        Dim aliquota As Integer = CInt(ComboBox3.Text)
        ' VB "/" is floating-point division. Example: a price of 10 at rate 22 gives 10 / 1.22 =
        ' 8.19672…, which is shown as 8.197 after rounding to three places away from zero.
        nuovoprezzo = prezzo / (1 + aliquota / 100)
        TextBox12.Text = Math.Round(nuovoprezzo, 3, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If IsNumeric(TextBox1.Text) AndAlso IsNumeric(ComboBox9.Text) Then
        ' Days are capped at 30 for months 4, 6, 9 and 11, at 29 for month 2 and at 31 otherwise.
        ' The string-to-number comparisons rely on implicit conversion, which the IsNumeric checks
        ' above make possible. Example: month 2 with day "31" becomes "29".
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            If TextBox1.Text > 30 Then
                TextBox1.Text = "30"
            End If
        ElseIf TextBox1.Text <> "" Then
            If ComboBox9.Text = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If TextBox1.Text > 31 Then
                    TextBox1.Text = "31"
                End If
            End If
        End If
        End If
        ' Setting TextBox1.Text while clamping raises this handler again. A clamped day therefore
        ' runs MODrighe and MODrighe2 in the nested call and once more here when the outer call
        ' resumes.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) = True Then
            MODrighe()
            MODrighe2()
        End If
    End Sub

End Class
