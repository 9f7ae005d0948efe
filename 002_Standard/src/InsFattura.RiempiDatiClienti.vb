' Fills an invoice-entry form from a Jet/OleDb database and prepares its print preview, with every
' helper sharing one connection field and opening it only when it is closed. riempicomboclienti
' fills the customer combo and, in step with it, the CLIENTE array of Anagrafica IDs, which
' riempidaticlienti then uses to load the chosen customer into the text boxes. numerofattura
' proposes the next invoice number, and Button7_Click calls it, resets the paging counters, works
' out the page count and previews one of two print documents. Errors show a message box and append
' a timestamped line to Error.log under the startup path.
Imports System.Data.OleDb
Imports System.IO.File
Imports System.Drawing.Printing
Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The data source path is read from Principale.TextBox5 once, when the form instance is built,
    ''' so later edits to that box do not affect this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Holds Anagrafica IDs in the same order as the ComboBox1 items, so CLIENTE(i) is the ID
    ''' behind item i.
    ''' </summary>
    Dim CLIENTE() As Integer
    ''' <summary>
    ''' Estimated count of printed lines (or grid rows), which drives NumPagine.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    ''' <summary>
    ''' Set to 20 when every description fits on one line and to 14 otherwise.
    ''' </summary>
    Dim RigheAssegnatePerPagina As Integer
    ''' <summary>
    ''' When nonzero, numerofattura shows this value instead of querying for the next number.
    ''' </summary>
    Dim NewNum As Integer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Puts the proposed invoice number in TextBox1: NewNum if it is set, otherwise one more than
    ''' the highest numero for the current year and the series in ComboBox7. For example, if that
    ''' year and series already hold numbers 1 to 7, the count is 7, the max is 7 and TextBox1 gets
    ''' 8. This method does not close the connection it opens.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo err_Renamed
        Dim numero As Integer
        Dim anno As Integer
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim sql As String

        If NewNum = 0 Then
            anno = DateTime.Now.Date.Year
            Dim cmd3 As New OleDbCommand
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            cmd3.Connection = objConnection
            Dim temp As Object
            ' The year is concatenated into the SQL, while the series goes through the ?
            ' placeholder, which OleDb binds by position rather than by name.
            sql = "SELECT count(*) FROM Fatture WHERE Anno=" & anno & " AND Numerazione=?"

            cmd = New OleDbCommand(sql, objConnection)
            cmd.Parameters.AddWithValue("Numerazione", ComboBox7.Text)
            reader = cmd.ExecuteReader()
            reader.Read()
            temp = reader(0)
            reader.Close()
            ' Counting first keeps MAX from running over an empty set, where it would return NULL
            ' and make CInt fail; with no rows numero stays 0, so the first invoice is 1.
            If temp = 0 Then
                numero = CInt(temp)
            Else
                sql = "SELECT max(numero) FROM Fatture WHERE Anno=" & anno & " AND Numerazione=?"
                Dim numdoc As OleDbCommand = New OleDbCommand(sql, objConnection)
                numdoc.Parameters.AddWithValue("Numerazione", ComboBox7.Text)
                Dim readermax As OleDbDataReader = numdoc.ExecuteReader()
                readermax.Read()
                numero = CInt(readermax(0))
                readermax.Close()
            End If
            ' The integer sum is converted implicitly to text for the box.
            TextBox1.Text = numero + 1
        Else
            TextBox1.Text = NewNum
        End If

        Exit Sub
