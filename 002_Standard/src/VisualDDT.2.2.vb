' Fills the controls of a delivery-note (DDT) form from an OLE DB database through the shared
' objConnection, and opens a print preview of the grid. Most loaders follow one pattern: open
' objConnection if it is closed, run a COUNT(*) query, run the matching SELECT, call Read once per
' counted row, then close the connection. riempicomboclienti fills ComboBox8 and, in the same
' order, the CLIENTE array of IDs; riempidaticlienti indexes CLIENTE by ComboBox8.SelectedIndex,
' so it depends on that earlier fill. Errors jump to On Error labels that show a message box and
' append a line to Error.log in the application's startup folder.
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Data.OleDb
Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the row count of Fornitori from COUNT(*). Unlike the other loaders it leaves
    ''' objConnection open, and it has no error handler, so a failure reaches the caller.
    ''' </summary>
    Public Function NumeroClienti()

        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim Max As Integer = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim str As Object

        str = "SELECT Count(*) FROM Fornitori"
        Command = New OleDbCommand(str, objConnection)
        Reader = Command.ExecuteReader()
        Reader.Read()
        Max = Reader.Item(0)
        Reader.Close()

        Return Max

    End Function

    ''' <summary>
    ''' Adds the distinct DDT years to ComboBox10, newest first. It has no error handler, so any
    ''' database failure reaches the caller.
    ''' </summary>
    Private Sub filtroanno()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim str As Object

        Dim commandX1 As OleDbCommand
        Dim readerX1 As OleDbDataReader
        Dim Count1 As Integer

        ' The count read here is the bound of the read loop below, so both queries are expected to
        ' see the same set of years.
        str = "SELECT count(*) FROM (SELECT distinct(Anno) FROM DDT)"
        commandX1 = New OleDbCommand(str, objConnection)
        readerX1 = commandX1.ExecuteReader()
        readerX1.Read()
        Count1 = readerX1.Item(0)
        readerX1.Close()


        If Count1 <> 0 Then

            str = "SELECT distinct(Anno) FROM DDT ORDER BY ANNO DESC"
            Dim comando As New OleDbCommand(str, objConnection)
            Dim lettore As OleDbDataReader = comando.ExecuteReader
            For i = 0 To Count1 - 1
                lettore.Read()
                ComboBox10.Items.Add(lettore.Item(0).ToString)
            Next
            lettore.Close()
            ' Index 0 is the most recent year because of ORDER BY ANNO DESC. It is only set when
            ' at least one year exists, since selecting index 0 in an empty list would throw.
            ComboBox10.SelectedIndex = 0
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()

        riempianni()

    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with the distinct DDT years in the order the database returns them. When
    ''' there are none, the box shows a notice and is disabled.
    ''' </summary>
    Private Sub riempianni()

        Dim str As String
        Dim commandX As OleDbCommand
        Dim readerX As OleDbDataReader
        Dim Count As Integer

        ' Any runtime error jumps to sbagliato. On normal completion execution also falls through
        ' to that label, where Err.Number is 0 and nothing runs.
        On Error GoTo sbagliato
        Dim commandX1 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        commandX1.Connection = objConnection


        str = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT)"

        commandX = New OleDbCommand(str, objConnection)
        readerX = commandX.ExecuteReader()
        readerX.Read()
        Count = readerX.Item(0)
        readerX.Close()
        ' Cleared before the count is checked, so years from an earlier call are gone even when no
        ' DDT exists now.
        ComboBox1.Items.Clear()
        If Count <> 0 Then
            str = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT)"
            Dim comando11 As New OleDbCommand(str, objConnection)
            Dim readerX3 As OleDbDataReader = comando11.ExecuteReader
            For i As Integer = 0 To Count - 1
                readerX3.Read()
                ComboBox1.Items.Add(readerX3.Item(0))
            Next
            readerX3.Close()
            ' The prompt text is set only after the items are added, and the box is enabled only
            ' when there is something to pick.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun DDT emesso"

            ComboBox1.Enabled = False

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached both after an error and after normal flow. The Err.Number test tells the two apart.
sbagliato:
        If Err.Number <> 0 Then
            ' The count reader is closed first if the error left it open, so the connection can
            ' then be closed.
            If readerX IsNot Nothing AndAlso Not readerX.IsClosed Then readerX.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim text() As String = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            Dim text2 As String = String.Concat(text)
            ' AppendAllText creates Error.log if it does not exist, so every error adds one line.
            File.AppendAllText(path, text2)

        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with the CodInterno of each Materiale row. The count query sets how many
    ''' rows are read.
    ''' </summary>
    Private Sub riempicodici()

        On Error GoTo sbagliatoproprio


        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim Max As Integer = 0

        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim str As String

        str = "SELECT count(*) FROM Materiale"

        Command = New OleDbCommand(str, objConnection)
        Reader = Command.ExecuteReader()
        Reader.Read()
        Max = Reader.Item(0)
        Reader.Close()
        If Max > 0 Then

            str = "SELECT CodInterno FROM Materiale"

            Dim comando1 As New OleDbCommand(str, objConnection)
            Dim lettore1 As OleDbDataReader = comando1.ExecuteReader
            For i = 0 To Max - 1
                lettore1.Read()
                ComboBox5.Items.Add(lettore1.Item(0))
            Next
            lettore1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Same handler as in riempianni. It shows the message and logs, but it does not close a reader or
