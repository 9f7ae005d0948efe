' Loads an invoice form's choice lists and client fields from an Access database through OleDb,
' and works out page counts before showing a print preview. riempicomboclienti fills ComboBox8
' with client names and stores each client ID in CLIENTE at the same index. riempidaticlienti then
' uses ComboBox8.SelectedIndex to find that ID, so the combo must be filled first. Every database
' method shares objConnection, opening it when closed and closing it on the normal exit path.
' Button7_Click resets the paging fields and computes row and page counts before the preview
' opens.
Imports System.IO
Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The path comes from Principale.TextBox5.Text when this form instance is created, so changing
    ''' that box later has no effect on an open form.
    ''' </summary>
    Private objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Runs parallel to ComboBox8's items: CLIENTE(i) holds the ID of the client shown at item i.
    ''' </summary>
    Private CLIENTE() As Integer
    Private NumeroRighe As Integer
    Private NumPagParziale As Integer
    Private Immediata As Integer = 0
    ''' <summary>
    ''' These paging fields are reset by Button7_Click before each preview.
    ''' </summary>
    Private STARTC As Integer
    Private ENDC As Integer
    Private NumPagine As Integer
    Private RIGHEfatte As Integer
    Private RigaI As Integer
    Private RigheAssegnatePerPagina As Integer
    ''' <summary>
    ''' Set by riempiiva, each as the Integer conversion of the matching ComboBox3 item.
    ''' </summary>
    Private FIVA1, FIVA2, FIVA3, FIVA4 As Integer


    ''' <summary>
    ''' Fills ComboBox5 with the CodInterno of every Materiale row.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errore

        Dim oldcommand0, oldcommand As System.Data.OleDb.OleDbCommand
        Dim oldreader0, oldreader As System.Data.OleDb.OleDbDataReader
        Dim strsql As String

        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim maxci As Integer
        ' The count sets the loop bound below, so exactly this many rows are read from the second
        ' reader.
        strsql = "SELECT count(*) FROM Materiale"
        oldcommand0 = New OleDb.OleDbCommand(strsql, objConnection)
        oldreader0 = oldcommand0.ExecuteReader
        oldreader0.Read()
        maxci = oldreader0(0)
        oldreader0.Close()


        ' With an empty table the second query is skipped and ComboBox5 stays empty.
        If maxci > 0 Then

            strsql = "SELECT CodInterno FROM Materiale"
            oldcommand = New OleDb.OleDbCommand(strsql, objConnection)
            oldreader = oldcommand.ExecuteReader
            Dim x0 As Integer
            For x0 = 0 To maxci - 1
                oldreader.Read()
                ComboBox5.Items.Add(oldreader(0))
            Next
            oldreader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
' Any runtime error jumps here; the user sees the error number and one line is appended to
' Error.log in the application folder.
errore:

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Day, month, hour and minute are written without zero padding, so a time of seven
            ' past nine appears as 9:7.
            IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If

    End Sub


    ''' <summary>
    ''' Parameters are untyped, so ComboBox3 shows them as passed while the fields get Integer
    ''' conversions; fractional values are rounded and non-numeric ones raise an error, which this
    ''' method does not trap.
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
    ''' Rebuilds ComboBox8 and CLIENTE together so an item's index is also its ID's index.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errore

        Dim oldcommand0, oldcommand As System.Data.OleDb.OleDbCommand
        Dim oldreader0, oldreader As System.Data.OleDb.OleDbDataReader
        Dim strsql As String

        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim maxci As Integer
        strsql = "SELECT count(*) FROM Anagrafica"
        oldcommand0 = New OleDb.OleDbCommand(strsql, objConnection)
        oldreader0 = oldcommand0.ExecuteReader
        oldreader0.Read()
        maxci = oldreader0(0)
        oldreader0.Close()


        If maxci > 0 Then


            ' The ORDER BY fixes the order of items, and therefore the index mapping into CLIENTE.
            strsql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            oldcommand = New OleDb.OleDbCommand(strsql, objConnection)
            oldreader = oldcommand.ExecuteReader
            Dim x0 As Integer
            ' ReDim with maxci gives maxci + 1 slots; the loop fills indices 0 to maxci - 1.
            ReDim CLIENTE(maxci)
            For x0 = 0 To maxci - 1
                oldreader.Read()
                ' With company name R and surname C both present the item reads "R (C N)"; without
                ' R it reads "C N"; otherwise only R is shown, which is empty when both are
                ' missing.
                If oldreader(1).ToString <> "" And oldreader(2).ToString <> "" Then
                    ComboBox8.Items.Add(oldreader(1).ToString & " (" & oldreader(2).ToString & " " & oldreader(3).ToString & ")")
                ElseIf oldreader(1).ToString = "" And oldreader(2).ToString <> "" Then
                    ComboBox8.Items.Add(oldreader(2).ToString & " " & oldreader(3).ToString)
                Else
                    ComboBox8.Items.Add(oldreader(1).ToString)
                End If
                ' Stored at the same index as the combo item just added.
                CLIENTE(x0) = oldreader(0)
            Next
            oldreader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
