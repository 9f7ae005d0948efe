' Loads customers from the MySQL Anagrafica table into the invoice form and copies a chosen
' customer's details into its fields, then prepares a print preview. riempicomboclienti fills
' ComboBox1 and the CLIENTE array in the same order, so a combo index finds the customer ID that
' riempidaticlienti queries. Both database methods open the shared connection only if it is closed
' and close it before leaving, even on error. Button7_Click works out the page count and resets
' the row counters the print layout reads before showing the preview.
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    'oggetto per la connessione al database
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Customer IDs stored by ComboBox1 position. ReDim CLIENTE(n) gives n+1 slots, and only the
    ''' first n are filled. When the table is empty the array is left as it was.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' STARTC, ENDC, RIGHEfatte and RigaI are set back to 0 in Button7_Click before each
    ''' wrapped-layout preview.
    ''' </summary>
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    ''' <summary>
    ''' Either 20 or 14, chosen in Button7_Click depending on whether any description wraps.
    ''' </summary>
    Dim RigheAssegnatePerPagina As Integer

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
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Each call appends the four VAT rates from Principale again. A second call without clearing
    ''' the list leaves duplicates.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)
    End Sub


    Private Sub riempicomboclienti()

        On Error GoTo Err_Handler
        'pulisce le combo box
        ComboBox1.Items.Clear()

        'apre la connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlstring As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim recordsCount As Integer
        Dim idx As Integer

        'controlla che esista almeno un cliente
        sqlstring = "SELECT count(*) FROM Anagrafica"
        objCommand = New MySqlCommand(sqlstring, objConnection)

        objReader = objCommand.ExecuteReader()
        objReader.Read()
        recordsCount = CInt(objReader.Item(0))
        objReader.Close()

        If recordsCount > 0 Then

            'carica i clienti
            sqlstring = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            objCommand = New MySqlCommand(sqlstring, objConnection)
            objReader = objCommand.ExecuteReader()
            ReDim CLIENTE(recordsCount)
            For idx = 0 To recordsCount - 1
                objReader.Read()
                ' A customer with a company name shows as "RagioneSociale (Cognome Nome)". One
                ' without shows as "Cognome Nome".
                If objReader.Item(1).ToString() <> "" Then
                    ComboBox1.Items.Add(objReader.Item(1) & " (" & objReader.Item(2) & " " & objReader.Item(3) & ")")
                Else
                    ComboBox1.Items.Add(objReader.Item(2) & " " & objReader.Item(3))
                End If

                CLIENTE(idx) = CInt(objReader.Item(0))
            Next
            objReader.Close()

        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Reached only through On Error. The reader and connection are closed first, then the error number
' is shown and a dated line is appended to Error.log in the startup folder.
Err_Handler:
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString() + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim percorso As String
            percorso = Application.StartupPath + "\Error.log"
            File.AppendAllText(percorso, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Needs a prior riempicomboclienti and a selected item. With SelectedIndex -1, the CLIENTE
    ''' lookup raises an error that goes to the handler below.
    ''' </summary>
    Private Sub riempidaticlienti()

        On Error GoTo Err_Handler
        'apre la connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlstring As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        ' SELECT * is read by column position below, so the Anagrafica column order decides which
        ' field fills each text box.
        sqlstring = "SELECT * FROM Anagrafica WHERE ID=" + CLIENTE(ComboBox1.SelectedIndex).ToString + ""

        objCommand = New MySqlCommand(sqlstring, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()

        TextBox20.Text = objReader.Item(1).ToString
        TextBox19.Text = objReader.Item(2).ToString
        TextBox21.Text = objReader.Item(3).ToString
        TextBox3.Text = objReader.Item(7).ToString
        TextBox4.Text = objReader.Item(8).ToString
        TextBox5.Text = objReader.Item(9).ToString
        TextBox7.Text = objReader.Item(10).ToString
        TextBox18.Text = objReader.Item(11).ToString
        TextBox8.Text = objReader.Item(17).ToString
        TextBox9.Text = objReader.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex).ToString
        TextBox22.Text = objReader.Item(31).ToString
        objReader.Close()

        'se il campo RagioneSociale e' pieno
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


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Err_Handler:
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString() + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim percorso As String
            percorso = Application.StartupPath + "\Error.log"
            File.AppendAllText(percorso, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The invoice number is assigned before any layout or page count is worked out.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'fa il numero d'ordine della fattura
        numerofattura()
        ' MaxLength 36 selects the fixed layout (PrintDocument2, 20 rows a page). Any other value
        ' selects the wrapped-description layout (PrintDocument1).
        If TextBox11.MaxLength = 36 Then
            'esegue il conteggio del numero di pagine calcolate sulla base del numero di righe fatte piu' una riga fissa
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 before Int gives a ceiling for row counts. For example, 20 rows
                ' give Int(1.99) = 1 page, 21 rows give Int(2.04) = 2 pages, and 40 rows give
                ' Int(2.99) = 2 pages.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument2
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        Else

            ' Resets the print position so each preview starts from the first grid row.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                ' An empty description gives (0-1)\35 + 1 = 0 + 1 = 1 line, because integer
                ' division truncates toward zero.
                For I = 0 To DataGridView1.Rows.Count - 1
                    ' Each row takes (length - 1) \ 35 + 1 print lines from its description in cell
                    ' 3, e.g. 70 characters give Int(2) + 1 = 3 lines.
                    NumeroRighe = NumeroRighe + (DataGridView1.Rows(I).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                Next
                ' When the line total equals the row count, no description wraps, so 20 lines fit
                ' per page. For example, descriptions of 10, 36 and 80 characters give 1+2+3 = 6
                ' lines, which is more than 3 rows, so the page size is 14.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If

                ' Same ceiling as above. Six lines at 14 per page give Int(1 + 0.43 - 0.01) = 1
                ' page, and 25 one-line rows at 20 per page give Int(2.24) = 2 pages.
                NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            ' An empty printer name in Principale leaves the document's default printer in place.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()


        End If
    End Sub

End Class
