' Copies the values edited in the form's controls back into the selected row of DataGridView1 and
' recomputes that row's amounts. The routine writes the text cells, sets the VAT rate cell, stores
' quantity times unit price as the gross amount, and fills the final total with one of two
' formulas, chosen by whether a discount was entered. Numbers are kept as comma-decimal text, so
' whole values get ",00" appended before they are stored. A runtime error is shown to the user and
' appended to Error.log in the application folder.
Imports System.data.oledb
Imports MySql.Data.MySqlClient
Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs a current row in DataGridView1; if there is none, CurrentRow is Nothing and control
    ''' jumps to errHandler. Numeric cells hold text that is later multiplied through late binding,
    ''' so it must convert under the current culture.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo errHandler
        Dim CALCOLOSCONTO, PREZZOENTRODATAUNITARIO, SCONTOUNITARIO, APPO1, APPO3 As Double
        Dim APPO2 As Object, APPO4 As Double
        Dim ALIQUOTA As Integer
        Dim TIPOIVA As String

        Dim appo As Object
        ' Exactly one comma is taken as typed decimals; otherwise ",00" is appended, so "12" is
        ' stored as "12,00" and "12,5" stays as it is. A text with two commas also gets ",00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            appo = ""
        Else
            appo = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = TextBox12.Text & appo

        ' Exempt rows store a rate of 0, set ARTIVA to 1 and lock ComboBox6.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        ' Any rate text other than these four leaves cell 6 with its previous value.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then



            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text

        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            appo = ""
        Else
            appo = ",00"
        End If
        ' The discount is parsed, turned back into text and padded in the same way; a non-numeric
        ' entry raises an error here.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * CDbl(TextBox14.Text) & appo

        ' Gross amount is quantity times unit price, e.g. 3 × "10,00" gives 30.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        CALCOLOSCONTO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' The whole value is tested, so only a discount of zero takes the Else branch.
        If CDbl(TextBox14.Text) <> 0 Then
            PREZZOENTRODATAUNITARIO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            SCONTOUNITARIO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            APPO1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value

            'appo1 quantita        cells(7) è totale sconto unitario
            TIPOIVA = ComboBox3.Text
            ' Rate text outside these cases leaves ALIQUOTA at 0, so this branch adds no VAT.
            Select Case TIPOIVA
                Case "Esente"
                    ALIQUOTA = 0

                Case "4"
                    ALIQUOTA = 4

                Case "10"
                    ALIQUOTA = 10

                Case "20"
                    ALIQUOTA = 20

            End Select



            APPO4 = Math.Round(PREZZOENTRODATAUNITARIO * APPO1 - SCONTOUNITARIO, 2, MidpointRounding.AwayFromZero)
            APPO3 = Math.Round(APPO4 * ALIQUOTA / 100, 2, MidpointRounding.AwayFromZero)
            ' Spreads the row discount over the units and applies VAT to the discounted unit
            ' price. With price 10, quantity 2, discount 4 and rate 20, the result is (10 + (10 -
            ' 2) * 0.2) * 2 - 4 = 19.2. It is written without dividing by the quantity, so a
            ' quantity of 0 is allowed.
            APPO2 = Math.Round(PREZZOENTRODATAUNITARIO * APPO1 + (PREZZOENTRODATAUNITARIO * APPO1 - SCONTOUNITARIO) * ALIQUOTA / 100 - SCONTOUNITARIO, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = APPO2
        Else
            ' With no discount, the unit price with VAT is rounded to two decimals before it is
            ' multiplied by the quantity: price 10, rate 20 and quantity 3 give 12 × 3 = 36. This
            ' branch reads the rate from cell 6, not from ComboBox3.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
        End If
        ' Reached only when no jump to errHandler took place, so Err.Number is normally 0 here and
        ' the sub simply exits.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ABC = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(ABC, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
' Shows the error number and appends a line with the date, the number, Err.Erl and the description
' to Error.log; AppendAllText creates the file if it is missing.
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ABC = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(ABC, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
