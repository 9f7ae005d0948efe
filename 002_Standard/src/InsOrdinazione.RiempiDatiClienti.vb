' Loads suppliers from the Fornitori table of an OLE DB database into this order form and prepares
' its print preview. riempicomboclienti fills ComboBox1 and the CLIENTE array in step, so combo
' item i and CLIENTE(i) refer to the same record. riempidaticlienti then uses the selected index
' to fetch that record and copy its columns into the text boxes. Both methods share one
' connection: they open it only if it is closed, close it when they finish, and append any failure
' to Error.log next to the executable. Button7_Click sets the row and page counts and then shows
' the preview.
Imports System.Data.OleDb

Imports System.Data

Imports System.Math
Imports System.Drawing.Printing

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is built when the form is created, so the database path is whatever Principale.TextBox5
    ''' holds at that moment; later edits to that box do not change this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub riempicomboclienti()
        On Error GoTo Err_

        ComboBox1.Items.Clear()
        Dim DR1 As OleDbDataReader = Nothing
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The row count is read first so that CLIENTE can be sized once, before the records
        ' themselves are read.
        Dim StrSql As String = "SELECT count(*) FROM Fornitori"
        Dim Cmd = New OleDbCommand(StrSql, objConnection)
        Dim DR As OleDbDataReader = Cmd.ExecuteReader
        DR.Read()

        Dim NumElementi As Integer = DR.Item(0)
        DR.Close()

        If NumElementi > 0 Then
            StrSql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim Cmd1 = New OleDbCommand(StrSql, objConnection)
            DR1 = Cmd1.ExecuteReader

            ' CLIENTE(i) holds the ID for combo item i. With zero rows the array is left as it was
            ' and the combo stays empty.
            ReDim CLIENTE(NumElementi - 1)
            For i As Integer = 0 To NumElementi - 1
                DR1.Read()
                ' A row with a company name is shown as "RagioneSociale (Cognome Nome)"; a row
                ' without one shows only "Cognome Nome".
                If DR1.Item(1).ToString() <> "" Then
                    ComboBox1.Items.Add(DR1.Item(1) & " (" & DR1.Item(2) & " " & DR1.Item(3) & ")")
                Else
                    ComboBox1.Items.Add(DR1.Item(2) & " " & DR1.Item(3))
                End If
                CLIENTE(i) = DR1.Item(0)
            Next

            DR1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Normal completion also falls through to this label, but Err().Number is 0 then, so nothing runs.
' On an error, any open reader and the connection are closed, a message is shown and one line is
' appended to the log.
Err_:
        If Err().Number <> 0 Then
            If DR IsNot Nothing AndAlso Not DR.IsClosed Then DR.Close()
            If DR1 IsNot Nothing AndAlso Not DR1.IsClosed Then DR1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim appPath As String = System.Windows.Forms.Application.StartupPath + "\Error.log"
            Dim strs(17) As String
            ' The parts are joined without zero padding, so a time of 9:05 is written as 9:5.
            strs(0) = CStr(Date.Now.Day.ToString) : strs(1) = "/" : strs(2) = CStr(Date.Now.Month.ToString) : strs(3) = "/" : strs(4) = CStr(Date.Now.Year.ToString)
            strs(5) = " Ora:" : strs(6) = CStr(Date.Now.Hour) : strs(7) = ":" : strs(8) = CStr(Date.Now.Minute) : strs(9) = " - Error Number: " : strs(10) = CStr(Err.Number) : strs(11) = " Line:" : strs(12) = Err().Erl
            strs(13) = " in Form " : strs(14) = Me.Name.ToString() : strs(15) = " - Descrizione Tecnica: " : strs(16) = Err.Description : strs(17) = vbCrLf

            IO.File.AppendAllText(appPath, String.Concat(strs))
        Else

        End If
    End Sub

    Private Sub riempidaticlienti()
        On Error GoTo Err_

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' This needs ComboBox1 filled by riempicomboclienti and an item selected; a SelectedIndex
        ' of -1 raises an error that is handled at Err_.
        Dim StrSql As String = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""
        Dim Cmd = New OleDbCommand(StrSql, objConnection)
        Dim DR As OleDbDataReader = Cmd.ExecuteReader

        DR.Read()
        ' Columns are read by ordinal position, so this mapping depends on the column order of
        ' Fornitori. Per the trailing comments, 4 is the tax code, 17 the VAT number and 31 the
        ' discount.
        TextBox20.Text = DR.Item(1).ToString 'rag soc
        TextBox19.Text = DR.Item(2).ToString 'Cognome
        TextBox21.Text = DR.Item(3).ToString 'Nome
        TextBox3.Text = DR.Item(7).ToString() 'Ind1
        TextBox4.Text = DR.Item(8).ToString() 'Cap
        TextBox5.Text = DR.Item(9).ToString() 'Citta
        TextBox7.Text = DR.Item(10).ToString() 'prov
        TextBox18.Text = DR.Item(11).ToString() 'nazione
        TextBox8.Text = DR.Item(17).ToString() 'piva
        TextBox9.Text = DR.Item(4).ToString() 'codfisc
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = DR.Item(31).ToString() 'sconto

        DR.Close()
        ' If all three name fields are filled, the choice controls are shown. If there is a
        ' company name but the surname or first name is missing, they are hidden and RadioButton1
        ' is checked. Any other case, including an empty company name, hides them and checks
        ' RadioButton2.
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

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

Err_:
        ' This is the same handling as in riempicomboclienti: an error number of zero means the
        ' method succeeded, and nothing is done.
        If Err().Number <> 0 Then
            If DR IsNot Nothing AndAlso Not DR.IsClosed Then DR.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim appPath As String = System.Windows.Forms.Application.StartupPath + "\Error.log"
            Dim strs(17) As String
            strs(0) = CStr(Date.Now.Day.ToString) : strs(1) = "/" : strs(2) = CStr(Date.Now.Month.ToString) : strs(3) = "/" : strs(4) = CStr(Date.Now.Year.ToString)
            strs(5) = " Ora:" : strs(6) = CStr(Date.Now.Hour) : strs(7) = ":" : strs(8) = CStr(Date.Now.Minute) : strs(9) = " - Error Number: " : strs(10) = CStr(Err.Number) : strs(11) = " Line:" : strs(12) = Err().Erl
            strs(13) = " in Form " : strs(14) = Me.Name.ToString() : strs(15) = " - Descrizione Tecnica: " : strs(16) = Err.Description : strs(17) = vbCrLf

            IO.File.AppendAllText(appPath, String.Concat(strs))
        Else

        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        numerofattura()
        ' An empty grid still yields one page to print.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This gives the ceiling of rows divided by 20. For example, 20 rows gives Int(1.99)=1
            ' page, 21 rows gives Int(2.04)=2, and 40 rows gives Int(2.99)=2.
            NumPagine = Int(1 + (Me.DataGridView1.Rows.Count / 20 - 0.01))

        End If
        ' A new dialog is created on each click and bound to the shared PrintDocument1.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' If this text is empty, the document keeps its default printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Holds the IDs in the same order as the ComboBox1 items; it is filled by riempicomboclienti
    ''' and read by riempidaticlienti.
    ''' </summary>
    Dim CLIENTE() As Integer
    ''' <summary>
    ''' Set by Button7_Click before the preview opens.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

End Class
