Imports System.Data.OleDb
Imports System.Object
Imports System
Imports Microsoft
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO

Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo ErrorHandler
        Dim IVAx As Int32
        Dim ordinex As Int32
        Dim ivay As String
        Dim monetian As Int32

        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & _
                      "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = MsgBoxResult.Yes Then
                ordinex = 0
                ivay = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                ' ivay is text and each Case compares it with an integer rate, so a cell holding
                ' "22" matches a rate of 22. A rate matching none of the four leaves ordinex at 0,
                ' so the first summary row is adjusted.
                Select Case (ivay)
                    Case FIVA1
                        ordinex = 0
                        IVAx = FIVA1
                    Case FIVA2
                        ordinex = 1
                        IVAx = FIVA2
                    Case FIVA3
                        ordinex = 2
                        IVAx = FIVA3
                    Case FIVA4
                        ordinex = 3
                        IVAx = FIVA4
                End Select
                ' These subtractions read cells of the current row, so they must run before
                ' RemoveAt below. Cell 5 comes off column 0 of the rate row, cell 7 off column 2
                ' and the document taxable total, and cell 8 off column 3 and the document tax
                ' total.
                DataGridView2.Rows(ordinex).Cells(0).Value = Math.Round((DataGridView2.Rows(ordinex).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero) 'applicazione arrotondamento su MidpointRounding.AwayFromZero
                DataGridView2.Rows(ordinex).Cells(2).Value = Math.Round((DataGridView2.Rows(ordinex).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) 'applicazione arrotondamento su MidpointRounding.AwayFromZero
                DataGridView2.Rows(ordinex).Cells(3).Value = Math.Round((DataGridView2.Rows(ordinex).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero) 'applicazione arrotondamento su MidpointRounding.AwayFromZero
                DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) 'totale documento - imponibile
                DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero) 'totale documento - imposta
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last line is gone, every total is reset to "0,00" instead of keeping
                ' the subtracted results. Issuing is disabled because there is nothing left to
                ' issue.
                If DataGridView1.Rows.Count = 0 Then
                    monetian = 0
                    ' DataGridView2 must hold at least four rows, one per rate from FIVA1 to FIVA4
                    ' in that order.
                    Do Until monetian = 4
                        DataGridView2.Rows(monetian).Cells(0).Value = "0,00"
                        DataGridView2.Rows(monetian).Cells(2).Value = "0,00"
                        DataGridView2.Rows(monetian).Cells(3).Value = "0,00"
                        monetian = monetian + 1
                    Loop
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            Button2.Visible = False
        End If
        ' This runs on every mouse button, so a left click also refreshes the zero-rate controls.
        Call controlloartiva()

        ' Decimal formatting is applied only while lines remain, because the empty case already
        ' wrote "0,00".
        If DataGridView1.Rows.Count > 0 Then
            Call sistemadecimaliMOD()
        End If
        ' Leaving here keeps the normal path from falling into the error handler.
        Exit Sub
ErrorHandler:
        'on error contiene tutti gli errori
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFile As String = (System.Windows.Forms.Application.StartupPath & "\Error.log")
            'Write error
            File.AppendAllText(LogFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                               " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                               " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' Stops at the first line whose rate is "0", setting ARTIVA to 1 and showing the zero-rate
    ''' controls. The last line examined decides the state otherwise. With no lines the loop does
    ''' not run, so ARTIVA and the controls keep their previous state.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If (DataGridView1.Rows(i).Cells(6).Value = "0") Then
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
        If MsgBox("Cancellare tutte le righe della fattura?", vbYesNo) = MsgBoxResult.Yes Then
            Call cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Empties the lines, zeroes all four rate rows and both document totals, then clears the
    ''' customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        Dim monetina As Int32

        DataGridView1.Rows.Clear()

        monetina = 0
        Do Until monetina = 4
            DataGridView2.Rows(monetina).Cells(0).Value = "0,00" 'AVANZAMENTO
            DataGridView2.Rows(monetina).Cells(2).Value = "0,00" 'ivapro
            DataGridView2.Rows(monetina).Cells(3).Value = "0,00" 'impostapro
            monetina = monetina + 1
        Loop
        DataGridView3.Rows(0).Cells(0).Value = "0,00" 'totporividefi
        DataGridView3.Rows(0).Cells(1).Value = "0,00" 'totporiivadefi
        Call cancelladaticliente()
        Button2.Visible = False
    End Sub
    Private Sub cancelladaticliente()
        'cancella dati cliente la struttura della fattura è affidata al datagridview1
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
        TextBox23.Text = ""

    End Sub
Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
    ' Marking every key as handled discards typed text, so the value can change only by picking an
    ' item.
    e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'inserito controllo attivazione flussi
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A fresh dialog each time means earlier printer choices are not carried over.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrorHandler
        Dim cmd As OleDb.OleDbCommand
        Dim rd As OleDb.OleDbDataReader
        Dim sql As String
        Dim monetina As String


        ' The connection is opened only when closed and closed again after the read, so it is
        ' never held between selections.
        If objConnection.State = ConnectionState.Closed Then 'connessione al database
            objConnection.Open()
        End If
        monetina = ComboBox5.Text

        ' OleDb binds "?" parameters by position. The name given below is not used for matching,
        ' so the order of added parameters must follow the placeholders.
        sql = "SELECT * FROM Materiale WHERE CodEsterno=?"
        cmd = New OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@CodEsterno", monetina)
        rd = cmd.ExecuteReader()
        rd.Read()


        ' Columns are read by ordinal from SELECT *, so changing the column order of Materiale
        ' changes which values land here.
        TextBox11.Text = rd.Item(1).ToString 'CodiceArticolo
        TextBox12.Text = rd.Item(4).ToString 'Prezzo

        rd.Close()
        If objConnection.State = ConnectionState.Open Then 'connessione al database
            objConnection.Close()
        End If
        Exit Sub
ErrorHandler:
        'on error contiene tutti gli errori
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFile As String = (System.Windows.Forms.Application.StartupPath & "\Error.log")
            'Write error
            File.AppendAllText(LogFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                               " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                               " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        End If
    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call emettifattura()
        ' The message follows emettifattura regardless of what that call did.
        MsgBox("Fattura modificata")
    End Sub
End Class
