' Fills the customer fields of a receipt form from the Anagrafica table of an Access database, and
' opens a print preview of the receipt. riempidaticlienti reads the ID held in CLIENTE at
' ComboBox1's selected index, copies chosen columns into text boxes and decides whether the
' RadioButton choice is offered. Button7_Click sets the row, page and counter fields on the form,
' then previews one of two print documents. The connection is opened and closed inside each
' lookup.
Imports System.Data.OleDb
Imports MySql
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.ComponentModel

Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when the form is created, so later
    ''' edits to that box do not change this connection.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Indexed by ComboBox1.SelectedIndex, so it must have an entry for each combo position. An
    ''' index of -1 raises an error that is handled at ehm.
    ''' </summary>
    Private CLIENTE() As Integer
    Private NumeroRighe As Integer
    Private STARTC As Integer
    Private ENDC As Integer
    Private NumPagine As Integer
    Private NumPagParziale As Integer = 1
    Private RIGHEfatte As Integer
    Private RigaI As Integer
    ''' <summary>
    ''' Default value, replaced by 20 or 14 in Button7_Click.
    ''' </summary>
    Private RigheAssegnatePerPagina As Integer = 20


    Private Sub riempidaticlienti()

        ' Any error jumps to ehm, which closes the reader and the connection, shows a message and
        ' appends a line to Error.log.
        On Error GoTo ehm
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSQL As String
        Dim objCommand2 As OleDbCommand
        strSQL = "SELECT * FROM Anagrafica WHERE ID=?"
        objCommand2 = New OleDbCommand(strSQL, objConnection)
        ' The parameter is bound by position to the ? placeholder.
        objCommand2.Parameters.AddWithValue("@ID", CLIENTE(ComboBox1.SelectedIndex))
        Dim objReader As OleDbDataReader
        objReader = objCommand2.ExecuteReader()
        ' If no row matches, the column reads below raise an error and control goes to ehm.
        objReader.Read()
        ' Columns are read by ordinal position, so these lines depend on the column order of
        ' Anagrafica.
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
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = objReader(31).ToString
        objReader.Close()
        ' There are three cases. If all three name fields are filled, the choice is shown. If the
        ' first is filled but either of the others is empty, the choice is hidden and RadioButton1
        ' is selected. If the first is empty, RadioButton2 is selected.
        If TextBox20.Text <> "" And (TextBox19.Text <> "" And TextBox21.Text <> "") Then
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
        ' On success, execution falls through to ehm with Err.Number 0, so nothing more happens.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ehm:
        If Err.Number <> 0 Then
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection IsNot Nothing AndAlso objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFileLog As String = Application.StartupPath & "\Error.log" 'Imposto il file di log
            System.IO.File.AppendAllText(NomeFileLog, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + Hour(DateTime.Now).ToString + ":" + Minute(DateTime.Now).ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        End If

    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' A MaxLength of 36 selects the PrintDocument2 layout, which uses a fixed 20 rows per
        ' page.
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' This gives the page count, rounded up. For example, 20 rows gives Int(1.99) = 1
                ' and 21 rows gives Int(2.04) = 2.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            ' When TextBox8 is empty, the default printer is used.
            If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text 'seleziona la stamp. corretta
            PrintPreviewDialog1.ShowDialog()
            PrintPreviewDialog1.Dispose()
        Else
            ' Counters are reset so that each preview starts from the first row.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                For I = 0 To (DataGridView1.Rows.Count - 1)
                    ' Each row counts as Int((length + 34) / 35) printed lines for column 3, at
                    ' least 1. For example, 34 or 35 characters is 1 line, 36 is 2 and 71 is 3.
                    NumeroRighe = NumeroRighe + Math.Max(1, Int((DataGridView1.Rows(I).Cells(3).Value.ToString.Length + 34) / 35))
                Next
                ' If every row fits on one line, 20 lines fit on a page, otherwise 14. For
                ' example, 3 rows with one of them wrapping gives NumeroRighe = 4, so 14 per page
                ' and Int(1 + 4/14 - 0.01) = 1 page.
                If NumeroRighe = DataGridView1.Rows.Count Then RigheAssegnatePerPagina = 20 Else RigheAssegnatePerPagina = 14
                NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text 'seleziona la stamp. corretta
            PrintPreviewDialog1.ShowDialog()
            PrintPreviewDialog1.Dispose()
        End If
    End Sub
End Class
