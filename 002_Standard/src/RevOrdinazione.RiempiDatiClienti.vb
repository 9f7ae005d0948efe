' Fills a supplier combo box from the Fornitori table, then loads the chosen supplier's fields and
' the current order's header choice into the form, and prepares a print preview.
' riempicomboclienti builds CLIENTE in step with the ComboBox8 items, so riempidaticlienti must
' run after it and maps the selected index to a record ID through that array. Both data methods
' open the shared objConnection if it is closed and close it when they finish. On a runtime error
' they jump to a handler that closes any open reader and the connection, shows a message and
' appends a line to Error.log.
Imports System.IO
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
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

    ''' <summary>
    ''' Record IDs in the same order as the ComboBox8 items, so item i belongs to CLIENTE(i).
    ''' </summary>
    Private CLIENTE() As Integer
    ''' <summary>
    ''' Set by Button7_Click just before the preview opens.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer
    Private Sub riempicomboclienti()
        On Error GoTo errHand
        ComboBox8.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()

        Dim conta, N As Integer
        Dim x As Integer
        Dim Query As String
        Dim Cmd As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        ' The row count is read first so the ID array can be sized before the rows are read; the
        ' loop then reads exactly N rows.
        Query = "SELECT count(*) FROM Fornitori"
        Cmd = New OleDb.OleDbCommand(Query, objConnection)
        dr = Cmd.ExecuteReader
        dr.Read()
        N = dr(0)
        dr.Close()

        If N > 0 Then
            Query = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Cmd = New OleDb.OleDbCommand(Query, objConnection)
            dr = Cmd.ExecuteReader
            ' Gives N slots, indexed 0 to N-1, matching the combo indexes.
            ReDim CLIENTE(N - 1)
            For conta = 0 To N - 1
                dr.Read()
                ' With both RagioneSociale and Cognome the text is "RagioneSociale (Cognome
                ' Nome)". With only Cognome it is "Cognome Nome". Otherwise it is RagioneSociale
                ' alone, which is an empty item when both fields are empty.
                If ((dr(1).ToString <> "") And (dr(2).ToString <> "")) Then
                    ComboBox8.Items.Add(dr(1).ToString + " (" + dr(2).ToString + " " + dr(3).ToString + ")")
                ElseIf ((dr(1).ToString = "") And (dr(2).ToString <> "")) Then
                    ComboBox8.Items.Add(dr(2).ToString + " " + dr(3).ToString)
                Else
                    ComboBox8.Items.Add(dr(1).ToString)
                End If
                ' Stored at the same index as the item just added, keeping the array and the combo
                ' aligned.
                CLIENTE(conta) = dr(0)
            Next
            dr.Close()
        End If

        ' On success, execution falls through into errHand with Err.Number 0, so the handler body
        ' is skipped.
        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
errHand:
        If Err.Number <> 0 Then
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
            MsgBox("Unexpected error " + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & Chr(9) & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
    Private Sub riempidaticlienti()
        On Error GoTo errHand
        ' With no selection, nothing is loaded and the connection is not touched.
        If ComboBox8.SelectedIndex = -1 Then Exit Sub

        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()
        Dim Query As String
        Dim Cmd As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        Dim Cmd1 As OleDb.OleDbCommand
        Dim dr1 As OleDb.OleDbDataReader
        Dim Cmd2 As OleDb.OleDbCommand
        Dim dr2 As OleDb.OleDbDataReader
        Dim NumFattura As Integer


        ' The ID comes from CLIENTE at the selected index, so the combo must have been filled by
        ' riempicomboclienti.
        Query = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Cmd = New OleDb.OleDbCommand(Query, objConnection)
        dr = Cmd.ExecuteReader
        dr.Read()

        ' Fields are read by ordinal position from SELECT *, so this mapping depends on the column
        ' order of Fornitori.
        TextBox20.Text = dr(1).ToString
        TextBox19.Text = dr(2).ToString
        TextBox21.Text = dr(3).ToString
        TextBox3.Text = dr(7).ToString
        TextBox4.Text = dr(8).ToString
        TextBox5.Text = dr(9).ToString
        TextBox7.Text = dr(10).ToString
        TextBox18.Text = dr(11).ToString
        TextBox8.Text = dr(17).ToString
        TextBox9.Text = dr(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = dr(31).ToString

        dr.Close()

        ' OleDb binds "?" placeholders by position, so the number (ComboBox7) must be added before
        ' the year (ComboBox1). A non-numeric combo text makes CInt fail, which sends control to
        ' the handler.
        Query = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        Cmd1 = New OleDb.OleDbCommand(Query, objConnection)
        Cmd1.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        Cmd1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        dr1 = Cmd1.ExecuteReader
        dr1.Read()
        ' If no order matches, Read returns False and reading dr1(0) raises an error, which is
        ' handled below.
        NumFattura = dr1(0)
        dr1.Close()

        Query = "SELECT Intestazione FROM ClienteOrdinazione WHERE Fattura=" & NumFattura & ""
        Cmd2 = New OleDb.OleDbCommand(Query, objConnection)
        dr2 = Cmd2.ExecuteReader
        dr2.Read()

        ' A stored "R" selects RadioButton1; any other value selects RadioButton2.
        If dr2(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        dr2.Close()

        ' If all three name fields are filled, the choice is shown and keeps the stored value. If
        ' only TextBox20 is filled, the choice is hidden and forced to RadioButton1. If TextBox20
        ' is empty, it is hidden and forced to RadioButton2, overriding the value loaded above.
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

        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
errHand:
        If Err.Number <> 0 Then
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If dr1 IsNot Nothing AndAlso Not dr1.IsClosed Then dr1.Close()
            If dr2 IsNot Nothing AndAlso Not dr2.IsClosed Then dr2.Close()
            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
            MsgBox("Unexpected error " + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & Chr(9) & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Pages hold 20 rows. For 40 rows, 40/20 - 0.01 = 1.99, plus 1 gives 2.99, and Int gives
        ' 2. For 41 rows the result is Int(3.04) = 3. The 0.01 keeps exact multiples of 20 from
        ' adding a page. An empty grid still gives one page.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If

        ' A fresh dialog is created on each click and the previous one is disposed first.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' A non-empty printer name on Principale overrides the document's printer; otherwise the
        ' current setting stays.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text

        PrintPreviewDialog1.ShowDialog()

    End Sub

End Class
