Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As PrintDialog

    ''' <summary>
    ''' Right-click on a receipt line asks for confirmation, then subtracts that line's amounts from
    ''' its VAT-rate row in DataGridView2 and from the totals in DataGridView3 before removing it.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        On Error GoTo Gest_Err

        Dim FIVA As Integer
        Dim POSIZIONE As Integer
        Dim INDICE As Integer
        Dim ivaa As String
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then

            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then

                POSIZIONE = 0


                ivaa = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString)

                ' The rate text is compared numerically with the Integer rates, so "22" matches
                ' 22. Text that is not a number raises an error and jumps to Gest_Err.
                If ivaa = FIVA1 Then

                    POSIZIONE = 0
                    FIVA = FIVA1

                ElseIf ivaa = FIVA2 Then

                    POSIZIONE = 1
                    FIVA = FIVA2

                ElseIf ivaa = FIVA3 Then

                    POSIZIONE = 2
                    FIVA = FIVA3

                ElseIf ivaa = FIVA4 Then

                    POSIZIONE = 3
                    FIVA = FIVA4

                End If

                ' This must run before RemoveAt because it reads the amounts through CurrentRow.
                ' Line cells 5, 7 and 8 feed summary cells 0, 2 and 3, and cells 7 and 8 also feed
                ' the grand totals. For example, 10.00 - 2.125 = 7.875 rounds away from zero to
                ' 7.88.
                DataGridView2.Rows(POSIZIONE).Cells(0).Value = Math.Round(DataGridView2.Rows(POSIZIONE).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(POSIZIONE).Cells(2).Value = Math.Round(DataGridView2.Rows(POSIZIONE).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(POSIZIONE).Cells(3).Value = Math.Round(DataGridView2.Rows(POSIZIONE).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' Once the last line is gone, the totals are written as exact "0,00" strings
                ' instead of keeping rounded remainders. Saving is then disabled.
                If DataGridView1.Rows.Count = 0 Then

                    For INDICE = 0 To 3
                        DataGridView2.Rows(INDICE).Cells(0).Value = "0,00"
                        DataGridView2.Rows(INDICE).Cells(2).Value = "0,00"
                        DataGridView2.Rows(INDICE).Cells(3).Value = "0,00"
                    Next

                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False

                End If

            End If

            ' This runs on any right-click, even when the user answers No.
            Button2.Visible = False

        End If

        ' This runs on every mouse-down, whatever the button, so the rate-0 controls always follow
        ' the current lines.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If

        ' This is reached on the normal path, where Err.Number is 0, so nothing is shown or
        ' logged.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub

Gest_Err: 'ERRORI---------------------------------------------------
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

    End Sub
    ''' <summary>
    ''' This stops at the first line with rate "0": it sets ARTIVA to 1 and shows the controls for
    ''' that case. If no line has rate 0, the last row leaves everything reset. With no rows the
    ''' loop does not run, so ARTIVA and the controls keep their previous state.
    ''' </summary>
    Private Sub controlloartiva()

        Dim indicerighe As Integer = 0

        For indicerighe = 0 To DataGridView1.RowCount - 1

            If DataGridView1.Rows(indicerighe).Cells(6).Value = "0" Then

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
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs)
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", vbYesNo) = vbYes Then

            cancellafattura()

        End If
    End Sub

    ''' <summary>
    ''' This clears every line, zeroes all four VAT rows and the totals, then clears the customer
    ''' fields. DataGridView2 must have at least four rows.
    ''' </summary>
    Private Sub cancellafattura()

        DataGridView1.Rows.Clear()
        Dim indice As Integer

        For indice = 0 To 3
            DataGridView2.Rows(indice).Cells(0).Value = "0,00"
            DataGridView2.Rows(indice).Cells(2).Value = "0,00"
            DataGridView2.Rows(indice).Cells(3).Value = "0,00"
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button2.Visible = False


    End Sub
    Private Sub cancelladaticliente()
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
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Swallowing every key means ComboBox4 can only be changed by picking an entry.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Saving is allowed only when both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        PrintDialog1 = New PrintDialog()

        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox5.SelectedIndexChanged


        Dim codice As String

        On Error GoTo Gestione_Errore

        ' The connection is opened only if it is closed, and it is closed again at the end of the
        ' normal path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        codice = ComboBox5.Text
        ' OleDb binds parameters by position to "?", so the name given in AddWithValue is not used
        ' for matching.
        Dim stringadb As String = "SELECT * FROM Materiale WHERE CodInterno=?"

        Dim objCommand As New System.Data.OleDb.OleDbCommand(stringadb, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", codice)
        Dim objDataReader As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader()
        ' With no matching code, reading column 1 raises an error and control jumps to
        ' Gestione_Errore.
        objDataReader.Read()


        ' Because of SELECT *, columns are read by ordinal. Their meaning depends on the column
        ' order of Materiale.
        TextBox11.Text = objDataReader(1).ToString
        TextBox12.Text = objDataReader(3).ToString

        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
Gestione_Errore:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        emettifattura()
        MsgBox("Ricevuta Fiscale modificata")
    End Sub
End Class
