' Edits the invoice row selected in DataGridView1 from the form's editing controls, keeping the
' per-rate totals in DataGridView2 and the grand totals in DataGridView3 in step. modificariga
' first takes the row's old amounts out of those totals, then rewrites the row's cells and
' recomputes its amount and its total with tax. Cells of a row hold quantity (1), price (4),
' amount (5), rate (6), deduction (7), total (8) and price to three decimals (9). A separate
' handler fills TextBox13 from the ARTIVA table when ComboBox6 changes, sharing objConnection and
' closing it afterwards.
Imports System
Imports System.Data
Imports System.Math
Imports System.Drawing.Printing
Imports System.Web
Imports System.IO
Imports System.IO.Directory
Imports MySql.Data.MySqlClient
Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its text is written into cell 2 of the edited row.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Needs a current row in DataGridView1. Returns True only when the end is reached without
    ''' error.
    ''' </summary>
    Private Function modificariga() As Boolean 'sostituibile
        On Error GoTo ErrorHandler

        Dim IMPTOTQTA4, IMPTOTQTA As Double : IMPTOTQTA4 = 0 : IMPTOTQTA = 0
        Dim VALIVA As Integer : VALIVA = 0
        Dim CONTENUTOVUOTO
        Dim IMPTOTQTA2, IMPTOTQTA3, IMPTOTQTA4INT As Double : IMPTOTQTA2 = 0 : IMPTOTQTA3 = 0 : IMPTOTQTA4INT = 0
        Dim IMPIVAQTA4 As Integer : IMPIVAQTA4 = 0
        Dim codiva As String
        Dim IMPTOTRIGA
        Dim COTRI As Integer

        ' The row's rate is matched against FIVA1 to FIVA4 to pick DataGridView2 row 0 to 3. When
        ' none matches, COTRI stays 0, so row 0 is adjusted.
        codiva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        If codiva = CStr(FIVA1) Then
            COTRI = 0
            VALIVA = FIVA1
        ElseIf codiva = CStr(FIVA2) Then
            COTRI = 1
            VALIVA = FIVA2
        ElseIf codiva = CStr(FIVA3) Then
            COTRI = 2
            VALIVA = FIVA3
        ElseIf codiva = CStr(FIVA4) Then
            COTRI = 3
            VALIVA = FIVA4
        End If

        ' The deduction and the quantity are converted before any total or cell is changed, so
        ' non-numeric text jumps to ErrorHandler with the row and totals left as they were.
        Dim ritenutariga As Double : ritenutariga = 1 * TextBox14.Text
        Dim qtariga As Double : qtariga = 1 * TextBox10.Text

        ' These subtractions read the row's old cells 5, 7 and 8, so they must run before the
        ' cells are overwritten below.
        DataGridView2.Rows(COTRI).Cells(0).Value = Math.Round(DataGridView2.Rows(COTRI).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(COTRI).Cells(2).Value = Math.Round(DataGridView2.Rows(COTRI).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(COTRI).Cells(3).Value = Math.Round(DataGridView2.Rows(COTRI).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()

        ' A price typed with exactly one comma is left as it is; otherwise ",00" is appended, so
        ' "12" is shown as "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then CONTENUTOVUOTO = "" Else CONTENUTOVUOTO = ",00"

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        ' TryParse leaves prezzoriga at 0 on bad text instead of raising an error.
        Dim prezzoriga As Double : Double.TryParse(TextBox12.Text, prezzoriga)

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(prezzoriga, 2, MidpointRounding.AwayFromZero).ToString & CONTENUTOVUOTO
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(prezzoriga, 3, MidpointRounding.AwayFromZero).ToString & CONTENUTOVUOTO
        ' Rate "0" stores 0, sets the ARTIVA flag to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then CONTENUTOVUOTO = "" Else CONTENUTOVUOTO = ",00"
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & CONTENUTOVUOTO

        ' Amount is quantity times the price cell, for example 2 × 12 = 24.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)

        Dim IMPTOT As Double : IMPTOT = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Only a deduction of exactly 0 takes the no-deduction branch.
        If CDbl(TextBox14.Text) <> 0 Then
            IMPTOTQTA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            IMPTOTQTA2 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value 'è la ritenuta tnt
            IMPTOTQTA3 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value 'è la qta
            IMPIVAQTA4 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            ' Tax is charged on the price less the per-unit deduction. With price 10, quantity 2,
            ' deduction 5 and rate 22: IMPTOTQTA4 = 15, IMPTOTQTA4INT = 3.3, and IMPTOTRIGA = (10
            ' + (10 − 2.5) × 0.22) × 2 − 5 = 18.3.
            IMPTOTQTA4 = Math.Round(IMPTOTQTA * IMPTOTQTA3 - IMPTOTQTA2, 2, MidpointRounding.AwayFromZero)
            IMPTOTQTA4INT = (Math.Round(IMPTOTQTA4 * IMPIVAQTA4 / 100, 2, MidpointRounding.AwayFromZero))
            IMPTOTRIGA = Math.Round((IMPTOTQTA + (IMPTOTQTA - IMPTOTQTA2 / IMPTOTQTA3) * IMPIVAQTA4 / 100) * IMPTOTQTA3 - IMPTOTQTA2, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = IMPTOTRIGA
        Else
            Double.TryParse(TextBox12.Text, prezzoriga)
            prezzoriga = Math.Round(prezzoriga, 3, MidpointRounding.AwayFromZero)
            ' Without a deduction, the unit price plus tax is rounded and then multiplied by
            ' quantity. With price 10, rate 22 and quantity 2, this gives 12.2 × 2 = 24.4.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((prezzoriga + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
        modificariga = True
' Normal flow also falls through to this label. Err.Number is then 0, so nothing is shown or
' logged. After an error the result stays False.
ErrorHandler:  ' Error-handling routine.
        ' Shows the error number and appends a line stamped with day/month/year and hour:minute to
        ' Error.log beside the executable.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileathMe As String = (Application.StartupPath & "\Error.log")
            File.AppendAllText(fileathMe, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Function

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged

        ' Opens the shared connection only if it is closed; the Finally block below closes it
        ' again.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim segno As String = ComboBox6.Text
        ' The selected text is passed as a parameter rather than being joined into the SQL.
        Dim xSQLRS = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@segno"
        Dim acmdCAR As New MySqlCommand(xSQLRS, objConnection)
        acmdCAR.Parameters.AddWithValue("@segno", segno)
        Dim aRSarti As MySqlDataReader = Nothing
        Try
            aRSarti = acmdCAR.ExecuteReader
            ' Only the first row is read. If there is none, Read returns False and Item(0) throws;
            ' Finally still closes the reader and connection before the exception leaves the
            ' handler.
            aRSarti.Read()
            TextBox13.Text = aRSarti.Item(0).ToString
        Finally
            If aRSarti IsNot Nothing Then aRSarti.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try

    End Sub


End Class
