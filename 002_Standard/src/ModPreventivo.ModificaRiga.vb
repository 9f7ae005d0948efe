' Edits the selected row of the document grid and keeps the VAT and total grids in step with it,
' and looks up a description for a chosen VAT code. modificariga first takes the row's old amounts
' out of the matching DataGridView2 row and the DataGridView3 totals, then calls controlloartiva,
' then rewrites the row from the edit controls and recomputes its amounts. Any runtime error jumps
' to errorh, which shows a message and appends a line to Error.log. The ComboBox6 handler shares
' objConnection, opening it if closed and always closing it afterwards.
Imports System.Data.OleDb
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    Private Sub modificariga()
        On Error GoTo errorh

        Dim vecchia As String
        vecchia = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

        Dim INDICE As Integer = 0

        Dim CONTATORIVA As Integer

        ' The old rate in cell 6 picks one of four DataGridView2 rows; if it matches none of FIVA1
        ' to FIVA4, INDICE keeps its initial 0 and row 0 is adjusted.
        If vecchia = CStr(FIVA1) Then
            INDICE = 0
            CONTATORIVA = FIVA1
        ElseIf vecchia = CStr(FIVA2) Then
            INDICE = 1
            CONTATORIVA = FIVA2
        ElseIf vecchia = CStr(FIVA3) Then
            INDICE = 2
            CONTATORIVA = FIVA3
        ElseIf vecchia = CStr(FIVA4) Then
            INDICE = 3
            CONTATORIVA = FIVA4
        End If

        ' These subtractions read cells 5, 7 and 8 before the row is overwritten below, so they
        ' must run first or the new values would be removed instead of the old ones.
        DataGridView2.Rows(INDICE).Cells(0).Value = Math.Round(DataGridView2.Rows(INDICE).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(INDICE).Cells(2).Value = Math.Round(DataGridView2.Rows(INDICE).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(INDICE).Cells(3).Value = Math.Round(DataGridView2.Rows(INDICE).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        Call controlloartiva()


        Dim ITE As Double

        Dim stringa1
        ' One comma in TextBox12 means decimals were typed, so no suffix is added; otherwise ",00"
        ' is appended, e.g. "12" becomes "12,00" while "12,5" stays "12,5".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            stringa1 = ""
        Else
            stringa1 = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        ITE = 0
        ' If parsing fails TryParse sets ITE to 0, so cells 4 and 9 become "0,00" rather than
        ' raising an error.
        Double.TryParse(TextBox12.Text, ITE)
        '(formattazione num. euro con due numeri decimali)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(ITE, 2, MidpointRounding.AwayFromZero).ToString & stringa1
        ' Cell 9 keeps the same value to three decimals and is the unit value the amount formulas
        ' below read.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(ITE, 3, MidpointRounding.AwayFromZero).ToString & stringa1

        ' A zero rate stores 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            stringa1 = ""
        Else
            stringa1 = ",00"
        End If
        ' CDbl throws on non-numeric text, which sends control straight to errorh with the row
        ' only partly rewritten.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * CDbl(TextBox14.Text)) & stringa1
        ' Late-bound multiplication converts both cell values to numbers, so cell 5 is cell 1
        ' times cell 4.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        Dim imp As Double

        imp = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        'iva
        If CDbl(TextBox14.Text) <> 0 Then
            Dim iva As Double
            Dim itel As Double
            Dim impl As Double
            Dim qt As Double
            Dim AA As Integer
            'AA preformata di riga curr!
            AA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            iva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            impl = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            itel = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            Dim cuz As Double
            cuz = Math.Round(iva * itel - impl, 2, MidpointRounding.AwayFromZero)
            qt = Math.Round(cuz * AA / 100, 2, MidpointRounding.AwayFromZero)
            Dim importoIva As Object
            ' With qty 2, unit value 10, cell 7 at 4 and rate 22, the second branch gives (10 +
            ' (10 - 4/2) * 0.22) * 2 - 4 = 19.52; a zero quantity takes the first form to avoid
            ' dividing by itel.
            importoIva = Math.Round(If(itel = 0, (iva * itel + (iva * itel - impl) * AA / 100) - impl, ((iva) + (iva - (impl / itel)) * AA / 100) * itel - impl), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = importoIva
        Else
            ITE = 0
            Double.TryParse(TextBox12.Text, ITE)
            ITE = Math.Round(ITE, 3, MidpointRounding.AwayFromZero)

            ' The per-unit value plus rate is rounded before multiplying by quantity, e.g. 10 at
            ' 22% with qty 2 gives round(12.2) * 2 = 24.4.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(ITE + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

' Normal completion also falls through to this label; Err.Number is then 0 and nothing is shown or
' logged.
errorh:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path1 As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path1, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' The connection is closed in the Finally block whether or not this handler opened it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ValoredaCercare2 As String
        ValoredaCercare2 = ComboBox6.Text

        Dim chi3
        chi3 = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        Dim objCommand3 As New OleDbCommand(chi3, objConnection)
        ' OleDb fills "?" placeholders by position, so only the order of added parameters matters,
        ' not the name.
        objCommand3.Parameters.AddWithValue("@ARTIVA", ValoredaCercare2)
        Dim objDataReader3 As OleDbDataReader
        objDataReader3 = objCommand3.ExecuteReader()
        Try
            ' Only the first matching row is read; with no match TextBox13 keeps its previous
            ' text.
            If objDataReader3.Read() Then TextBox13.Text = objDataReader3.Item(0).ToString
        Finally
            objDataReader3.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub
End Class
