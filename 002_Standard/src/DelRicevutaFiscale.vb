' Sets up a receipt form: on Load it seeds two grids with zero amounts and the four VAT rates read
' from Principale, fills several combo boxes from OleDb queries, and sets the title and TextBox11
' length from Principale.TextBox7. Every loader works on the shared objConnection: it opens the
' connection if closed, runs a count query, reads exactly that many rows from a second query and
' closes the connection at the end, so the next loader reopens it. The customer loader builds
' CLIENTE in step with ComboBox8, so riempidaticlienti can turn the selected index into an
' Anagrafica ID. riempidaticlienti then finds the receipt from the number in ComboBox7 and the
' year in ComboBox1 to set the radio buttons.
Imports System.Data
Imports System.Data.OleDb
Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the form bind these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' Grids are seeded first, then the combo loaders run one after another, then the text defaults
    ''' are set; controllomoduloPLUS runs last.
    ''' </summary>
    Private Sub DelRicevutaFiscale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Four rows, one per rate IVA1..IVA4, so i runs 0 to 3 to match the Select Case.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            ' Amounts are stored as text with a comma decimal separator, not as numbers.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case Is = 0
                    ' The rate text gets "%" appended, so "22" shows as "22%".
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text + "%"
                Case Is = 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text + "%"
                Case Is = 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text + "%"
                Case Is = 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text + "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        ' A single row holding two zeroed amounts.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' Passes the raw rate texts, without the "%" added to the grid.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at "1", while the amount boxes start at "0,00".
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        controllomoduloPLUS()


    End Sub



    ''' <summary>
    ''' Returns the Anagrafica row count read from column 0 of a one-row reader; with no As clause
    ''' the result is an Object holding the Integer, and the connection is left open.
    ''' </summary>
    Public Function NumeroClienti()
        Dim numero As Integer = 0
        Dim objCmd As OleDbCommand
        Dim strsql As Object
        Dim objReader As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strsql = "SELECT Count(*) FROM Anagrafica"
        objCmd = New OleDbCommand(strsql, objConnection)
        objReader = objCmd.ExecuteReader
        objReader.Read()
        ' The Count(*) value is converted implicitly to Integer.
        numero = objReader(0)
        objReader.Close()
        Return numero
    End Function
    ''' <summary>
    ''' Only the exact values "SI" and "NO" act; any other text leaves MaxLength and the title as
    ''' they are.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Me.Text = "Elimina Ricevuta Fiscale Plus"

        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Me.Text = "Elimina Ricevuta Fiscale"
        End If
    End Sub
    ''' <summary>
    ''' Appends ARTIVA values to ComboBox6 without clearing it, so a second call adds the same
    ''' entries again.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCmd As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim rl As String
        Dim objCmd1 As OleDbCommand
        Dim objReader1 As OleDbDataReader
        Dim strsql As Object
        Dim numero As Integer
        ' The count decides how many Read calls the loop makes on the second query.
        strsql = "SELECT count(*) FROM ARTIVA "
        objCmd1 = New OleDbCommand(strsql, objConnection)
        objReader1 = objCmd1.ExecuteReader
        objReader1.Read()
        numero = objReader1(0)
        objReader1.Close()


        strsql = "SELECT ARTIVA FROM ARTIVA "
        objCmd = New OleDbCommand(strsql, objConnection)
        objReader = objCmd.ExecuteReader
        If numero > 0 Then
            For i = 0 To numero - 1
                objReader.Read()

                rl = objReader(0).ToString
                ComboBox6.Items.Add(rl)
            Next
            objReader.Close()

        End If
        ' Closes the shared connection so later loaders start from a closed state.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()

        Call riempianni()

    End Sub
    ''' <summary>
    ''' Lists the distinct receipt years in ComboBox1 and enables or disables ComboBox1, ComboBox9
    ''' and ComboBox7 together.
    ''' </summary>
    Private Sub riempianni()
        Dim objCmd2 As OleDbCommand
        ' Any runtime error jumps to Routine_Error, skipping the connection close at the end.
        On Error GoTo Routine_Error
        Dim objCmd As OleDbCommand
        Dim numero As Integer
        Dim objReader As OleDbDataReader
        objCmd = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd.Connection = objConnection


        ' Counts distinct years through a subquery; receipts dated 2022, 2022 and 2023 give 2.
        Dim strsql As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali)"

        objCmd2 = New OleDbCommand(strsql, objConnection)
        objReader = objCmd2.ExecuteReader()
        objReader.Read()

        numero = objReader(0)
        objReader.Close()
        ComboBox1.Items.Clear()
        ' With no years, ComboBox1 shows a placeholder text and all three combos are disabled, so
        ' no year or number can be picked.
        If numero = 0 Then
            ComboBox1.Text = "Nessuna ricevuta fiscale emessa"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False

        Else
            ' Same subquery without the count; there is no ORDER BY, so years appear in the order
            ' the provider returns them.
            strsql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali)"

            Dim objCmd1 As OleDbCommand
            objCmd1 = New OleDbCommand(strsql, objConnection)
            Dim objReader1 As OleDbDataReader
            objReader1 = objCmd1.ExecuteReader()
            For i = 0 To numero - 1
                objReader1.Read()
                ComboBox1.Items.Add(objReader1(0))
            Next
            objReader1.Close()
            ' The prompt is set as Text after the items are added; no item is selected.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

