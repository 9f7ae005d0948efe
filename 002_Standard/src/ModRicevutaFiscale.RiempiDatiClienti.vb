' Loads customer records from the Anagrafica table into a combo box, fills the form's customer
' fields for the chosen entry, and opens a print preview after working out how many pages the grid
' rows need. riempicomboclienti fills ComboBox8 and the CLIENTE array in step, so a combo index
' maps to a customer ID; riempidaticlienti depends on that mapping and must run after it.
' riempidaticlienti also reads the heading flag of the receipt given by the ComboBox7 number and
' the ComboBox1 year. Button7_Click sets the paging counters and chooses PrintDocument1 or
' PrintDocument2 by TextBox11.MaxLength. Both loaders open the shared objConnection if it is
' closed and close it on exit or error, appending errors to Error.log in the startup folder.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient.MySqlConnection
Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Customer IDs in the same order as the ComboBox8 items, so CLIENTE(i) is the ID for item i.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' STARTC through RigaI are reset to zero in Button7_Click before each preview of
    ''' PrintDocument1; NumPagParziale starts at 1 and is not reset here.
    ''' </summary>
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    Dim RigheAssegnatePerPagina As Integer

    Private Sub riempicomboclienti()
        On Error GoTo Errore

        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If
        Dim cnt As Integer = 0
        Dim strSQL As String
        ' The row count sizes CLIENTE and bounds the read loop below, so both queries must run on
        ' the same table contents.
        strSQL = "SELECT count(*) FROM Anagrafica"
        Dim objCommand As New OleDb.OleDbCommand(strSQL, objConnection)
        Dim objDataReader As OleDb.OleDbDataReader
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        cnt = objDataReader(0)
        objDataReader.Close()
        If cnt > 0 Then


            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand2 As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim objDataReader2 As OleDb.OleDbDataReader
            objDataReader2 = objCommand2.ExecuteReader

            Dim i As Integer

            ' ReDim gives cnt + 1 slots (0 to cnt); only 0 to cnt - 1 are filled.
            ReDim CLIENTE(cnt)
            For i = 0 To cnt - 1
                objDataReader2.Read()

                ' With RagioneSociale "X", Cognome "Y" and Nome "Z" the item is "X (Y Z)"; with no
                ' RagioneSociale it is "Y Z"; when Cognome is empty it is RagioneSociale alone,
                ' which may itself be empty.
                If objDataReader2(1).ToString <> "" And objDataReader2(2).ToString <> "" Then
                    ComboBox8.Items.Add(objDataReader2(1).ToString & " (" & objDataReader2(2).ToString & " " & objDataReader2(3).ToString & ")")
                ElseIf objDataReader2(1).ToString = "" And objDataReader2(2).ToString <> "" Then
                    ComboBox8.Items.Add(objDataReader2(2).ToString & " " & objDataReader2(3).ToString)
                Else
                    ComboBox8.Items.Add(objDataReader2(1).ToString)
                End If

                ' Stored at the same index as the item just added, keeping the combo and array
                ' aligned.
                CLIENTE(i) = objDataReader2(0)
            Next
            objDataReader2.Close()


        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' Any runtime error in the method jumps here, so the connection is closed before the message and
' log entry.
Errore:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & _
                  Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", vbCritical + vbOKOnly) ' Output the error number in a friendly string format.

        ' Each log entry is one line with day/month/year, hour:minute, error number, Err.Erl, form
        ' name and description.
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub
    ''' <summary>
    ''' Needs a valid ComboBox8 selection; a SelectedIndex of -1 makes the CLIENTE lookup fail and
    ''' control goes to Errore.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo Errore

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If


        Dim strSQL As String
        ' The ID comes from CLIENTE, not from the combo text, so it relies on the order set by
        ' riempicomboclienti.
        strSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim objCommand As New OleDb.OleDbCommand(strSQL, objConnection)
        Dim objDataReader As OleDb.OleDbDataReader
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        ' Columns are read by ordinal position, so these assignments depend on the column order of
        ' Anagrafica.
        TextBox20.Text = objDataReader(1).ToString
        TextBox19.Text = objDataReader(2).ToString
        TextBox21.Text = objDataReader(3).ToString
        TextBox3.Text = objDataReader(7).ToString
        TextBox4.Text = objDataReader(8).ToString
        TextBox5.Text = objDataReader(9).ToString
        TextBox7.Text = objDataReader(10).ToString
        TextBox18.Text = objDataReader(11).ToString
        TextBox8.Text = objDataReader(17).ToString
        TextBox9.Text = objDataReader(4).ToString
        ' Shows the customer ID itself rather than a database column.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objDataReader(31).ToString
        objDataReader.Close()

        Dim IDFAT As Integer
        ' OleDb binds ? placeholders by position, so the parameters must be added in Numero, Anno
        ' order; their names are not used for matching.
        strSQL = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim objCommand2 As New OleDb.OleDbCommand(strSQL, objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objDataReader2 As OleDb.OleDbDataReader
        objDataReader2 = objCommand2.ExecuteReader
        objDataReader2.Read()

        ' If no receipt matches, reading column 0 raises an error and the handler runs, leaving
        ' later fields unchanged.
        IDFAT = objDataReader2(0)
        objDataReader2.Close()
        strSQL = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & IDFAT & ""
        Dim objCommand3 As New OleDb.OleDbCommand(strSQL, objConnection)
        Dim objDataReader3 As OleDb.OleDbDataReader
        objDataReader3 = objCommand3.ExecuteReader
        objDataReader3.Read()
        ' Intestazione "R" selects RadioButton1; any other value, including empty, selects
        ' RadioButton2.
        If objDataReader3(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objDataReader3.Close()
        ' With TextBox20, TextBox19 and TextBox21 all filled, the choice is shown and keeps the
        ' value loaded above; with only TextBox20 filled it is hidden and forced to RadioButton1;
        ' with TextBox20 empty it is hidden and forced to RadioButton2, overriding the stored
        ' flag.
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

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Errore:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & _
                  Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", vbCritical + vbOKOnly) ' Output the error number in a friendly string format.

        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


    End Sub


    ''' <summary>
    ''' A TextBox11.MaxLength of 36 selects the PrintDocument2 layout with a fixed 20 rows per page;
    ''' any other value uses PrintDocument1 with line wrapping taken into account.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 before Int rounds up: 20 rows gives Int(1.99) = 1 page, 21 rows
                ' gives Int(2.04) = 2 pages.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))

            End If
            ' A new dialog is made for each click, so every preview starts fresh.
            PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            ' The printer name from Principale.TextBox8 is applied only when it is set; otherwise
            ' the document keeps its current printer settings.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        Else
            ' Resets the paging counters so each preview starts from the first row.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                ' An empty cell 3 still counts as one line, because (0 - 1) \ 35 truncates to 0.
                For z As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Counts each row as one printed line per 35 characters of its cell 3 text,
                    ' plus one. For example, 34 characters gives 1 line, 35 gives 1 and 70 gives
                    ' 3.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(z).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next

                ' When no row wraps, 20 lines fit a page; if any row wraps, the page holds 14, for
                ' example 30 rows with one 50-character cell give 31 lines and Int(1 + 2.214 -
                ' 0.01) = 3 pages.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20

                Else
                    RigheAssegnatePerPagina = 14
                End If

                NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))

            End If


            ' The page counts set above are in place before the dialog is shown.
            PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub
End Class
