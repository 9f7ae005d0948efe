' Loads the selected client's record and the current invoice's stored heading choice into the
' form, and prepares a print preview of the invoice in one of two layouts. riempidaticlienti runs
' three queries in turn on one shared connection. The first reads the client row, keyed by the ID
' array that parallels ComboBox8. The second finds the invoice ID from number, year and numbering,
' and the third reads that invoice's heading flag. Button7_Click stores page and row counts in
' form fields before it opens a preview bound to PrintDocument2 or PrintDocument1.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built when the form instance is created, so it uses the server, database and credentials in
    ''' Principale's boxes at that moment; later edits there do not reach this form.
    ''' </summary>
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Client IDs indexed like ComboBox8's items, so SelectedIndex picks the ID for the Anagrafica
    ''' lookup.
    ''' </summary>
    Dim CLIENTE() As Integer
    ''' <summary>
    ''' Grid row count in the new layout; in the old layout, the total printed lines after long
    ''' descriptions wrap.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    ''' <summary>
    ''' Lines per page for the old layout: 20 when no description wraps, else 14.
    ''' </summary>
    Dim RigheAssegnatePerPagina As Integer

    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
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
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox


    Private Sub riempidaticlienti()
        ' Any failure below, including a missing record, jumps to Err_Primary, where the
        ' connection is closed as on the normal path.
        On Error GoTo Err_Primary
        ' Opened only if closed, so an already open connection is reused; the Err_Primary block
        ' closes it on both success and failure.
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim sSQL As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        ' lettura dati
REM RICERCO LA SCHEDA DEL CLIENTE SELEZIONATO NELLA COMBO 
        sSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommand = New MySqlCommand(sSQL, objConnectionbis)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' Columns are read by ordinal position, so this mapping depends on the column order of
        ' Anagrafica.
        TextBox20.Text = objReader.Item(1).ToString
        TextBox19.Text = objReader.Item(2).ToString
        TextBox21.Text = objReader.Item(3).ToString
        TextBox3.Text = objReader.Item(7).ToString
        TextBox4.Text = objReader.Item(8).ToString
        TextBox5.Text = objReader.Item(9).ToString
        TextBox7.Text = objReader.Item(10).ToString
        TextBox18.Text = objReader.Item(11).ToString
        TextBox8.Text = objReader.Item(17).ToString
        TextBox9.Text = objReader.Item(4).ToString
        ' Shows the client ID itself rather than a column from the row.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objReader.Item(31).ToString
        ' Each reader is closed before the next command runs because the connection allows one
        ' open reader at a time.
        objReader.Close()
REM  TROVO IL CERCA IL CLIENTE DELLA FATTURA
        Dim STC As Integer
        sSQL = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione)"
        Dim objcmd As MySqlCommand
        Dim objReadercc As MySqlDataReader
        objcmd = New MySqlCommand(sSQL, objConnectionbis)
        objcmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objcmd.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        objReadercc = objcmd.ExecuteReader()
        objReadercc.Read()
        ' The first matching invoice ID is taken and keys the ClienteFattura lookup below.
        STC = objReadercc(0)
        objReadercc.Close()
REM CERCO CLIENTE FATTURA 
        sSQL = "SELECT Intestazione FROM ClienteFattura WHERE Fattura=" & STC & ""
        Dim objcommand3 As MySqlCommand
        Dim objReader3 As MySqlDataReader
        objcommand3 = New MySqlCommand(sSQL, objConnectionbis)
        objReader3 = objcommand3.ExecuteReader()
        objReader3.Read()
        ' The value R selects RadioButton1; any other value, including empty, selects
        ' RadioButton2.
        If objReader3.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objReader3.Close()
        ' With all three name fields filled, the heading choice is shown and the stored value is
        ' kept. With only TextBox20 filled, the choice is hidden and forced to RadioButton1. With
        ' TextBox20 empty, it is hidden and forced to RadioButton2. The ElseIf in effect tests
        ' only TextBox20, since reaching it means one of the three is empty.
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

' Also reached by falling through on success; Err.Number is 0 then, so only the close runs.
Err_Primary:
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim riga As String
            riga = Application.StartupPath & "\" & "Error.log"
            ' Appends one line per failure to Error.log beside the executable; fields are not
            ' zero-padded, e.g. hour 9 and minute 7 give Ora:9:7.
            File.AppendAllText(riga, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Nothing happens while ComboBox1 still shows its Selezionare placeholder.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        REM STAMPA NUOVA FASTTURA
        If ComboBox1.Text <> "Selezionare" Then
            ' A TextBox11 MaxLength of 36 selects the new layout on PrintDocument2; any other
            ' value selects the old one on PrintDocument1.
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Ceiling of rows over 20: 20 rows give Int(1.99)=1 page and 21 give
                    ' Int(2.04)=2, because the 0.01 offset stops exact multiples from adding a
                    ' page.
                    NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
                End If
                ' A fresh dialog is created for each preview.
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' A printer name set in Principale's TextBox8 overrides the default printer; empty
                ' leaves the default.
                If Standard.Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Standard.Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            Else
                REM STAMPA VECCHIA FATTURA 
                STARTC = 0
                ' These counters and STARTC are reset only on the old-layout path, before each
                ' preview.
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else

                    NumeroRighe = 0
                    For INDICE As Integer = 0 To DataGridView1.Rows.Count - 1
                        ' Each description in column 3 counts Int(length/35)+1 lines: 34
                        ' characters give 1, 35 give 2, 70 give 3.
                        NumeroRighe = NumeroRighe + ((Int(DataGridView1.Rows(INDICE).Cells(3).Value.ToString.Length / 35)) + 1)
                    Next
                    ' Equal counts mean no description wrapped, so the denser 20-line page is
                    ' used.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    ' E.g. 30 lines at 14 per page give Int(1+2.14-0.01)=3 pages.
                    NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
                End If
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1
                ' The same printer override as the new layout applies.
                If Standard.Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Standard.Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            End If
        End If
    End Sub
End Class
