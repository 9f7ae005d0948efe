' Sets up a form for working with a stored quote: it fills its grids and combo boxes, then loads
' one customer's details when asked. On load, a four-row grid is seeded with zero amounts and the
' four rates read from Principale's IVA1–IVA4 text. Combo boxes are then filled from the MySQL
' tables Anagrafica, Materiale, Preventivi and ARTIVA. Each fill method opens objConnection if it
' is closed, runs a count query, reads exactly that many rows from a second query, and closes the
' connection when it finishes. Customer IDs are kept in CLIENTE, in the same order as the
' ComboBox8 entries, so riempidaticlienti can map the selected entry back to a database row over
' objConnectionbis.
Imports System.IO

Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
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

    ''' <summary>
    ''' Seeds the grids and text boxes with comma-decimal "0,00" strings. Row r of DataGridView2
    ''' shows the r-th rate with a percent sign appended, so an IVA1 text of "22" appears as "22%"
    ''' in row 0, column 1.
    ''' </summary>
    Private Sub zDelPreventivo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Adds four rows, which is exactly the number that the loop's 0..3 bound indexes; changing
        ' one without the other would either leave rows blank or go out of range.
        DataGridView2.Rows.Add(4)
        Dim contatore As Integer = 0
        While contatore <= 3
            DataGridView2.Rows(contatore).Cells(0).Value = "0,00"
            Select Case contatore
                Case 0
                    DataGridView2.Rows(contatore).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(contatore).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(contatore).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(contatore).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(contatore).Cells(2).Value = "0,00"
            DataGridView2.Rows(contatore).Cells(3).Value = "0,00"
            contatore = contatore + 1
        End While
        ' The totals grid gets one row, whose two cells start at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' Each of these fill methods leaves objConnection closed when it completes normally, so
        ' each one finds it closed and reopens it; the call order does not depend on connection
        ' state left over from the previous fill.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' Passes the raw rate texts without a percent sign, so ComboBox3 lists plain numbers while
        ' the grid above shows them with "%".
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"

        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Returns the number of Anagrafica rows. There is no As clause, so the Integer comes back
    ''' boxed as Object. It opens the connection if needed and leaves it in that state on return.
    ''' </summary>
    Public Function NumeroClienti()
        Dim comando As MySql.Data.MySqlClient.MySqlCommand
        Dim rec As MySql.Data.MySqlClient.MySqlDataReader
        Dim Valore As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL = "SELECT Count(*) FROM Anagrafica"

        comando = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        rec = comando.ExecuteReader()
        rec.Read()
        Valore = rec.Item(0)
        rec.Close()
        Return (Valore)
    End Function

    ''' <summary>
    ''' Appends every ARTIVA value to ComboBox6. The list is not cleared first, and there is no On
    ''' Error handler here, so any exception propagates to the Load handler.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comandoa As MySql.Data.MySqlClient.MySqlCommand
        Dim rec As MySql.Data.MySqlClient.MySqlDataReader
        Dim ARTIVA As String
        Dim NUMEROARTIVA As Integer
        Dim strSQL = "SELECT count(*) FROM ARTIVA "

        Dim comandoartiva As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        Dim recartiva As MySql.Data.MySqlClient.MySqlDataReader = comandoartiva.ExecuteReader()
        recartiva.Read()
        NUMEROARTIVA = recartiva.Item(0)
        recartiva.Close()

        strSQL = "SELECT ARTIVA FROM ARTIVA "
        comandoa = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        rec = comandoa.ExecuteReader()

        ' The first query's count decides how many Read calls are made. If the table gained or
        ' lost rows between the two queries, the loop would read past the end or stop short. With
        ' a count of 0, the loop is skipped entirely.
        If NUMEROARTIVA > 0 Then
            For i As Integer = 0 To NUMEROARTIVA - 1
                rec.Read()
                ARTIVA = rec.Item(0).ToString
                ComboBox6.Items.Add(ARTIVA)
            Next
            rec.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Delegates to riempianni, which fills the year list.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    ''' <summary>
    ''' Lists each distinct Anno found in Preventivi in ComboBox1. ComboBox1, ComboBox9 and
    ''' ComboBox7 are enabled or disabled together, depending on whether any year exists.
    ''' </summary>
    Private Sub riempianni()
        ' Any runtime error jumps to label 1112. Normal completion also falls through to that
        ' label, where an Err.Number of 0 skips the reporting.
        On Error GoTo 1112
        Dim comando As MySql.Data.MySqlClient.MySqlCommand
        Dim rec As MySql.Data.MySqlClient.MySqlDataReader

        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim appoggio As Integer

        cmd = New MySql.Data.MySqlClient.MySqlCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd.Connection = objConnection

        Dim StrQUeru As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi) as T1"
        comando = New MySql.Data.MySqlClient.MySqlCommand(StrQUeru, objConnection)

        rec = comando.ExecuteReader()
        rec.Read()
        appoggio = CType(rec(0), Integer)
        rec.Close()

        ComboBox1.Items.Clear()

        ' With zero years, the combo shows a placeholder message and the three combos are
        ' disabled, so no quote number or year can be chosen.
        If Not appoggio = 0 Then
            StrQUeru = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi) as T1"
            Dim cmd0 As New MySql.Data.MySqlClient.MySqlCommand(StrQUeru, objConnection)
            Dim rd0 As MySql.Data.MySqlClient.MySqlDataReader = cmd0.ExecuteReader()

            For i = 0 To appoggio - 1
                rd0.Read()
                ComboBox1.Items.Add(rd0(0))
            Next
            rd0.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else
            ComboBox1.Text = "Nessun preventivo emesso"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
