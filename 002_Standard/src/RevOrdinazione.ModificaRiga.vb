' Edits the selected order line. Its old amounts come off the per-VAT totals in DataGridView2 and
' the overall totals in DataGridView3, then the row is rewritten from the form's input controls.
' The row's taxed total in cell 8 is recomputed with one of two formulas, chosen by whether a
' discount was typed. Any runtime error jumps to L0, where a message is shown and a line is
' appended to Error.log. A separate handler fills TextBox13 from the ARTIVA table when ComboBox6
' changes.
Imports System.IO
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form


    Private Function modificariga() As Boolean
        On Error GoTo L0

        Dim posizione As Integer = 0

        'aggiorna DGV2
        Dim Valore As String

        ' Cell 6 still holds the row's VAT rate from before the edit, and it picks which
        ' DataGridView2 row to adjust. If it matches none of FIVA1 to FIVA4, posizione stays 0 and
        ' iva stays 0.
        Valore = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        Dim iva As Integer

        If Valore = CStr(FIVA1) Then
            posizione = 0
            iva = FIVA1
        ElseIf Valore = CStr(FIVA2) Then
            posizione = 1
            iva = FIVA2
        ElseIf Valore = CStr(FIVA3) Then
            posizione = 2
            iva = FIVA3
        ElseIf Valore = CStr(FIVA4) Then
            posizione = 3
            iva = FIVA4
        End If


        ' A non-numeric TextBox14 raises an error here, before any grid is touched, so the
        ' function returns its default False.
        Dim sconto As Double = CDbl(TextBox14.Text)
        ' Set before the grid updates, so an error after this point is still reported but the
        ' function returns True.
        modificariga = True
        ' Cells 5, 7 and 8 are read before this method overwrites them further down, so these
        ' subtractions remove the row's old quantity total, discount and taxed total.
        DataGridView2.Rows(posizione).Cells(0).Value = Math.Round(DataGridView2.Rows(posizione).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(posizione).Cells(2).Value = Math.Round(DataGridView2.Rows(posizione).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(posizione).Cells(3).Value = Math.Round(DataGridView2.Rows(posizione).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()

        Dim valorestringa
        ' Exactly one comma in the typed text means it already has a decimal part and gets no
        ' suffix; with no comma, as in "12", the stored value gets ",00" appended.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            valorestringa = ""
        Else
            valorestringa = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        Dim denominatore As Double
        ' If the text does not parse, TryParse leaves denominatore at 0. Cell 4 keeps 2 decimals
        ' and cell 9 keeps 3; cell 9 feeds both cell 8 formulas.
        Double.TryParse(TextBox12.Text, denominatore)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(denominatore, 2, MidpointRounding.AwayFromZero).ToString & valorestringa
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(denominatore, 3, MidpointRounding.AwayFromZero).ToString & valorestringa


        ' A VAT of "0" stores a numeric 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            valorestringa = ""
        Else
            valorestringa = ",00"
        End If
        ' Multiplying by 1 converts the text to a number before the suffix is added, so "5" is
        ' stored as "5,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & valorestringa


        ' Quantity times unit price, with both cells converted from their stored text.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        'totale da pagare

        Dim Veddi5 As Double
        Veddi5 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value


        ' Any discount other than 0, one below 1 such as "0,50" as well, takes this branch.
        If sconto <> 0 Then
            'imponibile

            Dim VeddiPrezzo As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            Dim VeddiScontoNormale As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            Dim VeddiQuantita As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            Dim VeddiIva As Integer = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value

            Dim Vprezzoscontatounitario As Double = Math.Round(VeddiPrezzo * VeddiQuantita - VeddiScontoNormale, 2, MidpointRounding.AwayFromZero)

            Dim VvalorescontonormaleConIva As Double = Math.Round(Vprezzoscontatounitario * VeddiIva / 100, 2, MidpointRounding.AwayFromZero)
            ' Example with price 100, quantity 2, discount 10 and VAT 22: 200 + (200 - 10) × 0.22 -
            ' 10 = 231.8. It does not divide by the quantity, so a quantity of 0 gives a finite value.
            Dim Vimportoscontatoivato = Math.Round(VeddiPrezzo * VeddiQuantita + (VeddiPrezzo * VeddiQuantita - VeddiScontoNormale) * VeddiIva / 100 - VeddiScontoNormale, 2, MidpointRounding.AwayFromZero)


            ' Cell 8 becomes the VAT-inclusive amount for the discounted branch.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Vimportoscontatoivato
        Else

            Dim valornumericotrasformato As Double
            Double.TryParse(TextBox12.Text, valornumericotrasformato)

            valornumericotrasformato = Math.Round(valornumericotrasformato, 3, MidpointRounding.AwayFromZero)


            ' With no discount, cell 7 holds 0, so this is (price + VAT on the 3-decimal price),
            ' rounded and then multiplied by the quantity. For example, price 10, VAT 22 and
            ' quantity 3 give 12.2 × 3 = 36.6.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(valornumericotrasformato + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If


L0:
        ' Execution falls through to L0 on success as well, so the handler acts only when
        ' Err.Number is set.
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Filename = Application.StartupPath & "\Error.log"

            ' AppendAllText creates Error.log in the startup folder if it is missing. The time is
            ' written without zero padding.
            File.AppendAllText(Filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Function

    ''' <summary>
    ''' Fills TextBox13 with CONTENUTO for the ARTIVA code selected in ComboBox6. If no row matches,
    ''' TextBox13 is left unchanged.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strFind As String = ComboBox6.Text
        Dim strSql = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"

        Dim sqlCmd As New OleDb.OleDbCommand(strSql, objConnection)
        ' OleDb binds parameters by position to the "?" markers, so the name "@ARTIVA" has no
        ' effect on matching.
        sqlCmd.Parameters.AddWithValue("@ARTIVA", strFind)
        Dim sqlDataReader As OleDb.OleDbDataReader = Nothing

        Try
            sqlDataReader = sqlCmd.ExecuteReader()
            If sqlDataReader.Read() Then Me.TextBox13.Text = sqlDataReader(0).ToString
        Finally
            If sqlDataReader IsNot Nothing Then sqlDataReader.Close()
            ' The Finally block closes the shared connection even if it was already open before
            ' this handler ran.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try

    End Sub

End Class
