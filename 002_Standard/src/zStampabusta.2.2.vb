' Backs a Windows form that works against MySQL through the shared objConnection. It fills
' ComboBox1 from Anagrafica and keeps each item's ID in the CLIENTE array at the same index. On
' each selection it copies that ID into TextBox1 and recomputes the counters shown in TextBox3 and
' TextBox13 from Table08. recuperaDati turns the IDs for one grid row into readable values, with a
' fixed fallback text when a lookup fails, and Stampa previews one of two print documents. Every
' query closes its reader before the next command runs on the same connection, because a
' connection can't run a command while a reader is open.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills grid row ii from four lookups: Cognome and Nome in column 5, Modello in column 8, and
    ''' the TipoLente for each side in columns 10 and 12. Each lookup has its own Try, so a failure
    ''' only puts the fallback text in its own cell and the later lookups still run. The connection
    ''' is opened if it is closed and is left open on return.
    ''' </summary>
    Private Sub recuperaDati(ByVal IDCliente, ByVal IDMontatura, ByVal IDLenteDX, ByVal IDLenteSX, ByVal ii)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ComandoSQL As MySqlCommand
        Dim StringaSQL As Object
        Dim DataReader As MySqlDataReader
        Try
            StringaSQL = "SELECT Cognome,Nome FROM Anagrafica WHERE ID=@ID"
            ComandoSQL = New MySqlCommand(StringaSQL, objConnection)
            ComandoSQL.Parameters.AddWithValue("@ID", IDCliente)
            DataReader = ComandoSQL.ExecuteReader()
            ' If no row matches, Read returns False and reading DataReader(0) throws, so an
            ' unknown ID also ends in the Catch branch.
            DataReader.Read()
            DataGridView1.Item(5, ii).Value = DataReader(0) & " " & DataReader(1)
            DataReader.Close()
        Catch ex As Exception
            ' The reader is Nothing if the failure came before ExecuteReader, or still open if the
            ' read failed. It is closed here so the next command on this connection can run.
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            DataGridView1.Item(5, ii).Value = "Sconosciuto"
        End Try
        'Montatura
        Try
            StringaSQL = "SELECT Modello FROM Montature WHERE ID=@ID"
            ComandoSQL = New MySqlCommand(StringaSQL, objConnection)
            ComandoSQL.Parameters.AddWithValue("@ID", IDMontatura)
            DataReader = ComandoSQL.ExecuteReader()
            DataReader.Read()
            DataGridView1.Item(8, ii).Value = DataReader(0)
            DataReader.Close()
        Catch ex As Exception
            ' From here on DataReader may still refer to an earlier reader that is already closed,
            ' which is why IsClosed is checked before closing.
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            DataGridView1.Item(8, ii).Value = "Sconosciuta"
        End Try
        'Lente DX
        Try
            StringaSQL = "SELECT TipoLente FROM Dettagliolentedx WHERE Lente=@Lente"
            ComandoSQL = New MySqlCommand(StringaSQL, objConnection)
            ComandoSQL.Parameters.AddWithValue("@Lente", IDLenteDX)
            DataReader = ComandoSQL.ExecuteReader()
            DataReader.Read()
            DataGridView1.Item(10, ii).Value = DataReader(0)
            DataReader.Close()
        Catch ex As Exception
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            DataGridView1.Item(10, ii).Value = "Sconosciuta"
        End Try
        'Lente SX
        Try
            StringaSQL = "SELECT TipoLente FROM Dettagliolentesx WHERE Lente=@Lente"
            ComandoSQL = New MySqlCommand(StringaSQL, objConnection)
            ComandoSQL.Parameters.AddWithValue("@Lente", IDLenteSX)
            DataReader = ComandoSQL.ExecuteReader()
            DataReader.Read()
            DataGridView1.Item(12, ii).Value = DataReader(0)
            DataReader.Close()
        Catch ex As Exception
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            DataGridView1.Item(12, ii).Value = "Sconosciuta"
        End Try

    End Sub
    ''' <summary>
    ''' Sets two counters. TextBox3 gets one above the highest CampoA17 among 'Buste' rows, and
    ''' TextBox13 gets a label for this client in this year. The client comes from TextBox1, so that
    ''' box must be set before calling, and the shared connection is closed at the end.
    ''' </summary>
    Private Sub Calcolanumerazione()
        Dim ComandoSQL, ComandoSQL2 As MySqlCommand
        Dim DataReader, DataReader2 As MySqlDataReader
        Dim StringaSQL As String = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        StringaSQL = "SELECT MAX(CampoA17) FROM Table08 WHERE CODICE='Buste'"
        ComandoSQL = New MySqlCommand(StringaSQL, objConnection)
        DataReader = ComandoSQL.ExecuteReader()
        DataReader.Read()
        ' MAX over no rows gives NULL, which reads as an empty string, so numbering starts at "1".
        ' Otherwise Int truncates the stored value and adds one: a maximum of 41 gives 42.
        If (DataReader(0)).ToString <> "" Then
            TextBox3.Text = Int(DataReader(0)) + 1
        Else
            TextBox3.Text = "1"
        End If
        DataReader.Close()
        'in base all'anno
        StringaSQL = "SELECT Count(*) FROM Table08 WHERE CODICE='Buste' AND CampoA1=@Cliente AND Data01>'" & Date.Now.AddYears(-1).Year & "-12-31' AND Data01<'" & Date.Now.AddYears(+1).Year & "-01-01'"
        ' The query text counts this client's 'Buste' rows whose Data01 falls in the current year.
        ' For year Y the bounds are greater than (Y-1)-12-31 and less than (Y+1)-01-01. The years
        ' are concatenated into the text, while the client ID is passed as a parameter.
        ComandoSQL2 = New MySqlCommand(StringaSQL, objConnection)
        ComandoSQL2.Parameters.AddWithValue("@Cliente", TextBox1.Text)
        DataReader2 = ComandoSQL2.ExecuteReader()
        DataReader2.Read()
        If (DataReader2(0)).ToString <> "" Then
            ' The label is an apostrophe, the last two digits of the year, a dash and the count
            ' plus one. In year 20YY with three earlier rows it reads 'YY - 4.
            TextBox13.Text = "'" & Date.Now.Year.ToString.Substring(2, 2) & " - " & Int(DataReader2(0)) + 1
        Else
            TextBox13.Text = "'" & Date.Now.Year.ToString.Substring(2, 2) & " - 1"
        End If
        DataReader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the row count of Anagrafica. With no declared return type the function returns
    ''' Object holding the Integer. It opens the connection if it is closed and leaves it open.
    ''' </summary>
    Public Function NumeroClienti()
        Dim ComandoSql As MySqlCommand
        Dim DataReader As MySqlDataReader
        Dim Tot As Integer = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim StringaSql As Object = "SELECT Count(*) FROM Anagrafica"
        ComandoSql = New MySqlCommand(StringaSql, objConnection)
        DataReader = ComandoSql.ExecuteReader()
        DataReader.Read()
        Tot = DataReader(0)
        DataReader.Close()

        Return Tot
    End Function
    ''' <summary>
    ''' Reloads ComboBox1 with one item per Anagrafica row and stores each row's ID in CLIENTE at
    ''' the item's index, which ComboBox1_SelectedIndexChanged relies on. It then reselects the
    ''' client whose ID matches TextBox1. Any runtime error jumps to label 1.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo 1
        Dim totcl As Integer
        Dim checkCliente As Integer = -1
        Dim ctrlLog As String = ""
        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The read loop below runs exactly this many times rather than until Read returns False.
        ' If fewer rows come back than were counted, reading a field after a failed Read raises an
        ' error and control goes to label 1.
        ctrlLog = "SELECT count(*) FROM Anagrafica"
        Dim ComandoSql As MySqlCommand = New MySqlCommand(ctrlLog, objConnection)
        Dim DataReader As MySqlDataReader = ComandoSql.ExecuteReader()
        DataReader.Read()
        totcl = DataReader(0)
        DataReader.Close()
        If totcl > 0 Then
            ctrlLog = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim ComandoSql2 As MySqlCommand = New MySqlCommand(ctrlLog, objConnection)
            Dim DataReader2 As MySqlDataReader = ComandoSql2.ExecuteReader()
            For i As Integer = 0 To totcl - 1
                DataReader2.Read()
                ' A row with a RagioneSociale that is not blank shows as "X (Y Z)", with Cognome
                ' and Nome in brackets. Otherwise it shows only Cognome and Nome. Trailing spaces
                ' are trimmed so a space-padded value counts as blank.
                If (DataReader2(1)).ToString.TrimEnd(" ") <> "" Then
                    ComboBox1.Items.Add(DataReader2(1) & " (" & DataReader2(2) & " " & DataReader2(3) & ")")
                Else
                    ComboBox1.Items.Add(DataReader2(2) & " " & DataReader2(3))
                End If
                ' CLIENTE must hold at least totcl entries. Otherwise this assignment fails and
                ' control goes to label 1.
                CLIENTE(i) = DataReader2(0)
                ' The ID is compared with the text of TextBox1 under loose typing. When several
                ' rows match, the last one wins, and -1 remains when none match, so nothing is
                ' selected.
                If DataReader2(0) = TextBox1.Text Then
                    checkCliente = i
                End If
            Next
            DataReader2.Close()
        End If
        ' Items.Clear left the index at -1, so SelectedIndexChanged fires here only when a match
        ' was found. That handler runs Calcolanumerazione, which closes the connection, so the
        ' check below may find it already closed.
        ComboBox1.SelectedIndex = checkCliente
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
1:
        ' Shows a message, then appends one line to Error.log in the startup folder; AppendAllText
        ' creates the file if it is missing. The line holds day/month/year and hour:minute with no
        ' zero padding, then Err.Number, Err.Erl, the form name and Err.Description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Stampa()
    End Sub
    ''' <summary>
    ''' Shows PrintDocument1 in a preview when RadioButton4 is checked, otherwise PrintDocument2 set
    ''' to landscape. The previous preview dialog is disposed and a new one is created each time. A
    ''' non-empty Principale.TextBox8 names the printer; when it is empty, the document keeps its
    ''' current printer.
    ''' </summary>
    Private Sub Stampa()
        If RadioButton4.Checked = True Then
            If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = Me.PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        Else
            If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintDocument2.DefaultPageSettings.Landscape = True
            PrintPreviewDialog1.Document = Me.PrintDocument2
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Lets through characters that IsNumeric accepts, such as digits, plus backspace (code 8) and
    ''' comma (code 44), the decimal separator of these amount boxes. Setting Handled drops any
    ''' other typed character. TextBox7 to TextBox11 repeat this filter.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An empty box becomes "0,00". Text with more than one comma is reset to "0,00" with a
    ''' message: "12,50" splits into two parts (UBound 1) and passes, while "1,2,3" splits into
    ''' three (UBound 2) and is rejected. Only commas are checked here. The same rule is repeated
    ''' for TextBox7 to TextBox11.
    ''' </summary>
    Private Sub TextBox6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Leave
        If TextBox6.Text = "" Then
            TextBox6.Text = "0,00"
        End If
        Dim CO() As String
        CO = Split(TextBox6.Text, ",")
        Dim I As Integer = UBound(CO)
        If I > 1 Then
            TextBox6.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox7_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Leave
        If TextBox7.Text = "" Then
            TextBox7.Text = "0,00"
        End If
        Dim CO() As String
        CO = Split(TextBox7.Text, ",")
        Dim I As Integer = UBound(CO)
        If I > 1 Then
            TextBox7.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox8_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Leave
        If TextBox8.Text = "" Then
            TextBox8.Text = "0,00"
        End If
        Dim CO() As String
        CO = Split(TextBox8.Text, ",")
        Dim I As Integer = UBound(CO)
        If I > 1 Then
            TextBox8.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox9_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Leave
        If TextBox9.Text = "" Then
            TextBox9.Text = "0,00"
        End If
        Dim CO() As String
        CO = Split(TextBox9.Text, ",")
        Dim I As Integer = UBound(CO)
        If I > 1 Then
            TextBox9.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = "0,00"
        End If
        Dim CO() As String
        CO = Split(TextBox10.Text, ",")
        Dim I As Integer = UBound(CO)
        If I > 1 Then
            TextBox10.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox11_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Leave
        If TextBox11.Text = "" Then
            TextBox11.Text = "0,00"
        End If
        Dim CO() As String
        CO = Split(TextBox11.Text, ",")
        Dim I As Integer = UBound(CO)
        If I > 1 Then
            TextBox11.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click so typing starts in an empty box. The Leave handler
    ''' restores it if the box is left empty.
    ''' </summary>
    Private Sub TextBox6_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox6.MouseClick
        If TextBox6.Text = "0,00" Then
            TextBox6.Text = ""
        End If
    End Sub
    Private Sub TextBox7_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox7.MouseClick
        If TextBox7.Text = "0,00" Then
            TextBox7.Text = ""
        End If
    End Sub
    Private Sub TextBox8_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox8.MouseClick
        If TextBox8.Text = "0,00" Then
            TextBox8.Text = ""
        End If
    End Sub
    Private Sub TextBox9_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox9.MouseClick
        If TextBox9.Text = "0,00" Then
            TextBox9.Text = ""
        End If
    End Sub
    Private Sub TextBox10_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox10.MouseClick
        If TextBox10.Text = "0,00" Then
            TextBox10.Text = ""
        End If
    End Sub
    Private Sub TextBox11_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox11.MouseClick
        If TextBox11.Text = "0,00" Then
            TextBox11.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Resets the form for a new entry: the ID and counter boxes to "0", the six amount boxes to
    ''' "0,00", and no client selected. Of Button3, Button4 and Button5 only Button4 is left
    ''' enabled.
    ''' </summary>
    Private Sub PreparaPerNuova()
        TextBox1.Text = "0"
        TextBox2.Text = "0"
        TextBox3.Text = "0"
        TextBox4.Text = "0"
        TextBox5.Text = "0"
        TextBox12.Text = "0"
        TextBox6.Text = "0,00"
        TextBox7.Text = "0,00"
        TextBox8.Text = "0,00"
        TextBox9.Text = "0,00"
        TextBox10.Text = "0,00"
        TextBox11.Text = "0,00"
        ' If a client was selected, this raises SelectedIndexChanged, which sets TextBox1 back to
        ' "0" and reruns Calcolanumerazione. TextBox3 therefore ends with the next number rather
        ' than "0".
        ComboBox1.SelectedIndex = -1
        Button3.Enabled = False
        Button4.Enabled = True
        Button5.Enabled = False
    End Sub

    ''' <summary>
    ''' Drops every typed character, so the client can only be chosen from the list entries, each of
    ''' which has an ID in CLIENTE.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Maps the selected index to its ID through CLIENTE, and no selection gives "0". TextBox1 is
    ''' set before the two calls because Calcolanumerazione reads it as the client parameter.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex = -1 Then
            TextBox1.Text = "0"
        Else
            TextBox1.Text = CLIENTE(ComboBox1.SelectedIndex).ToString
        End If
        riempilista()
        Calcolanumerazione()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
