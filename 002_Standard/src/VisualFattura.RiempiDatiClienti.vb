' Loads the customer list into ComboBox8, fills the selected customer's fields and invoice header
' choice from a Jet database, and works out the page count before showing a print preview of the
' invoice lines. riempicomboclienti stores each Anagrafica ID in CLIENTE at the same index as its
' combo item, and riempidaticlienti relies on that pairing, so the list must be filled before
' details are read. Both methods open the shared objConnection only when it is closed and close it
' when done, logging any failure to Error.log in the startup folder. Button7_Click resets the
' class-level paging counters, then previews with PrintDocument2 or PrintDocument1 depending on
' TextBox11.MaxLength.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is created,
    ''' so later edits to that box do not reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Holds Anagrafica IDs, indexed like the items of ComboBox8, so a selected index turns into a
    ''' customer ID.
    ''' </summary>
    Dim CLIENTE() As Integer
    ''' <summary>
    ''' Total printed lines counted by Button7_Click; in the TrueType layout a row counts once per
    ''' started block of 36 description characters.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagParziale As Integer
    Dim STARTC As Integer 'ID RIGA SELEZIONATA
    Dim ENDC As Integer 'ID RIGA SELEZIONATA
    Dim NumPagine As Integer
    Dim RIGHEfatte As Integer
    ''' <summary>
    ''' RigheAssegnatePerPagina is set only in the TrueType branch of Button7_Click, to 20 or 14.
    ''' </summary>
    Dim RigaI, RigheAssegnatePerPagina As Integer

    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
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
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox

    Private Sub riempicomboclienti()
        ' Any runtime error jumps to gestore; the same label is also reached on success, where
        ' Err.Number is 0 and nothing happens.
        On Error GoTo gestore
        ComboBox8.Items.Clear()
        Dim CMD As OleDbCommand
        Dim sql As String
        Dim dr As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The row count sizes CLIENTE and bounds the read loop below, so the loop reads exactly
        ' that many rows.
        Dim NumResAnac As Integer
        sql = "SELECT count(*) FROM Anagrafica"
        CMD = New OleDbCommand(sql, objConnection)
        dr = CMD.ExecuteReader()
        dr.Read()
        NumResAnac = dr.Item(0)
        dr.Close()
        Dim i, y As Integer
        If NumResAnac > 0 Then
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            CMD = New OleDbCommand(sql, objConnection)
            dr = CMD.ExecuteReader()
            ' ReDim gives NumResAnac + 1 slots (0 to NumResAnac); only the first NumResAnac are
            ' filled.
            ReDim CLIENTE(NumResAnac)
            For y = 0 To NumResAnac - 1
                dr.Read()
                ' Example: RagioneSociale "Alfa", Cognome "Beta", Nome "Gamma" shows "Alfa (Beta
                ' Gamma)"; with empty RagioneSociale it shows "Beta Gamma"; with empty Cognome it
                ' shows only RagioneSociale.
                If dr.Item(1).ToString <> "" And dr.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(dr.Item(1).ToString + " (" + dr.Item(2).ToString + " " + dr.Item(3).ToString + ")")
                Else
                    If dr.Item(1).ToString = "" And dr.Item(2).ToString <> "" Then
                        ComboBox8.Items.Add(dr.Item(2).ToString + " " + dr.Item(3).ToString)
                    Else
                        ComboBox8.Items.Add(dr.Item(1).ToString)
                    End If
                End If
                ' The ID goes to slot y, the same position as the item just added, which keeps the
                ' combo and CLIENTE aligned.
                CLIENTE(y) = dr.Item(0)
            Next y
            dr.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
gestore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    Private Sub riempidaticlienti()
        On Error GoTo gestore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        '-----------------------------------Prelevo Dati Anagrafici---------------------------------------------
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        ' Needs riempicomboclienti to have run and an item to be selected; SelectedIndex -1 raises
        ' an error and lands in gestore.
        sql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        cmd = New OleDbCommand(sql, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()
        ' Fields are read by column position, so these indexes depend on the column order of
        ' Anagrafica.
        TextBox20.Text = dr.Item(1).ToString
        TextBox19.Text = dr.Item(2).ToString
        TextBox21.Text = dr.Item(3).ToString
        TextBox5.Text = dr.Item(7).ToString
        TextBox4.Text = dr.Item(8).ToString
        TextBox3.Text = dr.Item(9).ToString
        TextBox7.Text = dr.Item(10).ToString
        TextBox18.Text = dr.Item(11).ToString
        TextBox8.Text = dr.Item(17).ToString
        TextBox9.Text = dr.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = dr.Item(31).ToString
        dr.Close()

        ' OleDb binds ? placeholders by position, so the parameters must be added in the order
        ' Numero, Anno, Numerazione; their names are not used for matching.
        sql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim cmd4 As OleDbCommand
        Dim dr4 As OleDbDataReader
        Dim id_F As Integer
        cmd4 = New OleDbCommand(sql, objConnection)
        ' CInt fails on non-numeric combo text, which sends control to gestore.
        cmd4.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        cmd4.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        cmd4.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        dr4 = cmd4.ExecuteReader()
        ' Only the first matching invoice is used; if none matches, reading Item(0) raises an
        ' error handled in gestore.
        dr4.Read()
        id_F = dr4.Item(0)
        dr4.Close()

        sql = "SELECT Intestazione FROM ClienteFattura WHERE Fattura=" & id_F & ""
        Dim cmd3 As OleDbCommand
        Dim dr3 As OleDbDataReader
        cmd3 = New OleDbCommand(sql, objConnection)
        dr3 = cmd3.ExecuteReader()
        dr3.Read()
        ' Only the exact value "R" selects RadioButton1; any other value, including empty, selects
        ' RadioButton2.
        If dr3.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        dr3.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
gestore:
        If Err.Number <> 0 Then
            ' A failure partway through can leave readers and the connection open, so they are
            ' closed here before reporting.
            If dr4 IsNot Nothing AndAlso Not dr4.IsClosed Then dr4.Close()
            If dr3 IsNot Nothing AndAlso Not dr3.IsClosed Then dr3.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' "Selezionare" is the unselected year text; nothing is previewed until a year is chosen.
        If ComboBox1.Text <> "Selezionare" Then
            '---------------CALCOLO DELLE PAGINE---------------------
            NumPagParziale = 1
            ' These counters are class fields and keep their values from the previous preview, so
            ' they are reset before each one.
            STARTC = 0 'ID RIGA SELEZIONATA
            ENDC = 0 'ID RIGA SELEZIONATA
            STARTC = 0 'ID RIGA SELEZIONATA
            ENDC = 0 'ID RIGA SELEZIONATA
            RIGHEfatte = 0
            RigaI = 0
            ' A MaxLength of 36 selects the fixed 20-rows-per-page layout; any other value uses
            ' the TrueType line counting below.
            If TextBox11.MaxLength = 36 Then
                '--------------------------------------------------NO TrueType------------------------------------------
                '----------CALCOLO DELLE PAGINE----------------
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' 20 rows per page, with -0.01 keeping exact multiples from adding a page: 20
                    ' rows gives Int(1.99) = 1, 21 rows gives Int(2.04) = 2.
                    NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
                End If
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' An empty printer name leaves the document's default printer in place.
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            Else
                STARTC = 0 'ID RIGA SELEZIONATA
                ENDC = 0 'ID RIGA SELEZIONATA
                RIGHEfatte = 0
                RigaI = 0
                '-------------------------------TrueType-------------------------------------------
                '--------------VERIFICA SE LE RIGHE DA STAMPARE nn DIVENTANO RIGHE CON PIU DI UNA LINEA---------------
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    Dim j, k As Integer
                    For j = 0 To DataGridView1.Rows.Count - 1
                        ' One Replace pass halves each run of spaces, so four spaces become two,
                        ' not one.
                        DataGridView1.Rows(j).Cells(3).Value = DataGridView1.Rows(j).Cells(3).Value.ToString.Replace("  ", " ")
                    Next j

                    For k = 0 To DataGridView1.Rows.Count - 1
                        ' Each row takes Int(length / 36) + 1 lines: 35 characters give 1, 36 give
                        ' 2, 72 give 3.
                        NumeroRighe = NumeroRighe + (Int(DataGridView1.Rows(k).Cells(3).Value.ToString.Length / 36) + 1)
                    Next k
                    ' If every row fits on one line, pages hold 20 rows; if any row wraps, the
                    ' allowance drops to 14.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If

                    ' Example: 30 lines at 14 per page gives Int(1 + 2.14 - 0.01) = 3 pages.
                    NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
                End If

                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            End If
        End If

    End Sub
End Class
