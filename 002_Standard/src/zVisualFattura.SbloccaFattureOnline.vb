' Form code for zVisualFattura that locks invoice-selection combo boxes against typing and, when
' the form is first shown, clears an online invoice lock on a MySQL server. Connection details and
' the circuit key come from text boxes on Principale. The unlock counts the TABBloccoFatture rows
' for that circuit and sets Blocco to '0' only when at least one exists. Errors are shown to the
' user and appended to Error.log in the startup folder.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox11.KeyPress
        ' Swallowing every keystroke leaves selection from the list as the only way to change the
        ' value.
        e.Handled = True
    End Sub

    Private Sub ComboBox11_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox11.SelectedIndexChanged
        ' The other filters are reset before the invoice is cleared, the year filter is rebuilt
        ' and the grid is refilled, in that order.
        ComboBox1.Text = "Selezionare"
        ComboBox9.Text = "Selezionare"
        ComboBox7.Text = ""
        cancellafattura()
        filtroanno()
        riempiGRIGLIAfatture()
    End Sub

    Private Sub SbloccaFattureOnline()

        Dim FattureOnlineCnSel As MySqlConnection = New MySqlConnection("Data Source=" + Principale.TextBoxDominioFatture.Text + ";Database=" + Principale.TextBoxDataBaseFatture.Text + ";User=" + Principale.TextBoxUserFatture.Text + ";Password=" + Principale.TextBoxPassFatture.Text + ";Connect Timeout=30;")

        Dim re As MySqlDataReader = Nothing

        Try
            If FattureOnlineCnSel.State = ConnectionState.Closed Then
                FattureOnlineCnSel.Open()
            End If


            Dim nRowsCCC As Integer
            Dim CommandSelectCCC
            CommandSelectCCC = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "

            Dim vSelectCCC As New MySqlCommand(CommandSelectCCC, FattureOnlineCnSel)
            vSelectCCC.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            ' The count query always returns one row, so Read followed by re(0) yields the count,
            ' including 0.
            re = vSelectCCC.ExecuteReader()
            re.Read()
            nRowsCCC = re(0)

            re.Close()

            ' With no matching row nothing is written, so no lock row is created here.
            If nRowsCCC > 0 Then

                CommandSelectCCC = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"

                Dim sqlUpdateCmdCCC As New MySqlCommand(CommandSelectCCC, FattureOnlineCnSel)
                sqlUpdateCmdCCC.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)

                ' Execute the command against the connection.
                Dim sqlUpdateAdapterCCC As MySqlDataAdapter
                sqlUpdateAdapterCCC = sqlUpdateCmdCCC.ExecuteScalar()


            End If

            If FattureOnlineCnSel.State = ConnectionState.Open Then
                FattureOnlineCnSel.Close()
            End If

        Catch exp As Exception
            MsgBox("Unexpected error" & Str(Err.Number()) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Date and time parts are joined without zero padding, so minute 5 is logged as ":5".
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " + Err.Description() + vbCrLf)
        Finally
            If re IsNot Nothing AndAlso Not re.IsClosed Then
                re.Close()
            End If
            If FattureOnlineCnSel.State <> ConnectionState.Closed Then
                FattureOnlineCnSel.Close()
            End If
        End Try

    End Sub

    Private Sub zVisualFattura_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The unlock runs only when the TextBoxFOL value is not zero.
        If Principale.TextBoxFOL.Text <> 0 Then
            Call SbloccaFattureOnline()
        End If
    End Sub
End Class
