' Loads a customer's registry data and the invoice's heading choice into the form, and sizes a
' print preview of the invoice. riempidaticlienti reads the Anagrafica row whose ID sits in
' CLIENTE at the ComboBox8 index, then finds the invoice ID from its number, year and numbering
' and reads that invoice's Intestazione flag. Button7_Click picks one of two print documents by
' TextBox11.MaxLength and sets NumeroRighe, NumPagine and the row counters as form fields before
' opening the preview. The connection is opened and closed inside riempidaticlienti on every call.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built once when the form is created, so the database path is taken from Principale.TextBox5
    ''' at that moment; later edits to that box do not reach this connection.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Maps each ComboBox8 position to an Anagrafica ID, so its order must match the combo's items.
    ''' </summary>
    Private CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Private STARTC As Integer
    Private ENDC As Integer
    Private NumPagine As Integer
    ''' <summary>
    ''' Starts at 1 and is not reset in this file.
    ''' </summary>
    Private NumPagParziale As Integer = 1
    Private RIGHEfatte As Integer
    Private RigaI As Integer
    ''' <summary>
    ''' Set to 20 or 14 by Button7_Click on the second print path.
    ''' </summary>
    Private RigheAssegnatePerPagina As Integer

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
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox


    Private Sub riempidaticlienti()
        ' Any failure below jumps to Err_Gestione, which closes the connection, shows a message
        ' and appends a line to Error.log.
        On Error GoTo Err_Gestione
        If objConnection.State = 0 Then objConnection.Open()

        Dim Comando, Comando2, Comando3 As OleDbCommand
        Dim Dati, Dati2, Dati3 As OleDbDataReader
        Dim Comando4 As String
        Dim numf As Integer
        Comando4 = "SELECT * FROM Anagrafica WHERE ID=?"
        Comando = New OleDbCommand(Comando4, objConnection)
        Comando.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
        Dati = Comando.ExecuteReader()
        ' Columns are read by position, so these ordinals depend on the column order of the
        ' Anagrafica table.
        Dati.Read()
        TextBox20.Text = Dati(1).ToString
        TextBox19.Text = Dati(2).ToString
        TextBox21.Text = Dati(3).ToString
        TextBox3.Text = Dati(7).ToString
        TextBox4.Text = Dati(8).ToString
        TextBox5.Text = Dati(9).ToString

        TextBox7.Text = Dati(10).ToString
        TextBox18.Text = Dati(11).ToString
        TextBox8.Text = Dati(17).ToString
        TextBox9.Text = Dati(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = Dati(31).ToString
        Dati.Close()

        ' CInt on the combo texts raises an error, handled at Err_Gestione, if they are not
        ' numeric.
        Comando4 = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Comando2 = New OleDbCommand(Comando4, objConnection)
        Comando2.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        Comando2.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        Comando2.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dati2 = Comando2.ExecuteReader()
        Dati2.Read()
        numf = Dati2(0)
        Dati2.Close()
        Comando4 = "SELECT Intestazione FROM ClienteFattura WHERE Fattura=?"
        Comando3 = New OleDbCommand(Comando4, objConnection)
        Comando3.Parameters.AddWithValue("@Fattura", numf)
        Dati3 = Comando3.ExecuteReader()
        Dati3.Read()

        ' A stored "R" selects RadioButton1; any other value selects RadioButton2.
        If Dati3(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        Dati3.Close()

        ' With all three fields filled, the heading choice is shown. With TextBox20 filled but
        ' TextBox19 or TextBox21 empty, it is hidden and forced to RadioButton1. Otherwise it is
        ' hidden and forced to RadioButton2. The last two cases overwrite the value read from
        ' ClienteFattura.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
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
' Reached both on error and by falling through; Err.Number of 0 tells the two apart. State 1 means
' Open.
Err_Gestione:
        If objConnection.State = 1 Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String
            filename = Application.StartupPath & "\Error.log"
            Dim contenuto As String
            ' Day, month and time are not zero-padded, for example 5/3 at 9:7.
            contenuto = Date.Now.Day() & "/" & Date.Now.Month & "/" & Date.Now.Year & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute _
                    & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name & " - Descrizione Tecnica: " & Err.Description _
                    & vbNewLine
            System.IO.File.AppendAllText(filename, contenuto)
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' "Selezionare" means no year has been chosen yet.
        If ComboBox1.Text = "Selezionare" Then
            Exit Sub
        Else
            ' A MaxLength of 36 selects PrintDocument2, where every grid row counts as one line
            ' and a page holds 20 rows.
            If TextBox11.MaxLength = 36 Then
                If Me.DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = Me.DataGridView1.Rows.Count
                    ' Subtracting 0.01 stops an exact multiple from adding a page. For 20 rows,
                    ' 20/20 - 0.01 = 0.99, Int gives 0, so there is 1 page. For 21 rows, 1.05 -
                    ' 0.01 = 1.04, Int gives 1, so there are 2 pages.
                    NumPagine = (1 + Int(((Me.DataGridView1.Rows.Count) / 20) - 0.01))
                End If
                PrintPreviewDialog1 = New PrintPreviewDialog()
                PrintPreviewDialog1.Document = PrintDocument2
                ' An empty Principale.TextBox8 leaves the document's default printer.
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()

            Else
                ' The counters are reset so that each new preview starts from the first row.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0
                If Me.DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    For i As Integer = 0 To (Me.DataGridView1.Rows.Count - 1)
                        ' Each description in column 3 takes one printed line for each 35
                        ' characters it starts. A 70-character text gives Int(2) + 1 = 3 lines,
                        ' and a 34-character text gives 1 line.
                        NumeroRighe = NumeroRighe + (Int((Me.DataGridView1.Rows(i).Cells(3).Value.ToString.Length) / 35) + 1)
                    Next
                    ' If every description fits on one line, a page holds 20 rows; if any
                    ' description wraps, it holds 14.
                    If NumeroRighe = Me.DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If

                    ' For example, 30 lines at 14 per page gives 30/14 - 0.01 ≈ 2.13, Int gives 2,
                    ' so there are 3 pages.
                    NumPagine = (1 + Int(((NumeroRighe) / RigheAssegnatePerPagina) - 0.01))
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