' Shared error handler: it shows the error number and form name, then logs day/month/year,
' hour:minute, Err.Number, Err.Erl and the description.
err_Renamed:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Call AppendAllText(Application.StartupPath & "\Error.log", _
             DateTime.Now.Day.ToString _
                & "/" & DateTime.Now.Month.ToString _
                & "/" & DateTime.Now.Year.ToString _
                & " Ora:" & DateTime.Now.Hour _
                & ":" & DateTime.Now.Minute _
                & " - Error Number: " & Err.Number _
                & " Line:" & Err.Erl _
                & " in Form " & Me.Name.ToString _
                & " - Descrizione Tecnica: " & Err.Description _
                & vbCrLf)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Loads every CodInterno from Materiale into ComboBox5 after clearing it, and closes the
    ''' connection both on success and on error.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo err_Renamed
        Dim sql As String
        Dim daLeggere As Integer
        Dim reader1 As OleDbDataReader = Nothing
        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sql = "SELECT count(*) FROM Materiale"
        Dim cmd As OleDbCommand = New OleDbCommand(sql, objConnection)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        reader.Read()
        daLeggere = CInt(reader(0))
        reader.Close()

        If daLeggere > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            Dim cmd1 As OleDbCommand = New OleDbCommand(sql, objConnection)
            reader1 = cmd1.ExecuteReader()
            Dim i As Integer
            ' Reads exactly as many rows as the earlier count returned, without checking the
            ' result of Read.
            For i = 0 To daLeggere - 1
                reader1.Read()
                ComboBox5.Items.Add(CType(reader1(0), String))

            Next

            reader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
err_Renamed:
        ' Closes the reader and connection before reporting, so the next helper finds the
        ' connection closed and can reopen it.
        If reader1 IsNot Nothing AndAlso Not reader1.IsClosed Then
            reader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Call AppendAllText(Application.StartupPath & "\Error.log", _
             DateTime.Now.Day.ToString _
                & "/" & DateTime.Now.Month.ToString _
                & "/" & DateTime.Now.Year.ToString _
                & " Ora:" & DateTime.Now.Hour _
                & ":" & DateTime.Now.Minute _
                & " - Error Number: " & Err.Number _
                & " Line:" & Err.Erl _
                & " in Form " & Me.Name.ToString _
                & " - Descrizione Tecnica: " & Err.Description _
                & vbCrLf)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Adds the four VAT rates from Principale. ComboBox3 is not cleared first, so each call
    ''' appends four more items.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds the customer list and CLIENTE together. The count query sizes the array, and the
    ''' ordered query supplies both the display text and the IDs.
    ''' </summary>
    Private Sub riempicomboclienti()

        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String = "SELECT count(*) FROM Anagrafica"
        Dim cmd As OleDbCommand = New OleDbCommand(sql, objConnection)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        reader.Read()
        Dim daleggere As Integer = CInt(reader(0))
        reader.Close()

        If daleggere > 0 Then


            ' Items read "company (surname name)" when the company name is present, otherwise
            ' "surname name".
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmd1 As OleDbCommand = New OleDbCommand(sql, objConnection)
            Dim reader1 As OleDbDataReader = cmd1.ExecuteReader()
            Dim i As Integer
            Try
                ' ReDim with daleggere gives indexes 0 to daleggere, one more than the loop fills.
                ReDim CLIENTE(daleggere)
                For i = 0 To daleggere - 1
                    reader1.Read()
                    If reader1(1).ToString() <> "" Then
                        ComboBox1.Items.Add(reader1(1) & " (" & reader1(2) & " " & reader1(3) & ")")
                    Else
                        ComboBox1.Items.Add(reader1(2) & " " & reader1(3))
                    End If

                    ' Stored at the same index as the item just added, which keeps SelectedIndex
                    ' valid as an index into CLIENTE.
                    CLIENTE(i) = CInt(reader1(0))
                Next
                reader1.Close()
            Catch ex As Exception
                reader1.Close()
            End Try
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reports and logs whatever the Err object holds once the connection has been closed.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Call AppendAllText(Application.StartupPath & "\Error.log", _
            System.DateTime.Now.Day.ToString _
                & "/" & DateTime.Now.Month.ToString _
                & "/" & DateTime.Now.Year.ToString _
                & " Ora:" & DateTime.Now.Hour _
                & ":" & DateTime.Now.Minute _
                & " - Error Number: " & Err.Number _
                & " Line:" & Err.Erl _
                & " in Form " & Me.Name.ToString _
                & " - Descrizione Tecnica: " & Err.Description _
                & vbCrLf)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Loads the customer selected in ComboBox1 by looking up its ID through CLIENTE. This needs
    ''' riempicomboclienti to have run and a selection to exist, since an index of -1 goes to the
    ''' error handler. Fields are read by column position, so they depend on the column order of
    ''' Anagrafica.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo err_Renamed

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""
        Dim cmd As OleDbCommand = New OleDbCommand(sql, objConnection)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        reader.Read()

        TextBox20.Text = reader(1).ToString 'rag  soc
        TextBox19.Text = reader(2).ToString 'cognome
        TextBox21.Text = reader(3).ToString 'nome
        TextBox3.Text = reader(7).ToString 'indir
        TextBox4.Text = reader(8).ToString 'citta
        TextBox5.Text = reader(9).ToString 'prov
        TextBox7.Text = reader(10).ToString 'cap
        TextBox18.Text = reader(11).ToString 'nazione
        TextBox8.Text = reader(17).ToString 'piva
        TextBox9.Text = reader(4).ToString 'cf
        ' Shows the customer ID itself, not a database column.
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = reader(31).ToString
        reader.Close()

        ' If company, surname and name are all filled, the picture, label and both radio buttons
        ' are shown so the user can choose. If only the company is present, they are hidden and
        ' RadioButton1 is checked. In every other case, such as an empty company name, they are
        ' hidden and RadioButton2 is checked.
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
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
err_Renamed:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Call AppendAllText(Application.StartupPath & "\Error.log", _
             DateTime.Now.Day.ToString _
                & "/" & DateTime.Now.Month.ToString _
                & "/" & DateTime.Now.Year.ToString _
                & " Ora:" & DateTime.Now.Hour _
                & ":" & DateTime.Now.Minute _
                & " - Error Number: " & Err.Number _
                & " Line:" & Err.Erl _
                & " in Form " & Me.Name.ToString _
                & " - Descrizione Tecnica: " & Err.Description _
                & vbCrLf)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Refreshes the invoice number and previews the invoice. TextBox11.MaxLength equal to 36
    ''' selects PrintDocument2 with 20 grid rows per page; any other value selects PrintDocument1,
    ''' with pages based on the wrapped length of each description.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        numerofattura()
        ' Resets the paging counters so each preview starts from the same initial state.
        NumPagParziale = 1
        STARTC = 0
        ENDC = 0
        STARTC = 0
        ENDC = 0
        RIGHEfatte = 0
        RigaI = 0

        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count

                ' Integer ceiling of rows/20: 20 rows gives Int(1.99) = 1 page, and 21 rows gives
                ' Int(2.04) = 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If


            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = Me.PrintDocument2
            ' Uses the printer named in Principale.TextBox8 when it is set, otherwise the default
            ' printer.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If


            PrintPreviewDialog1.ShowDialog()
        Else
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                Dim conta As Integer
                Dim conta2 As Integer
                NumeroRighe = 0

                For conta = 0 To DataGridView1.Rows.Count - 1
                    ' One Replace pass over the description column halves runs of spaces instead
                    ' of collapsing them; four spaces become two. The change is written back into
                    ' the grid.
                    DataGridView1.Rows(conta).Cells(3).Value = DataGridView1.Rows(conta).Cells(3).Value.ToString.Replace("  ", " ")
                Next
                For conta2 = 0 To DataGridView1.Rows.Count - 1

                    ' Each description counts as (length - 1) \ 35 + 1 printed lines, so 80
                    ' characters count as 3 lines and exactly 35 characters count as 1.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(conta2).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next
                ' The two counts are equal only when every description takes a single line.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If
                ' The same ceiling as above: 30 lines at 14 per page gives Int(1 + 2.14 - 0.01) =
                ' 3 pages.
                NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))

            End If

            PrintPreviewDialog1 = New PrintPreviewDialog()
            ' This branch previews PrintDocument1, unlike the PrintDocument2 branch above.
            PrintPreviewDialog1.Document = Me.PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If


    End Sub
End Class
