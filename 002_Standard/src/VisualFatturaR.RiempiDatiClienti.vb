' Fills a supplier selector from the Fornitori table, loads the chosen record into the form for
' the current invoice, and sets up print previews. riempicomboclienti builds the ComboBox8 items
' and the CLIENTE array in step, so a combo index maps to a record ID; riempidaticlienti relies on
' that mapping and must run after it. Both data methods open the shared objConnection if it is
' closed and close it on success or on error. Button7_Click works out row and page counts into
' fields, then previews one of two print documents.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Drawing.Brushes
Imports System.IO
Imports Microsoft.Office.Interop
Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Record IDs in the same order as the ComboBox8 items, so CLIENTE(i) is the ID for item i.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' These and RIGHEfatte and RigaI are reset to 0 before each PrintDocument1 preview, so a new
    ''' preview starts from the first row.
    ''' </summary>
    Dim STARTC As Integer, ENDC As Integer
    Dim NumPagine As Integer, RIGHEfatte As Integer, RigaI As Integer
    Dim NumPagParziale As Integer = 1
    Dim GIORNO As Integer
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer
    ''' <summary>
    ''' 20 when every grid row fits on one printed line, otherwise 14, since wrapped descriptions
    ''' take more space.
    ''' </summary>
    Dim RigheAssegnatePerPagina As Integer

    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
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
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    Private Sub riempicomboclienti()
        On Error GoTo errore
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count is read first so the CLIENTE array can be sized before the rows are read.
        Dim str As String = "SELECT count(*) FROM Fornitori"
        Dim cmd As OleDbCommand = New OleDbCommand(str, objConnection)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        dr.Read()
        Dim num As Integer = CInt(dr(0))
        dr.Close()
        If num > 0 Then
            str = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmd1 As OleDbCommand = New OleDbCommand(str, objConnection)
            Dim dr1 As OleDbDataReader = cmd1.ExecuteReader()
            ' ReDim with num gives num + 1 slots; the loop fills only indexes 0 to num - 1.
            ReDim CLIENTE(num)
            For i = 0 To CInt(num - 1)
                dr1.Read()
                ' A record with both company and surname shows as "Company (Surname Name)", one
                ' with only a surname shows as "Surname Name", and any other shows the company
                ' alone.
                If dr1(1).ToString() <> "" And dr1(2).ToString() <> "" Then
                    ComboBox8.Items.Add(dr1(1).ToString() & " (" & dr1(2).ToString() & " " & dr1(3).ToString() & ")")
                Else
                    If dr1(1).ToString() = "" And dr1(2).ToString() <> "" Then
                        ComboBox8.Items.Add(dr1(2).ToString() & " " & dr1(3).ToString())
                    Else
                        ComboBox8.Items.Add(dr1(1).ToString())
                    End If
                End If
                ' The ID is stored at the same index as the item just added, which keeps the
                ' mapping.
                CLIENTE(i) = dr1(0)
            Next
            dr1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Normal completion also falls through to this label; Err.Number is then 0, so nothing is shown or
' logged.
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the startup folder, with the date as
            ' day/month/year.
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub riempidaticlienti()
        On Error GoTo errore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim str As String, IDF As Integer
        ' A SelectedIndex of -1 makes this indexing fail, which sends control to the error
        ' handler.
        str = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim cmd As OleDbCommand = New OleDbCommand(str, objConnection)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        dr.Read()
        ' Fields are read by column position from SELECT *, so changing the column order of
        ' Fornitori changes which box gets which value.
        TextBox20.Text = dr(1).ToString()
        TextBox19.Text = dr(2).ToString()
        TextBox21.Text = dr(3).ToString()
        TextBox5.Text = dr(7).ToString()
        TextBox4.Text = dr(8).ToString()
        TextBox3.Text = dr(9).ToString()
        TextBox7.Text = dr(10).ToString()
        TextBox18.Text = dr(11).ToString()
        TextBox8.Text = dr(17).ToString()
        TextBox9.Text = dr(4).ToString()
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = dr(31).ToString()
        dr.Close()
        ' Finds the invoice by its number and year, taking only rows whose Numerazione is empty;
        ' non-numeric text in either combo makes CInt fail.
        str = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione='')"
        Dim cmd3 As OleDbCommand = New OleDbCommand(str, objConnection)
        cmd3.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        cmd3.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        Dim dr3 As OleDbDataReader = cmd3.ExecuteReader()
        dr3.Read()
        ' If no invoice matches, reading the row fails and the error handler runs.
        IDF = dr3(0)
        dr3.Close()
        str = "SELECT Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDF & ""
        Dim cmd2 As OleDbCommand = New OleDbCommand(str, objConnection)
        Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
        dr2.Read()
        ' Only the value "R" selects RadioButton1; any other value, including empty, selects
        ' RadioButton2.
        If dr2(0).ToString() = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        dr2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' No year has been chosen yet, so no preview is shown.
        If ComboBox1.Text = "Selezionare" Then Exit Sub
        ' A MaxLength of 36 selects the PrintDocument2 layout, with a fixed 20 rows per page.
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 keeps an exact multiple from adding a page: 40 rows give
                ' Int(2.99) = 2 pages, and 41 rows give Int(3.04) = 3.
                NumPagine = CInt(Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
            End If
            ' A new dialog is made on each click and given the chosen document.
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            ' A printer name set in Principale.TextBox8 replaces the default printer; an empty
            ' name leaves the default.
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
                For O = 0 To DataGridView1.Rows.Count - 1
                    ' Each row's column 3 text takes (length - 1) \ 35 + 1 printed lines, so 34
                    ' characters take 1 line and 70 take 2.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(O).Cells(3).Value.ToString().Length - 1) \ 35 + 1)
                Next
                ' The totals match only when each row counted as one line, because every row adds
                ' at least 1.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If
                ' Example: 30 printed lines at 14 per page give 30 / 14 - 0.01 + 1 ≈ 3.13, so 3
                ' pages.
                NumPagine = CInt(Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01)))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

End Class