' the connection.
sbagliatoproprio:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim text() As String = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            Dim text2 As String = String.Concat(text)
            File.AppendAllText(path, text2)

        End If
    End Sub
    ''' <summary>
    ''' Puts the four given values into ComboBox3 in argument order and keeps them in FIVA1 to
    ''' FIVA4. Item index n of ComboBox3 therefore matches FIVA(n+1).
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)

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
    ''' Builds a display label per supplier row in ComboBox8 and stores the row's ID at the same
    ''' position in CLIENTE.
    ''' </summary>
    Private Sub riempicomboclienti()
        'sostiutisco il funzionamento normale con il riempimento di un commobox così da lasciare liberi anche gli altri utilizzatori del database
        On Error GoTo sbagliatoproprio
        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim Max As Integer = 0

        ComboBox8.Items.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim str As String

        str = "SELECT count(*) FROM Fornitori"

        Command = New OleDbCommand(str, objConnection)
        Reader = Command.ExecuteReader()
        Reader.Read()
        Max = Reader.Item(0)
        Reader.Close()
        If Max > 0 Then

            str = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"

            Dim comando1 As New OleDbCommand(str, objConnection)
            Dim lettore1 As OleDbDataReader = comando1.ExecuteReader
            ' CLIENTE gets exactly Max slots. Each loop pass adds exactly one combo item, so item
            ' i and CLIENTE(i) always describe the same row.
            ReDim CLIENTE(Max - 1)
            For i = 0 To Max - 1
                lettore1.Read()
                ' RagioneSociale "Rossi Srl" with Cognome "Rossi" and Nome "Mario" gives "Rossi
                ' Srl (Rossi Mario)". With an empty RagioneSociale it gives "Rossi Mario". In
                ' every other case only RagioneSociale is shown, which may be empty.
                If lettore1.Item(1).ToString <> "" And lettore1.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(lettore1.Item(1).ToString & " (" & lettore1.Item(2).ToString & " " & lettore1.Item(3).ToString & ")")
                ElseIf lettore1.Item(1).ToString = "" And lettore1.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(lettore1.Item(2).ToString & " " & lettore1.Item(3).ToString)
                Else
                    ComboBox8.Items.Add(lettore1.Item(1).ToString)
                End If

                ' The ID is kept in the array rather than in the label. riempidaticlienti reads it
                ' back by selected index.
                CLIENTE(i) = lettore1.Item(0)
            Next
            lettore1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

sbagliatoproprio:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim text() As String = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            Dim text2 As String = String.Concat(text)
            File.AppendAllText(path, text2)

        End If
    End Sub

    ''' <summary>
    ''' Copies the supplier selected in ComboBox8 into the text boxes. It then finds the DDT given
    ''' by the number in ComboBox7 and the year in ComboBox1, and sets the radio buttons from that
    ''' DDT's Intestazione in ClienteDDT.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo sbagliatoproprio

        Dim commandX, commandTest, commandIntestazione As OleDbCommand
        Dim readerX, readerTest, readerIntestazione As OleDbDataReader
        Dim Test As Integer
        Dim str As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Requires a selection in ComboBox8 and a CLIENTE array filled by riempicomboclienti. A
        ' SelectedIndex of -1 is out of range and sends control to the error handler.
        str = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        commandX = New OleDbCommand(str, objConnection)
        readerX = commandX.ExecuteReader()
        readerX.Read()
        ' Columns are read by position, so this depends on the column order of Fornitori. Index 31
        ' needs at least 32 columns.
        TextBox20.Text = readerX.Item(1).ToString   'rsociale
        TextBox19.Text = readerX.Item(2).ToString   'cognome 
        TextBox21.Text = readerX.Item(3).ToString   'nome
        TextBox3.Text = readerX.Item(7).ToString    'cap
        TextBox4.Text = readerX.Item(8).ToString    'stato
        TextBox5.Text = readerX.Item(9).ToString    'indirizzo
        TextBox7.Text = readerX.Item(10).ToString   'PIVA
        TextBox18.Text = readerX.Item(11).ToString  'CF
        TextBox8.Text = readerX.Item(17).ToString   'comune
        TextBox9.Text = readerX.Item(4).ToString     'cod interno
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = readerX.Item(31).ToString     ''telefono
        readerX.Close()
        ' OLE DB matches ? placeholders by position, so the number must be added before the year.
        str = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        commandTest = New OleDbCommand(str, objConnection)
        commandTest.Parameters.AddWithValue("?", ComboBox7.Text)
        commandTest.Parameters.AddWithValue("?", ComboBox1.Text)
        readerTest = commandTest.ExecuteReader()
        ' If no DDT matches, Read returns False and Item(0) raises an error. The radio buttons are
        ' then left unchanged and the handler runs.
        readerTest.Read()
        Test = readerTest.Item(0)
        readerTest.Close()
        str = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & Test & ""
        commandIntestazione = New OleDbCommand(str, objConnection)
        readerIntestazione = commandIntestazione.ExecuteReader()
        readerIntestazione.Read()
        ' Only the exact value "R" selects RadioButton1. Any other value, including an empty
        ' field, selects RadioButton2.
        If readerIntestazione.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        readerIntestazione.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

sbagliatoproprio:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim text() As String = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            Dim text2 As String = String.Concat(text)
            File.AppendAllText(path, text2)

        End If
    End Sub

    ''' <summary>
    ''' Works out the page count for 20 grid rows per page, then shows a fresh print preview of
    ''' PrintDocument1.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            ' An empty grid still prints one page with no rows.
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Subtracting 0.01 keeps exact multiples from adding a page. 40 rows gives Int(1 +
            ' 1.99) = 2, while 41 rows gives Int(1 + 2.04) = 3.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If



        ' The previous preview dialog is disposed and a new one is built on every click.
        If PrintPreviewDialog1 IsNot Nothing Then
            PrintPreviewDialog1.Dispose()
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' A printer name typed in Principale.TextBox8 overrides the default printer. When it is
        ' empty, the document's current printer settings are kept.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()

    End Sub

End Class
