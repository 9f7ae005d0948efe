' Loads the supplier and header details of a received invoice into the form and previews it for
' printing. riempidaticlienti reads the supplier row, finds the invoice by number and year, reads
' its stored heading choice, then sets the heading controls' visibility from which address fields
' came back filled. Button7_Click counts rows or wrapped lines from DataGridView1 to get a page
' count in the shared fields, then opens a preview of one of two print documents. The OleDb
' connection is a shared field, opened and closed within riempidaticlienti.
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Math
Imports System.IO

Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built when the form's fields are initialised, so the Data Source is
    ''' whatever Principale.TextBox5 holds at that moment; later edits there do not reach this
    ''' connection.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    Dim RigheAssegnatePerPagina As Integer

    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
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
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

    Private Sub riempidaticlienti()
        ' Any failure jumps to Scm, which also closes the connection, so the Open below runs only
        ' while the connection is closed.
        On Error GoTo Scm
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query As String
        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objReader As System.Data.OleDb.OleDbDataReader

        ' CLIENTE runs parallel to the ComboBox8 items, so SelectedIndex gives the supplier ID.
        Query = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommand = New System.Data.OleDb.OleDbCommand(Query, objConnection)
        objReader = objCommand.ExecuteReader()

        ' Read's result is not checked, so if no supplier has this ID, reading a column fails and
        ' control goes to Scm.
        objReader.Read()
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
        ' TextBox6 shows the supplier ID taken from CLIENTE rather than a column of the query
        ' result.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objReader(31).ToString
        objReader.Close()

        Dim IDFatturaS As Integer
        Dim ComandoSQLNF As System.Data.OleDb.OleDbCommand
        Dim readerNF As System.Data.OleDb.OleDbDataReader
        Query = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=?)"
        ComandoSQLNF = New System.Data.OleDb.OleDbCommand(Query, objConnection)
        ' OleDb binds "?" markers by position, so the number must be added before the year;
        ' non-numeric combo text makes CInt fail and jumps to Scm.
        ComandoSQLNF.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        ComandoSQLNF.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        readerNF = ComandoSQLNF.ExecuteReader()
        readerNF.Read()
        IDFatturaS = readerNF(0)
        readerNF.Close()

        Dim ComandoSQL8 As System.Data.OleDb.OleDbCommand
        Dim reader8 As System.Data.OleDb.OleDbDataReader
        Query = "SELECT Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDFatturaS & ""
        ComandoSQL8 = New System.Data.OleDb.OleDbCommand(Query, objConnection)
        reader8 = ComandoSQL8.ExecuteReader()
        reader8.Read()

        ' Intestazione "R" selects RadioButton1 and any other value selects RadioButton2; the
        ' block below can still override this choice.
        If reader8(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        reader8.Close()

        ' With TextBox20, TextBox19 and TextBox21 all filled, the controls are shown and the
        ' stored choice is kept. If TextBox20 is filled but another is empty, RadioButton1 is
        ' forced. If TextBox20 is empty, RadioButton2 is forced.
        If TextBox20.Text <> "" And (TextBox19.Text <> "" And TextBox21.Text <> "") Then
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
' A successful run also falls through to this label, where Err.Number is 0, so nothing is shown or
' logged.
Scm:
        If (Err.Number <> 0) Then
            If objConnection IsNot Nothing AndAlso objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logfile As String = Application.StartupPath & "\Error.log"
            ' Each error appends one line to Error.log in the application folder, with
            ' day/month/year and hour:minute.
            IO.File.AppendAllText(logfile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' While ComboBox1 still shows "Selezionare", the click does nothing.
        If ComboBox1.Text = "Selezionare" Then
        Else

            ' MaxLength 36 selects PrintDocument2, where each grid row counts as one printed row;
            ' otherwise PrintDocument1 counts wrapped lines.
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Int(1 + n/20 - 0.01) works as a ceiling. For example, 20 rows give 1.99,
                    ' which is 1 page, and 21 rows give 2.04, which is 2 pages.
                    NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
                End If
                ' A new dialog is made on each click. The printer named in Principale.TextBox8 is
                ' used only when it is non-empty.
                PrintPreviewDialog1 = New PrintPreviewDialog()
                PrintPreviewDialog1.Document = PrintDocument2
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            Else

                ' These shared counters are zeroed on every click on this path, before
                ' PrintDocument1 is previewed; the PrintDocument2 path leaves them unchanged.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0

                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    Dim I As Integer
                    For I = 0 To DataGridView1.Rows.Count - 1
                        ' Each row's column 3 text takes (length - 1) \ 35 + 1 printed lines, e.g.
                        ' 70 characters take 2 lines. Every row needs a value in column 3 here.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows(I).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' The totals are equal only when every row fits on one line, and then 20 lines
                    ' per page are allowed; any wrapped row lowers this to 14.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    ' Same ceiling as above. For example, 15 lines at 14 per page give 1 + 1.07 -
                    ' 0.01 = 2.06, which is 2 pages.
                    NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
                End If

                PrintPreviewDialog1 = New PrintPreviewDialog()
                PrintPreviewDialog1.Document = PrintDocument1
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()

            End If

        End If

    End Sub

End Class
