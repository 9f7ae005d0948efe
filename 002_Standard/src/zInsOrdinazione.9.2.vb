' Edits one line of an order and keeps two summary grids in step with it. DataGridView1 holds the
' order lines, DataGridView2 holds per-VAT-rate totals in rows 0 to 3, and DataGridView3 holds the
' overall discount and total in row 0. modificariga first takes the selected line's old amounts
' out of the summaries, then rewrites the line from the input controls and recomputes its totals.
' Picking a VAT code in ComboBox6 loads its stored content from the shared MySQL connection.
' Clicking an empty order grid explains how lines are added.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Web.Mail


Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

#Region "Form"


    ''' <summary>
    ''' Rewrites the selected DataGridView1 row from the edit controls. Cells used: 1 quantity, 4
    ''' price, 5 quantity times price, 6 VAT rate, 7 discount, 8 line total, 9 price to three
    ''' decimals.
    ''' </summary>
    Private Sub modificariga()
        Dim NumeroIVA As String
        Dim IVA As Integer
        Dim iva_x As Integer

        ' Any runtime error jumps to Err_, skipping the rest of the edit, so the row and summaries
        ' can be left partly updated.
        On Error GoTo Err_

        iva_x = 0
        ' Maps the row's VAT rate to one of the four configured rates in Principale to pick the
        ' DataGridView2 row. If none match, iva_x stays 0 and the first rate's row is used.
        NumeroIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        If NumeroIVA = Principale.IVA1.Text Then
            iva_x = 0
            IVA = Principale.IVA1.Text
        ElseIf NumeroIVA = Principale.IVA2.Text Then
            iva_x = 1
            IVA = Principale.IVA2.Text
        ElseIf NumeroIVA = Principale.IVA3.Text Then
            iva_x = 2
            IVA = Principale.IVA3.Text
        ElseIf NumeroIVA = Principale.IVA4.Text Then
            iva_x = 3
            IVA = Principale.IVA4.Text
        End If

        ' Removes the old line amounts from its VAT row before the cells are overwritten. This
        ' only works if the row still holds its old values at this point, so it must run first.
        DataGridView2.Rows(iva_x).Cells(0).Value = Math.Round(DataGridView2.Rows(iva_x).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(iva_x).Cells(2).Value = Math.Round(DataGridView2.Rows(iva_x).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(iva_x).Cells(3).Value = Math.Round(DataGridView2.Rows(iva_x).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()

        Dim _virgola As Object
        Dim _PrezzoTemp As Double


        ' A price typed with exactly one comma is kept as is. Otherwise ",00" is appended, so "12"
        ' is stored as "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            _virgola = ""
        Else
            _virgola = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        Double.TryParse(TextBox12.Text, _PrezzoTemp)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(_PrezzoTemp, 2, MidpointRounding.AwayFromZero).ToString & _virgola
        ' Cell 9 keeps three decimals while cell 4 keeps two, so the same input can differ
        ' slightly between them.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(_PrezzoTemp, 3, MidpointRounding.AwayFromZero).ToString & _virgola

        ' A rate of "0" marks the line as VAT-exempt through ARTIVA and disables the
        ' exemption-code picker.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            _virgola = ""
        Else
            _virgola = ",00"
        End If

        ' Multiplying by 1 turns the discount text into a number before the suffix is added, so
        ' "5" becomes "5,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & _virgola

        Dim sconto As Double
        Dim prezzo As Double
        Dim quantità As Double
        Dim scontotot As Double
        Dim IVAd As Double
        Dim TOT_IVA As Integer
        Dim tot As Object
        ' The gross amount is quantity times the two-decimal price, without VAT or discount.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim prezzotot As Double
        prezzotot = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            prezzo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            scontotot = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            quantità = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            TOT_IVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value

            sconto = Math.Round(prezzo * quantità - scontotot, 2, MidpointRounding.AwayFromZero)

            IVAd = Math.Round((sconto * TOT_IVA) / 100, 2, MidpointRounding.AwayFromZero)
            ' VAT applies to the price after the per-unit share of the discount. For example,
            ' price 10, quantity 2, discount 4 and VAT 22 give (10 + (10 − 2) × 0.22) × 2 − 4 =
            ' 19.52.
            tot = (Math.Round((prezzo + (prezzo - (scontotot / quantità)) * TOT_IVA / 100) * quantità - scontotot, 2, MidpointRounding.AwayFromZero))

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = tot
        Else

            Double.TryParse(TextBox12.Text, _PrezzoTemp)
            _PrezzoTemp = Math.Round((_PrezzoTemp), 3, MidpointRounding.AwayFromZero)
            _PrezzoTemp = (_PrezzoTemp).ToString
            ' With no discount, the line total is price plus VAT, rounded, times quantity. For
            ' example, 10 at 22% with quantity 2 gives 12.20 × 2 = 24.40.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((_PrezzoTemp + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

' Normal flow also reaches this label, but Err.Number is 0 then, so nothing is shown or logged.
Err_:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the application folder with the date, time, error
            ' number, Erl line and description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If

    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged

        ' Opens the shared connection only when needed, and closes it again at the end.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim selCommand As MySqlCommand
        Dim rd As MySqlDataReader
        Dim nome As String = ComboBox6.Text
        Dim search As String = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@nome"

        selCommand = New MySqlCommand(search, objConnection)
        ' The selected code is passed as a query parameter instead of being joined into the SQL
        ' text.
        selCommand.Parameters.AddWithValue("@nome", nome)
        rd = selCommand.ExecuteReader
        rd.Read()

        ' Only the first column of the first returned row is shown.
        TextBox13.Text = rd(0).ToString()


        rd.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
    End Sub
#End Region


    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        ' Clicking an empty grid only shows a hint, because lines are added through the fields
        ' below and the "inserisci riga" button.
        If DataGridView1.RowCount = 0 Then

            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If
    End Sub
End Class
