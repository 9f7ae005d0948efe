' Fills this order form's customer fields from the Fornitori row chosen in ComboBox8, and prepares
' the order printout. riempidaticlienti reads that row, finds the order's ID from its number and
' year, and reads the order's Intestazione value to set the two radio buttons. It then shows or
' hides the header controls depending on which name fields came back filled. Any error jumps to a
' shared ending that logs the error and closes every open reader and the connection. Button7_Click
' works out the row and page counts, then opens a print preview on PrintDocument1.
#Region "Imports"
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System
Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

#End Region ' Imports

Partial Public Class DelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by Button7_Click before the preview opens, together with NumPagine.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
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

    Private Sub riempidaticlienti()
        ' The Chiudi label is also reached by falling through after a normal run, where Err.Number
        ' is 0, so the cleanup there runs every time.
        On Error GoTo chiudi
        ' With no selection there is no index to look up in CLIENTE.
        If ComboBox8.SelectedIndex = -1 Then Exit Sub

        'Dichiaro Variabili del DB
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlcommand As String

        'Verifico il cliente nella tabella Fornitori
        sqlcommand = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim ODBCcommand As New System.Data.OleDb.OleDbCommand(sqlcommand, objConnection)
        ' SELECT * is read by column position below, so changing the column order of Fornitori
        ' shifts which value lands in each text box.
        Dim reader As System.Data.OleDb.OleDbDataReader = ODBCcommand.ExecuteReader()
        reader.Read()
        TextBox20.Text = reader.Item(1).ToString
        TextBox19.Text = reader.Item(2).ToString
        TextBox21.Text = reader.Item(3).ToString
        TextBox3.Text = reader.Item(7).ToString
        TextBox4.Text = reader.Item(8).ToString
        TextBox5.Text = reader.Item(9).ToString
        TextBox7.Text = reader.Item(10).ToString
        TextBox18.Text = reader.Item(11).ToString
        TextBox8.Text = reader.Item(17).ToString
        TextBox9.Text = reader.Item(4).ToString
        ' Shows the record ID itself rather than a column from the row.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = reader.Item(31).ToString
        reader.Close()

        'Verifico se è ditta o privato
        sqlcommand = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        Dim ODBCcommand0 As New System.Data.OleDb.OleDbCommand(sqlcommand, objConnection)
        ' OleDb binds ? placeholders in the order the parameters are added, so Numero must be
        ' added before Anno. A non-numeric combo text makes CInt throw and jumps to the error
        ' handler.
        ODBCcommand0.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        ODBCcommand0.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        Dim reader0 As System.Data.OleDb.OleDbDataReader = ODBCcommand0.ExecuteReader()
        reader0.Read()
        Dim ID As Integer = reader0.Item(0)
        reader0.Close()

        sqlcommand = "SELECT Intestazione FROM ClienteOrdinazione WHERE Fattura=" & ID & ""
        Dim ODBCcommand1 As New System.Data.OleDb.OleDbCommand(sqlcommand, objConnection)
        Dim reader1 As System.Data.OleDb.OleDbDataReader = ODBCcommand1.ExecuteReader()
        reader1.Read()
        ' Only "R" selects RadioButton1, and any other value selects RadioButton2.
        If reader1.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        reader1.Close()

        ' With all three name fields filled, the choice read from ClienteOrdinazione stays visible
        ' and editable. If TextBox20 is filled but one of the other two is empty, the controls are
        ' hidden and RadioButton1 is forced. If TextBox20 is empty, RadioButton2 is forced.
        If (TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "") Then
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

Chiudi:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            Dim path As String = Application.StartupPath & "\Error.log"
            ' Appends one line holding the day/month/year, hour:minute, error number, Erl, form
            ' name and description.
            Dim strErr As String() = New String() {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            File.AppendAllText(path, strErr(0))
        Else
            'Nothing
        End If

        ' The readers are procedure-scoped, so they are still Nothing here if the error happened
        ' before they were assigned.
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If reader0 IsNot Nothing AndAlso Not reader0.IsClosed Then reader0.Close()
        If reader1 IsNot Nothing AndAlso Not reader1.IsClosed Then reader1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    'Richiamo la procedura per la stampa ordine

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Int floors the value, giving 20 rows per page. For example, 20 rows gives 1 + 0.99 =
            ' 1.99, so 1 page, and 21 rows gives 1 + 1.04 = 2.04, so 2 pages.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If

        ' A new dialog is created on each click and bound to the same PrintDocument1.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' An empty printer name on Principale leaves the document on its default printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
