' Handles part of a deletion form's behaviour and its link to an online MySQL invoice database.
' Connection details, circuit, store number and store count all come from text boxes on
' Principale. UpFatturaOnLine records a deletion by inserting a row tagged 'DEL' into Fatture.
' SbloccaFattureOnline resets the Blocco flag in TABBloccoFatture for the current circuit. Each
' database method opens and closes its own connection.
Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        'disabilito la digitazione carattere per carattere
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each change of selected numbering refills the invoice list through riempicombofatture.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        riempicombofatture()
    End Sub

    ''' <summary>
    ''' The picture, label and both radio buttons appear only when TextBox19, TextBox20 and
    ''' TextBox21 are all non-empty. When they are hidden, a default choice is forced instead.
    ''' </summary>
    Private Sub TextBox21_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox21.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        Else
            ' For example, TextBox20 = "5" with TextBox19 empty hides the controls and selects
            ' RadioButton1.
            If TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
                PictureBox3.Visible = False
                Label28.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton1.Checked = True
            Else
                ' This branch is reached when TextBox20 is empty, and it selects RadioButton2.
                PictureBox3.Visible = False
                Label28.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton2.Checked = True
            End If
        End If
        ' Runs on every path, after the visibility and checked state above are final.
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' First counts this circuit's rows in TABBloccoFatture, then clears Blocco only if at least
    ''' one exists. A circuit with no row gets none created. Any failure is shown in a message box
    ''' and appended to Error.log in the application folder.
    ''' </summary>
    Private Sub SbloccaFattureOnline()
        Dim oMySQLConnection1 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")
        Try
            If oMySQLConnection1.State = ConnectionState.Closed Then
                oMySQLConnection1.Open()
            End If

            Dim NUM As Integer
            Dim sSQL As Object = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            Dim CMD As New MySql.Data.MySqlClient.MySqlCommand(sSQL, oMySQLConnection1)
            CMD.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim rs As MySql.Data.MySqlClient.MySqlDataReader = CMD.ExecuteReader
            rs.Read()
            NUM = CInt(rs(0))
            rs.Close()
            ' With a count of zero the method does nothing but close the connection.
            If NUM > 0 Then

                sSQL = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim daticaricati As MySql.Data.MySqlClient.MySqlDataAdapter
                Dim oSqlCommand As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sSQL, oMySQLConnection1)
                oSqlCommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                daticaricati = oSqlCommand.ExecuteScalar
            End If

            If oMySQLConnection1.State = ConnectionState.Open Then
                oMySQLConnection1.Close()
            End If

        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The date and time parts are written without zero padding, so 5 March at 09:07 logs
            ' as "5/3/2024 Ora:9:7" style text.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Finally
            ' Closes the connection after a failure too; on success the earlier Close has already
            ' run, so this check finds it closed.
            If oMySQLConnection1.State = ConnectionState.Open Then
                oMySQLConnection1.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a 'DEL' row into Fatture with Giorno and Mese set to 0 and Anno taken from
    ''' ComboBox1. Open is called before the Try, so a failed open leaves nothing for Finally to
    ''' close.
    ''' </summary>
    Private Sub UpFatturaOnLine()

        ' This method catches nothing, so connection and SQL errors reach the caller.
        Dim oMySQLConnection1 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")

        If oMySQLConnection1.State = ConnectionState.Closed Then
            oMySQLConnection1.Open()
        End If

        Try
        ' Implicit conversion of the combo text to Integer throws on non-numeric text. The result
        ' is spliced directly into the SQL.
        Dim y As Integer = ComboBox1.Text
        Dim NumNeg
        Dim NumNeg2
        NumNeg = ""
        NumNeg2 = ""

        Dim i As Integer
        ' Builds one Negozio column per store and marks only the current store with its own
        ' number. For example, NMax 3 and Negozio 2 give ",Negozio1,Negozio2,Negozio3" and
        ' ",'0','2','0'". With NMax 0 the loop is skipped and no store columns are added.
        For i = 1 To ((Int(Principale.TextBoxNMaxFatture.Text)))

            NumNeg = NumNeg & (",Negozio" & CStr(i))


            If i = Int(Principale.TextBoxNegozioFatture.Text) Then
                NumNeg2 = NumNeg2 & (",'" & CStr(i) & "'")
            Else
                NumNeg2 = NumNeg2 & ",'0'"
            End If
        Next
        Dim sSQL As Object = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione" & NumNeg & ") VALUES (@Numero,0,0," & y & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione,@Circuito,'DEL'" & NumNeg2 & ")"

        Dim CMD As New MySql.Data.MySqlClient.MySqlCommand(sSQL, oMySQLConnection1)
        CMD.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        CMD.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        ' Commas become dots so amounts typed with a decimal comma reach MySQL in dot notation.
        CMD.Parameters.AddWithValue("@ST", TextBox15.Text.Replace(",", "."))
        CMD.Parameters.AddWithValue("@SIN", TextBox16.Text.Replace(",", "."))
        CMD.Parameters.AddWithValue("@SIM", TextBox17.Text.Replace(",", "."))
        CMD.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        CMD.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        CMD.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        Dim daticaricati As MySql.Data.MySqlClient.MySqlDataAdapter
        daticaricati = CMD.ExecuteScalar

        Finally
            ' Closes the connection whether or not the insert succeeded.
            If oMySQLConnection1.State = ConnectionState.Open Then
                oMySQLConnection1.Close()
            End If
        End Try

    End Sub


    Private Sub PrintPreviewDialog1_Load(sender As System.Object, e As System.EventArgs) Handles PrintPreviewDialog1.Load

    End Sub
End Class
