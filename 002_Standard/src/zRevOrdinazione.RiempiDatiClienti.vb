' Fills a combo box with records from the Fornitori table. When one is picked, it loads that
' record into text boxes and sets the radio buttons from the ClienteOrdinazione row of the current
' order, and a button opens a print preview. riempicomboclienti must run before riempidaticlienti,
' because CLIENTE is filled by position while the combo is built and maps each combo index to the
' record ID that riempidaticlienti queries. The two methods use separate connections,
' objConnection and objConnectionbis, each opened on demand and closed on exit or in the error
' handler.
Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the rows first and then reads exactly that many from the ordered query, so CLIENTE
    ''' must have room for N entries. Slot i of CLIENTE holds the ID behind combo item i.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Err_
        Dim SQL As String
        Dim Rec As MySql.Data.MySqlClient.MySqlDataReader
        Dim Cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim N, i As Integer
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        SQL = "SELECT count(*) FROM Fornitori"
        Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQL, objConnection)
        Rec = Cmd.ExecuteReader
        Rec.Read()
        N = Rec(0)
        Rec.Close()
        If N > 0 Then
            SQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQL, objConnection)
            Rec = Cmd.ExecuteReader
            For i = 0 To N - 1
                Rec.Read()
                ' Example: RagioneSociale "ABC", Cognome "Rossi", Nome "Mario" gives "ABC (Rossi
                ' Mario)". With an empty RagioneSociale it gives "Rossi Mario". With an empty
                ' Cognome only the RagioneSociale is shown.
                If Rec(1).ToString <> "" And Rec(2).ToString <> "" Then
                    ComboBox8.Items.Add(Rec(1).ToString & " (" & Rec(2).ToString & " " & Rec(3).ToString & ")")
                ElseIf (Rec(1).ToString = "" And Rec(2).ToString <> "") Then
                    ComboBox8.Items.Add(Rec(2).ToString & " " & Rec(3).ToString)
                Else
                    ComboBox8.Items.Add(Rec(1).ToString)
                End If
                ' The combo was cleared above and items are added in read order, so this index
                ' lines up with the item just added.
                CLIENTE(i) = Rec(0)
            Next i
            Rec.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
' On any error, a message is shown and one line is appended to Error.log in the startup folder.
' The reader and the connection are closed.
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        If Not Rec Is Nothing AndAlso Not Rec.IsClosed Then Rec.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Does nothing while no combo item is selected. Otherwise it copies the selected record into
    ''' the form and sets the "R" choice for the order shown in ComboBox7 and ComboBox1.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo Err_
        Dim SQL, SQL1 As String
        Dim IDOrd As Integer
        Dim Rec, Rec1 As MySql.Data.MySqlClient.MySqlDataReader
        Dim Cmd, Cmd1 As MySql.Data.MySqlClient.MySqlCommand
        If ComboBox8.SelectedIndex = -1 Then Exit Sub
        If objConnectionbis.State = ConnectionState.Closed Then objConnectionbis.Open()

        SQL = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQL, objConnectionbis)
        Rec = Cmd.ExecuteReader
        Rec.Read()
        ' Fields are read by column position from SELECT *, so these indexes depend on the column
        ' order of Fornitori.
        TextBox20.Text = Rec(1).ToString
        TextBox19.Text = Rec(2).ToString
        TextBox21.Text = Rec(3).ToString
        TextBox3.Text = Rec(7).ToString
        TextBox4.Text = Rec(8).ToString
        TextBox5.Text = Rec(9).ToString
        TextBox7.Text = Rec(10).ToString
        TextBox18.Text = Rec(11).ToString
        TextBox8.Text = Rec(17).ToString
        TextBox9.Text = Rec(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = Rec(31).ToString
        Rec.Close()
        ' Finds the order by the number in ComboBox7 and the year in ComboBox1. Its ID is then the
        ' Fattura key in ClienteOrdinazione.
        SQL = "SELECT ID FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQL, objConnectionbis)
        Cmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Rec = Cmd.ExecuteReader
        Rec.Read()
        IDOrd = Rec(0)
        Rec.Close()
        SQL1 = "SELECT Intestazione FROM ClienteOrdinazione WHERE Fattura=" & IDOrd & ""
        Cmd1 = New MySql.Data.MySqlClient.MySqlCommand(SQL1, objConnectionbis)
        Rec1 = Cmd1.ExecuteReader
        Rec1.Read()
        ' A stored Intestazione of "R" selects RadioButton1, and any other value selects
        ' RadioButton2.
        If Rec1(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        Rec1.Close()

        ' The choice is shown only when TextBox20, TextBox19 and TextBox21 are all filled. If
        ' TextBox20 is filled but a name part is empty, RadioButton1 is forced. In every other
        ' case RadioButton2 is forced, overriding the value just read from the database.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
        Exit Sub
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        If Not Rec Is Nothing AndAlso Not Rec.IsClosed Then Rec.Close()
        If Not Rec1 Is Nothing AndAlso Not Rec1.IsClosed Then Rec1.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()

    End Sub

    ''' <summary>
    ''' Prepares paging for printing the grid at 20 rows per page and opens a fresh preview dialog.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click

        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Subtracting 0.01 keeps exact multiples from adding a page. For 40 rows, 1 + 2 - 0.01
            ' = 2.99 gives 2 pages. For 45 rows, 1 + 2.25 - 0.01 = 3.24 gives 3 pages.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If
        ' The previous dialog is disposed and a new one is built each time, so every preview
        ' starts from a newly created dialog.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' A printer name entered in Principale.TextBox8 overrides the document's printer; when it
        ' is empty, the existing setting is kept.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub

End Class