errore:

        ' The error path closes the reader and the connection before reporting.
        If oldreader IsNot Nothing AndAlso Not oldreader.IsClosed Then oldreader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If

    End Sub

    ''' <summary>
    ''' Shows the selected client's details and the invoice's heading choice; needs a selection in
    ''' ComboBox8 and a matching invoice for ComboBox7, ComboBox1 and ComboBox10.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo errore

        '******** RiempiDati ***********


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim strsql As String
        Dim oldcommand0, oldcommand1, oldcommand2 As System.Data.OleDb.OleDbCommand
        Dim oldreader0, oldreader1, oldreader2 As System.Data.OleDb.OleDbDataReader

        Dim NumFattura As Integer

        ' A SelectedIndex of -1 makes the CLIENTE lookup fail and jumps to the handler.
        strsql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        oldcommand0 = New OleDb.OleDbCommand(strsql, objConnection)
        oldreader0 = oldcommand0.ExecuteReader
        oldreader0.Read()

        ' Columns are read by position, so reordering the Anagrafica table changes which box gets
        ' which value.
        TextBox20.Text = oldreader0(1).ToString
        TextBox19.Text = oldreader0(2).ToString
        TextBox21.Text = oldreader0(3).ToString
        TextBox3.Text = oldreader0(7).ToString
        TextBox4.Text = oldreader0(8).ToString
        TextBox5.Text = oldreader0(9).ToString
        TextBox7.Text = oldreader0(10).ToString
        TextBox18.Text = oldreader0(11).ToString
        TextBox8.Text = oldreader0(17).ToString
        TextBox9.Text = oldreader0(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)

        TextBox22.Text = oldreader0(31).ToString

        oldreader0.Close()

        ' OleDb binds ? markers by position, so the three AddWithValue calls must stay in this
        ' order; their names are not matched.
        strsql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        oldcommand1 = New OleDb.OleDbCommand(strsql, objConnection)
        ' CInt raises an error for non-numeric combo text, which is sent to the handler.
        oldcommand1.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        oldcommand1.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        oldcommand1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        oldreader1 = oldcommand1.ExecuteReader
        oldreader1.Read()

        ' If no invoice matches, Read returns False and this read fails into the handler.
        NumFattura = oldreader1(0)


        oldreader1.Close()

        strsql = "SELECT Intestazione FROM ClienteFattura WHERE Fattura=" & NumFattura & ""
        oldcommand2 = New OleDb.OleDbCommand(strsql, objConnection)
        oldreader2 = oldcommand2.ExecuteReader
        oldreader2.Read()

        ' A stored "R" selects RadioButton1; any other value, including empty, selects
        ' RadioButton2.
        If oldreader2(0).ToString = "R" Then

            RadioButton1.Checked = True

        Else

            RadioButton2.Checked = True

        End If

        oldreader2.Close()


        ' The heading choice is offered only when all three name fields are filled; with only the
        ' first filled RadioButton1 is forced, and with the first empty RadioButton2 is forced,
        ' overriding the value just loaded.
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

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        Exit Sub
errore:

        If oldreader0 IsNot Nothing AndAlso Not oldreader0.IsClosed Then oldreader0.Close()
        If oldreader1 IsNot Nothing AndAlso Not oldreader1.IsClosed Then oldreader1.Close()
        If oldreader2 IsNot Nothing AndAlso Not oldreader2.IsClosed Then oldreader2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If

    End Sub

    ''' <summary>
    ''' Does nothing while ComboBox1 still shows "Selezionare".
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If ComboBox1.Text <> "Selezionare" Then

            NumPagParziale = 1
            STARTC = 0
            ENDC = 0


            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0

            RigaI = 0

            ' A MaxLength of 36 selects PrintDocument2 with a fixed 20 rows per page; any other
            ' value selects PrintDocument1 with wrapped descriptions counted.
            If TextBox11.MaxLength = 36 Then


                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' The 0.01 offset makes exact multiples stay on fewer pages: 20 rows give
                    ' Int(1.99) = 1 page, 21 rows give Int(2.04) = 2, 40 rows give 2.
                    NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

                End If
                ' A new dialog is built for each preview and the previous one is disposed.
                If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' An empty Principale.TextBox8 leaves the document's printer setting unchanged.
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
                    NumeroRighe = 0
                    Dim x1 As Integer
                    For x1 = 0 To DataGridView1.Rows.Count - 1
                        ' Replace makes one pass, so four spaces become two and three become two;
                        ' the shortened text is written back into the grid and then counted below.
                        DataGridView1.Rows(x1).Cells(3).Value = DataGridView1.Rows(x1).Cells(3).Value.ToString().Replace("  ", " ")
                    Next
                    Dim x As Integer
                    For x = 0 To DataGridView1.Rows.Count - 1
                        ' Each description takes (length - 1) \ 35 + 1 printed lines. A
                        ' 34-character text takes 1 line, 35 characters take 1, and 71 characters
                        ' take 3.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows(x).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' Equality means every description fits on one line, which allows 20 lines per
                    ' page; any wrapped description lowers it to 14.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    ' For example 30 lines at 14 per page give Int(1 + 2.14 - 0.01) = 3 pages,
                    ' while 28 lines give 2.
                    NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
                End If
                If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()

            End If


        End If


    End Sub


End Class
