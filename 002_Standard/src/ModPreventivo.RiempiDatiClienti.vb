' Fills the customer section of a quote form from a Jet database and prepares the form's print
' preview. riempidaticlienti reads the customer row picked in ComboBox8. It then finds the quote
' by number and year to get its stored heading choice, and shows or hides that choice depending on
' which name fields are filled. Button7_Click works out the page count at 20 grid rows per page,
' then opens a newly built preview dialog. Both methods rely on form-level state: the shared
' connection, the CLIENTE index-to-ID array and the page counters.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The data source path is read from Principale.TextBox5 once, when this form instance is
    ''' constructed, so later edits to that box do not change this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Indexed by ComboBox8.SelectedIndex: entry i holds the Anagrafica ID for the item at index i.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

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
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Any failure jumps to ErrHandler, which logs the error and releases the readers and the
    ''' connection. Examples are an empty selection, which evaluates CLIENTE(-1), or a query that
    ''' matches no row, where Item is read from a reader with no current row.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo ErrHandler

        ' The connection is opened only when it is closed, and it is closed again before the
        ' method ends on both the normal and the error path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim sSQL As String
        sSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        cmd = New OleDbCommand(sSQL, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()

        ' Columns are read by ordinal, so this mapping depends on the column order that SELECT *
        ' returns from Anagrafica.
        TextBox20.Text = dr.Item(1).ToString
        TextBox19.Text = dr.Item(2).ToString
        TextBox21.Text = dr.Item(3).ToString
        TextBox3.Text = dr.Item(7).ToString
        TextBox4.Text = dr.Item(8).ToString
        TextBox5.Text = dr.Item(9).ToString
        TextBox7.Text = dr.Item(10).ToString
        TextBox18.Text = dr.Item(11).ToString
        TextBox8.Text = dr.Item(17).ToString
        TextBox9.Text = dr.Item(4).ToString
        TextBox6.Text = CStr(CLIENTE(ComboBox8.SelectedIndex))
        TextBox22.Text = dr.Item(31).ToString

        dr.Close()
        Dim cmd2 As OleDbCommand
        Dim dr2 As OleDbDataReader
        Dim ID As Integer
        sSQL = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        cmd2 = New OleDbCommand(sSQL, objConnection)
        ' OleDb binds "?" parameters by position, so Numero must be added before Anno.
        cmd2.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        cmd2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        dr2 = cmd2.ExecuteReader()
        dr2.Read()
        ID = CInt(dr2.Item(0))
        dr2.Close()

        Dim cmd3 As OleDbCommand
        Dim dr3 As OleDbDataReader
        sSQL = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & ID & ""
        cmd3 = New OleDbCommand(sSQL, objConnection)
        dr3 = cmd3.ExecuteReader()
        dr3.Read()
        ' Any value other than "R", including an empty one, selects RadioButton2.
        If dr3.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        dr3.Close()

        ' When all three fields are filled, the stored choice is kept and shown so the user can
        ' change it. Otherwise the choice is hidden and forced: RadioButton1 when only TextBox20
        ' has text, RadioButton2 when TextBox20 is empty.
        If TextBox20.Text <> "" And (TextBox19.Text <> "" And TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        Else
            If TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Also reached on success by falling through; Err.Number is then 0 and nothing is done.
ErrHandler:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application's startup folder.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + CStr(Date.Now.Hour) + ":" + CStr(Date.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Erl()) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbNewLine)
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If dr2 IsNot Nothing AndAlso Not dr2.IsClosed Then dr2.Close()
            If dr3 IsNot Nothing AndAlso Not dr3.IsClosed Then dr3.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        Else
        End If

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' An empty grid still yields one page.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' At 20 rows per page, subtracting 0.01 stops exact multiples from rounding up: 20
            ' rows gives Int(1.99) = 1 page, and 21 rows gives Int(2.04) = 2.
            NumPagine = CInt(Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
        End If

        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' When Principale.TextBox8 is empty, the document keeps the printer already named in its
        ' settings.
        If My.Forms.Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub

End Class
