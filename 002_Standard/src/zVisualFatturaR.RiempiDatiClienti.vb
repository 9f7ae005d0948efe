' Fills a supplier combo box from the Fornitori table and keeps each supplier's ID in a parallel
' array. It then copies the chosen supplier's fields and its invoice heading type into the form's
' controls. A print button counts pages from the grid rows and opens a print preview on one of two
' print documents. riempicomboclienti must run before riempidaticlienti, which looks up CLIENTE by
' ComboBox8.SelectedIndex. Both data methods open the shared objConnection when it is closed and
' close it again on exit or in their error handler.
Imports MySql.Data.MySqlClient
Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parallel to ComboBox8.Items: item i belongs to the supplier whose ID is CLIENTE(i). It is
    ''' sized NUM + 1, so the last slot stays 0.
    ''' </summary>
    Private CLIENTE() As Integer
    Private NumeroRighe As Integer
    ''' <summary>
    ''' These counters are reset to 0 before PrintDocument1 is previewed.
    ''' </summary>
    Private STARTC, ENDC As Integer
    Private NumPagine As Integer
    Private NumPagParziale As Integer = 1
    Private RIGHEfatte, RigaI As Integer
    ''' <summary>
    ''' Set to 20 when every description fits on one printed line, otherwise 14.
    ''' </summary>
    Private RigheAssegnatePerPagina As Integer

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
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


    ''' <summary>
    ''' When Fornitori is empty, the combo is left cleared and CLIENTE keeps whatever it held
    ''' before.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errore
        Dim NUM As Integer
        Dim reader1 As MySqlDataReader
        Dim reader2 As MySqlDataReader
        Dim risultati1 As MySqlCommand
        Dim risultati2 As MySqlCommand
        Dim sql As String
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count sets both the array size and how many rows the loop below reads.
        sql = "SELECT count(*) FROM Fornitori"
        risultati1 = New MySqlCommand(sql, objConnection)
        reader1 = risultati1.ExecuteReader
        reader1.Read()
        NUM = CInt(reader1(0))
        reader1.Close()

        If NUM > 0 Then
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            risultati2 = New MySqlCommand(sql, objConnection)
            reader2 = risultati2.ExecuteReader
            ReDim CLIENTE(NUM)
            For riga = 0 To NUM - 1 'numero delle inserzioni
                reader2.Read()
                ' With a company name and a surname the label is "Rossi Srl (Rossi Mario)". With
                ' only a surname it is "Rossi Mario". In any other case only the company name is
                ' shown, which may be blank.
                If reader2(1).ToString <> "" And reader2(2).ToString <> "" Then
                    ComboBox8.Items.Add(reader2(1).ToString + " (" + reader2(2).ToString + " " + reader2(3).ToString + ")")
                ElseIf reader2(1).ToString = "" And reader2(2).ToString <> "" Then
                    ComboBox8.Items.Add(reader2(2).ToString + " " + reader2(3).ToString)
                Else
                    ComboBox8.Items.Add(reader2(1).ToString)
                End If
                ' Each branch adds exactly one item, so riga is also the index of the item just
                ' added.
                CLIENTE(riga) = CInt(reader2(0))
            Next
            reader2.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Reached on any runtime error. It closes whichever readers were opened and the connection. When
' an error number is set, it shows a message and appends the date, time, error number, Erl line
' and description to Error.log in the startup folder.
errore:
        If reader1 IsNot Nothing Then reader1.Close()
        If reader2 IsNot Nothing Then reader2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText((Application.StartupPath + "\Error.log"), Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + ControlChars.NewLine)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Needs a selected item in ComboBox8 and an invoice number and year in ComboBox7 and
    ''' ComboBox1.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo errore
        Dim RISULTA, RISULTACONTATORE, RISULTATIPOINT As MySqlCommand
        Dim READER, READERCONTATORE, READERTIPOINT As MySqlDataReader
        Dim sql As String
        Dim numerointestazione As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Fornitori columns are read by position (1–4, 7–11, 17, 31), so a change in the table's
        ' column order shifts the values into the wrong text boxes.
        sql = "SELECT * FROM Fornitori WHERE ID=" + CLIENTE(ComboBox8.SelectedIndex).ToString + ""
        RISULTA = New MySqlCommand(sql, objConnection)
        READER = RISULTA.ExecuteReader
        READER.Read()
        TextBox20.Text = READER(1).ToString
        TextBox19.Text = READER(2).ToString
        TextBox21.Text = READER(3).ToString
        TextBox5.Text = READER(7).ToString
        TextBox4.Text = READER(8).ToString
        TextBox3.Text = READER(9).ToString
        TextBox7.Text = READER(10).ToString
        TextBox18.Text = READER(11).ToString
        TextBox8.Text = READER(17).ToString
        TextBox9.Text = READER(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex).ToString
        TextBox22.Text = READER(31).ToString
        READER.Close()

        ' Finds the invoice by number and year with an empty Numerazione. If no row matches,
        ' reading column 0 raises an error and control jumps to errore.
        sql = "SELECT ID FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione='')"
        RISULTACONTATORE = New MySqlCommand(sql, objConnection)
        RISULTACONTATORE.Parameters.AddWithValue("@numero", ComboBox7.Text)
        RISULTACONTATORE.Parameters.AddWithValue("@anno", ComboBox1.Text)
        READERCONTATORE = RISULTACONTATORE.ExecuteReader
        READERCONTATORE.Read()
        numerointestazione = CInt(READERCONTATORE(0))
        READERCONTATORE.Close()
        sql = "SELECT Intestazione FROM ClienteFatturaR WHERE Fattura=" + numerointestazione.ToString + ""
        RISULTATIPOINT = New MySqlCommand(sql, objConnection)
        READERTIPOINT = RISULTATIPOINT.ExecuteReader
        READERTIPOINT.Read()
        ' An Intestazione of "R" checks RadioButton1. Any other value checks RadioButton2.
        If READERTIPOINT(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        READERTIPOINT.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        If READER IsNot Nothing Then READER.Close()
        If READERCONTATORE IsNot Nothing Then READERCONTATORE.Close()
        If READERTIPOINT IsNot Nothing Then READERTIPOINT.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText((Application.StartupPath + "\Error.log"), Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + ControlChars.NewLine)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Nothing happens until a year other than the "Selezionare" placeholder is chosen.
        If ComboBox1.Text <> "Selezionare" Then
            ' A MaxLength of 36 selects the PrintDocument2 layout, with a fixed 20 grid rows per
            ' page.
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Subtracting 0.01 stops an exact multiple from adding an empty page. 40 rows
                    ' give Int(1 + 1.99) = 2 pages, while 45 rows give Int(1 + 2.24) = 3.
                    NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
                End If

                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' A non-empty printer name in Principale.TextBox8 overrides the default printer
                ' for the preview's document.
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()

                Exit Sub
            End If

            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else

                NumeroRighe = 0
                For riga = 0 To DataGridView1.Rows.Count - 1
                    ' Each description in column 3 takes (length - 1) \ 35 + 1 printed lines: 34
                    ' characters take 1, 35 take 1, 70 take 2.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(riga).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next
                ' Equality means no description needed a second line. For example, three rows
                ' whose descriptions are 10, 50 and 20 characters long give 1 + 2 + 1 = 4 lines,
                ' so 4 ≠ 3 and the page holds 14.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If
                ' Uses the same 0.01 rounding as above, applied to printed lines rather than rows.
                ' 4 lines at 14 per page give Int(1 + 0.2757) = 1 page, and 28 lines give Int(1 +
                ' 1.99) = 2.
                NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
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