Routine_Error:
        ' Shows the error number and form name, then appends one line with day/month/year,
        ' hour:minute, error number, Erl and description to Error.log in the startup folder;
        ' AppendAllText creates the file if it does not exist.
        MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

    End Sub
    ''' <summary>
    ''' Clears ComboBox5 first, then fills it with the CodInterno of every Materiale row.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Routine_Error
        Dim objCmd As OleDbCommand
        Dim numero As Integer
        Dim objReader As OleDbDataReader
        Dim strsql As String
        Dim objCmd1 As OleDbCommand
        Dim objReader1 As OleDbDataReader
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strsql = "SELECT count(*) FROM Materiale"

        objCmd = New OleDbCommand(strsql, objConnection)
        objReader = objCmd.ExecuteReader()
        objReader.Read()
        numero = objReader(0)
        objReader.Close()
        If numero > 0 Then
            strsql = "SELECT CodInterno FROM Materiale"
            objCmd1 = New OleDbCommand(strsql, objConnection)
            objReader1 = objCmd1.ExecuteReader()
            For i = 0 To numero - 1
                objReader1.Read()
                ComboBox5.Items.Add(objReader1(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

Routine_Error:
        ' Same reporting as in riempianni: a message box plus one appended line in Error.log.
        MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

    End Sub
    ''' <summary>
    ''' The parameters are untyped (Object); ComboBox3 items and FIVA1..FIVA4 are filled in the same
    ''' order, so ComboBox3 index k matches FIVA(k+1).
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub
    ''' <summary>
    ''' ComboBox8 and CLIENTE are filled in the same loop, so item i of the combo has the ID
    ''' CLIENTE(i).
    ''' </summary>
    Private Sub riempicomboclienti()
        Dim objCmd As OleDbCommand
        Dim objReader As OleDbDataReader
        On Error GoTo Routine_Error
        Dim strsql As String
        Dim numero As Integer
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strsql = "SELECT count(*) FROM Anagrafica"
        objCmd = New OleDbCommand(strsql, objConnection)
        objReader = objCmd.ExecuteReader()
        objReader.Read()
        numero = objReader(0)
        objReader.Close()


        If numero > 0 Then
            ' The ORDER BY fixes the order both the combo and CLIENTE follow.
            strsql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCmd1 As OleDbCommand
            objCmd1 = New OleDbCommand(strsql, objConnection)
            Dim objReader1 As OleDbDataReader
            objReader1 = objCmd1.ExecuteReader()
            ' ReDim with numero gives slots 0..numero; the loop fills only 0..numero-1.
            ReDim CLIENTE(numero)
            For i = 0 To numero - 1
                objReader1.Read()
                ' RagioneSociale "Alfa" with Cognome "B" and Nome "C" shows as "Alfa (B C)"; an
                ' empty RagioneSociale shows just "B C".
                If objReader1(1).ToString <> "" Then
                    ComboBox8.Items.Add(objReader1(1).ToString + " (" + objReader1(2).ToString + " " + objReader1(3).ToString + ")")
                Else
                    ComboBox8.Items.Add(objReader1(2).ToString + " " + objReader1(3).ToString)
                End If
                CLIENTE(i) = objReader1(0)
            Next
            objReader1.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

Routine_Error:
        MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

    End Sub
    ''' <summary>
    ''' Needs a ComboBox8 selection, since SelectedIndex -1 makes CLIENTE raise and jump to the
    ''' handler, plus a receipt number and year in ComboBox7 and ComboBox1 that match a row.
    ''' </summary>
    Private Sub riempidaticlienti()
        Dim objCmd As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim objCmd1, objCmd2 As OleDbCommand
        Dim objreader1, objreader2 As OleDbDataReader
        Dim sql As String
        Dim idfattura As Integer
        On Error GoTo Routine_Error
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The numeric ID is placed directly into the SQL text.
        sql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCmd = New OleDbCommand(sql, objConnection)
        objReader = objCmd.ExecuteReader()
        objReader.Read()
        ' Columns are read by ordinal position (1-4, 7-11, 17, 31), so reordering Anagrafica's
        ' columns changes which box gets which value.
        TextBox20.Text = objReader(1).ToString
        TextBox19.Text = objReader(2).ToString
        TextBox21.Text = objReader(3).ToString
        TextBox3.Text = objReader(7).ToString
        TextBox4.Text = objReader(8).ToString
        TextBox5.Text = objReader(9).ToString
        TextBox7.Text = objReader(10).ToString
        TextBox18.Text = objReader(11).ToString
        TextBox8.Text = objReader(17).ToString
        TextBox9.Text = objReader(4).ToString
        ' TextBox6 shows the ID taken from CLIENTE, not from the reader.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objReader(31).ToString
        objReader.Close()
        ' OleDb binds "?" parameters by position, so Numero must be added before Anno.
        sql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        objCmd1 = New OleDbCommand(sql, objConnection)
        objCmd1.Parameters.AddWithValue("?", ComboBox7.Text)
        objCmd1.Parameters.AddWithValue("?", ComboBox1.Text)
        objreader1 = objCmd1.ExecuteReader()
        objreader1.Read()
        ' Only the first matching receipt ID is used.
        idfattura = objreader1(0)
        objreader1.Close()
        sql = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & idfattura & ""
        objCmd2 = New OleDbCommand(sql, objConnection)
        objreader2 = objCmd2.ExecuteReader()
        objreader2.Read()

        ' An Intestazione of "R" checks RadioButton1; any other value checks RadioButton2.
        If objreader2(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objreader2.Close()
        ' The stored choice stays visible only when TextBox20, TextBox19 and TextBox21 are all
        ' filled. If TextBox20 is filled but one of the other two is empty, the choice is hidden
        ' and forced to RadioButton1. If TextBox20 is empty, it is hidden and forced to
        ' RadioButton2, overriding the database value.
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
        ' Closes the shared connection on the normal path only.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

Routine_Error:
        MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

    End Sub


End Class
