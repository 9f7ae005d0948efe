' Part of a form that writes invoice records to an online MySQL database and shows or hides some
' controls. UpFatturaOnLine inserts one row into Fatture with operation 'DEL', day and month set
' to 0, and a per-shop column filled only for the current shop, using values from the form's
' combos and text boxes. SbloccaFattureOnline sets the Blocco flag to '0' in TABBloccoFatture for
' the configured circuit. Both build a new connection from settings text boxes on Principale and
' close it in Finally. The event handlers stop typing in ComboBox10, refill a list when its
' selection changes, and show or hide the radio choice.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System
Imports System.Data
Imports System.Object
Imports System.ComponentModel
Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form
    'ribalta la fattura al negozio in cui ci troviamo

    Private Sub ComboBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        ' Marking every key press as handled stops typing, so the value changes only by picking an
        ' item, which raises SelectedIndexChanged.
        e.Handled = True
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' Runs riempicombofatture on every selection change of ComboBox10, whose text
        ' UpFatturaOnLine later stores as Numerazione.
        riempicombofatture()
    End Sub
    Private Sub TextBox21_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

        ' There are three cases. With TextBox20, TextBox19 and TextBox21 all filled, the radio
        ' choice is shown. With TextBox20 filled but either other box empty, it is hidden and
        ' forced to RadioButton1. With TextBox20 empty, it is hidden and forced to RadioButton2.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' controlloradiobutton runs after every branch has set visibility and any forced Checked
        ' state, so it sees the final choice.
        controlloradiobutton()
    End Sub


    Private Sub SbloccaFattureOnline()
        ' Connection settings are read from Principale's text boxes on each call, so changes there
        ' apply to the next call.
        Dim cn As New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";" & _
                                                "Database=" & Principale.TextBoxDataBaseFatture.Text & ";" & _
                                                "User=" & Principale.TextBoxUserFatture.Text & ";" & _
                                                "Password=" & Principale.TextBoxPassFatture.Text & ";" & _
                                                "Connect Timeout=30;")
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            ' Counting first means the UPDATE runs only when the circuit already has rows; with a
            ' count of 0 nothing is written and no row is created.
            Dim sql = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "

            Dim cmd_campi As New MySqlCommand(sql, cn)
            cmd_campi.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim dr_campi As MySqlDataReader = cmd_campi.ExecuteReader
            dr_campi.Read()
            Dim quanti As Integer = dr_campi(0)
            dr_campi.Close()

            If (quanti > 0) Then
                ' Sets Blocco to '0' on every row of this circuit, not on just one.
                sql = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim command_campi As New MySqlCommand(sql, cn)
                command_campi.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim dataadapter As MySqlDataAdapter = command_campi.ExecuteScalar
            End If

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        Catch ex As Exception
            ' Any failure is shown and appended to Error.log in the startup folder instead of
            ' being rethrown, so the caller carries on.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Finally
            ' Closing again here covers the error path, where the close inside Try is skipped.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Sub

    Private Sub UpFatturaOnLine()

        Dim Cassetto As Integer
        Dim cn As New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";" & _
                                                "Database=" & Principale.TextBoxDataBaseFatture.Text & ";" & _
                                                "User=" & Principale.TextBoxUserFatture.Text & ";" & _
                                                "Password=" & Principale.TextBoxPassFatture.Text & ";" & _
                                                "Connect Timeout=30;")

        ' Open runs before Try, so a failure to connect propagates to the caller without reaching
        ' the Finally below.
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If

        Try
        ' The combo text is converted to Integer here. Non-numeric text throws, and this method
        ' catches nothing, so the error reaches the caller.
        Cassetto = ComboBox1.Text
        Dim NomeNegozio, ValoreNegozio

        NomeNegozio = ""
        ValoreNegozio = ""

        ' Builds the shop column list and its values together so their positions match. For
        ' example, TextBoxNMaxFatture 3 and TextBoxNegozioFatture 2 give
        ' ",Negozio1,Negozio2,Negozio3" and ",'0','2','0'". Each piece starts with a comma so it
        ' follows Operazione; a maximum below 1 adds no shop columns.
        For i As Integer = 1 To Int(Principale.TextBoxNMaxFatture.Text)
            NomeNegozio = NomeNegozio & ",Negozio" & i
            If i = Int(Principale.TextBoxNegozioFatture.Text) Then
                ValoreNegozio = ValoreNegozio & "," & "'" & i & "'"
            Else
                ValoreNegozio = ValoreNegozio & "," & "'" & "0" & "'"
            End If
        Next

        ' Giorno and Mese are written as 0, Cassetto fills Anno, and Operazione is fixed to 'DEL'.
        Dim sql = "INSERT INTO Fatture " & _
                  "(Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione" & NomeNegozio & ") " & _
                  "VALUES (@Numero,0,0," & Cassetto & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione,@Circuito,'DEL'" & ValoreNegozio & ")"

        Dim cmd_campi As New MySqlCommand(sql, cn)
        cmd_campi.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd_campi.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        ' Commas become dots, so text such as 12,50 is sent as 12.50.
        cmd_campi.Parameters.AddWithValue("@ST", TextBox15.Text.Replace(",", "."))
        cmd_campi.Parameters.AddWithValue("@SIN", TextBox16.Text.Replace(",", "."))
        cmd_campi.Parameters.AddWithValue("@SIM", TextBox17.Text.Replace(",", "."))
        cmd_campi.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        cmd_campi.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        cmd_campi.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        Dim dr_campi As MySqlDataAdapter = cmd_campi.ExecuteScalar
        Finally
            ' Closes the connection whether or not the insert succeeded; exceptions still reach
            ' the caller because there is no Catch.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Sub
    Private Sub PrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Load

    End Sub

End Class