1112:
        ' Shows a message box and appends one line to Error.log in the startup folder;
        ' AppendAllText creates the file if it does not exist. Date and time parts are not
        ' zero-padded, so 9:05 is written as "Ora:9:5".
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathError As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathError, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & _
        DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
    ''' <summary>
    ''' Clears ComboBox5 and fills it with each CodInterno from Materiale, using the same
    ''' count-then-read pattern and the same error logging as the year list.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo 1112
        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL = "SELECT count(*) FROM Materiale"
        Dim comando As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        Dim rec As MySql.Data.MySqlClient.MySqlDataReader = comando.ExecuteReader()
        rec.Read()
        Dim numerocliente As Integer = rec.Item(0)
        rec.Close()

        If numerocliente > 0 Then
            strSQL = "SELECT CodInterno FROM Materiale"
            Dim cmd1 As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            Dim rd1 As MySql.Data.MySqlClient.MySqlDataReader = cmd1.ExecuteReader()

            For i = 0 To numerocliente - 1
                rd1.Read()
                ComboBox5.Items.Add(rd1(0))
            Next
            rd1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
1112:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathError As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathError, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & _
        DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' The parameters are untyped, so they arrive as Object. The four rates become ComboBox3's only
    ''' items, in the order given, and are also copied into FIVA1–FIVA4.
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
    ''' Fills ComboBox8 with customer labels sorted by RagioneSociale, Cognome and Nome. A row with
    ''' RagioneSociale "X", Cognome "Y" and Nome "Z" shows as "X (Y Z)". With an empty
    ''' RagioneSociale, the same row shows as "Y Z".
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo 1112
        ' Clearing the list before it is refilled keeps combo index i aligned with CLIENTE(i).
        ComboBox8.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL = "SELECT count(*) FROM Anagrafica"
        Dim comando As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        Dim rec As MySql.Data.MySqlClient.MySqlDataReader = comando.ExecuteReader()
        rec.Read()
        Dim numerocliente As Integer = rec.Item(0)
        rec.Close()

        If numerocliente > 0 Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmd1 As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            Dim rd1 As MySql.Data.MySqlClient.MySqlDataReader = cmd1.ExecuteReader()

            ' Sizes CLIENTE to the count, so each combo index has exactly one slot for the
            ' matching customer ID.
            ReDim CLIENTE(numerocliente - 1)
            For i = 0 To numerocliente - 1
                rd1.Read()
                If Not rd1(1).ToString = "" Then
                    ComboBox8.Items.Add(rd1(1).ToString & " (" & rd1(2).ToString & " " & rd1(3).ToString & ")")
                Else
                    ComboBox8.Items.Add(rd1(2).ToString & " " & rd1(3).ToString)
                End If
                ' Stores the ID at the same index as the label just added; riempidaticlienti
                ' relies on this pairing.
                CLIENTE(i) = rd1.Item(0)
            Next
            rd1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
1112:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathError As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathError, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & _
        DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Loads the customer selected in ComboBox8, using the separate objConnectionbis. A
    ''' SelectedIndex of -1 makes CLIENTE(-1) fail, which sends control to the error handler.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo 1112

        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim strSQL = "SELECT * FROM Anagrafica WHERE ID=@ID"
        Dim rec As MySql.Data.MySqlClient.MySqlDataReader
        Dim comando As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnectionbis)
        comando.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
        rec = comando.ExecuteReader()
        rec.Read()

        ' SELECT * is read by column position, so these assignments depend on the column order of
        ' Anagrafica; inserting or reordering columns there would shift every field.
        TextBox20.Text = rec(1).ToString
        TextBox19.Text = rec(2).ToString
        TextBox21.Text = rec(3).ToString
        TextBox3.Text = rec(7).ToString
        TextBox4.Text = rec(8).ToString
        TextBox5.Text = rec(9).ToString
        TextBox7.Text = rec(10).ToString
        TextBox18.Text = rec(11).ToString
        TextBox8.Text = rec(17).ToString
        TextBox9.Text = rec(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = rec(31).ToString
        rec.Close()

        ' Finds the quote ID from the number in ComboBox7 and the year in ComboBox1. If no row
        ' matches, reading Item(0) raises an error and the handler runs.
        strSQL = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim commando1 As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnectionbis)
        commando1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        commando1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim rec1 As MySql.Data.MySqlClient.MySqlDataReader = commando1.ExecuteReader()
        rec1.Read()
        Dim ID As Integer = rec1.Item(0)
        rec1.Close()

        strSQL = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=@Fattura"
        Dim commando2 As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnectionbis)
        commando2.Parameters.AddWithValue("@Fattura", ID)
        Dim rec2 As MySql.Data.MySqlClient.MySqlDataReader = commando2.ExecuteReader()
        rec2.Read()

        ' An Intestazione of "R" checks RadioButton1; any other value, including an empty one,
        ' checks RadioButton2.
        If rec2(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        rec2.Close()

        ' The stored choice is kept and shown only when TextBox20, TextBox19 and TextBox21 are all
        ' filled. If TextBox20 is filled but either of the others is empty, the choice is hidden
        ' and forced to RadioButton1. If TextBox20 is empty, the choice is hidden and forced to
        ' RadioButton2.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf Not TextBox20.Text = "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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

        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
1112:
        ' Before reporting, the handler closes rec1 and the second connection if they are still
        ' open, so that a failure in the middle of a read does not leave them open for the next
        ' call.
        If Err.Number <> 0 Then
            If rec1 IsNot Nothing AndAlso Not rec1.IsClosed Then rec1.Close()
            If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathError As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathError, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & _
        DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
