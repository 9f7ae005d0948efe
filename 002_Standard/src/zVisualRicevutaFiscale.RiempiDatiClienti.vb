' Fills this form's customer fields and a two-way choice from the MySQL database, and prepares a
' print preview of the form's grid. riempidaticlienti runs three queries in turn on one shared
' connection: the customer row picked through CLIENTE and ComboBox8, the receipt ID for the number
' in ComboBox7 and the year in ComboBox1, and then that receipt's Intestazione value.
' Button7_Click sets page and row counters in form fields and then opens a preview of one of two
' print documents. CLIENTE must hold an entry at the index selected in ComboBox8 before customer
' data can load.
Imports MySql.Data.MySqlClient
Imports System.Data.sqlClient
Imports System.IO
Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the text boxes
    ''' on Principale, so later edits there do not reach this connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' CLIENTE is an Integer array of customer IDs indexed like ComboBox8's items. The other fields
    ''' are counters filled by Button7_Click.
    ''' </summary>
    Dim CLIENTE(), NumeroRighe, STARTC, ENDC, NumPagine, RIGHEfatte, RigaI, RigheAssegnatePerPagina As Integer
    Dim NumPagParziale As Integer = 1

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

    ''' <summary>
    ''' Copies columns of the selected customer's Anagrafica row into the text boxes by position,
    ''' then sets RadioButton1 or RadioButton2 from the receipt's Intestazione value.
    ''' </summary>
    Private Sub riempidaticlienti()
        ' Any failure, including a query that returns no row, jumps to errore, which closes the
        ' connection, shows a message and appends a line to Error.log.
        On Error GoTo errore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Cerca As String
        ' With no item selected, SelectedIndex is -1, so reading CLIENTE fails and control goes to
        ' errore.
        Cerca = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim objCommand1 As New MySqlCommand(Cerca, objConnection)
        Dim objreaderstato1 As MySqlDataReader
        objreaderstato1 = objCommand1.ExecuteReader()
        ' The result of Read is not checked, so a missing customer makes the Item calls below
        ' raise an error.
        objreaderstato1.Read()
        ' Columns are read by ordinal, so Anagrafica needs at least 32 columns for Item(31) to
        ' succeed.
        TextBox20.Text = objreaderstato1.Item(1).ToString
        TextBox19.Text = objreaderstato1.Item(2).ToString
        TextBox21.Text = objreaderstato1.Item(3).ToString
        TextBox5.Text = objreaderstato1.Item(7).ToString
        TextBox4.Text = objreaderstato1.Item(8).ToString
        TextBox3.Text = objreaderstato1.Item(9).ToString
        TextBox7.Text = objreaderstato1.Item(10).ToString
        TextBox18.Text = objreaderstato1.Item(11).ToString
        TextBox8.Text = objreaderstato1.Item(17).ToString
        TextBox9.Text = objreaderstato1.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objreaderstato1.Item(31).ToString
        ' The reader is closed before the next command runs, because a MySQL connection allows
        ' only one open reader at a time.
        objreaderstato1.Close()


        Dim lista As String
        Dim cercaid As String
        cercaid = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cercaidserie As New MySqlCommand(cercaid, objConnection)
        cercaidserie.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cercaidserie.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim leggiid As MySqlDataReader
        leggiid = cercaidserie.ExecuteReader()
        leggiid.Read()
        Dim numrec As Integer
        ' Only the first matching ID is used if several receipts share the same number and year.
        numrec = leggiid.Item(0)
        leggiid.Close()

        lista = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & numrec & ""
        Dim objCommand3l As New MySqlCommand(lista, objConnection)
        Dim objreaderstatol As MySqlDataReader
        objreaderstatol = objCommand3l.ExecuteReader()
        objreaderstatol.Read()

        ' A value of exactly "R" selects RadioButton1. Any other value, including an empty one,
        ' selects RadioButton2.
        If objreaderstatol.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objreaderstatol.Close()

        ' On success the code falls through to errore with Err.Number at 0, so no message is
        ' shown.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log date is written as day/month/year, followed by the hour and minute.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' A MaxLength of 36 on TextBox11 selects the receipt layout (PrintDocument2). Any other
        ' value selects the quote layout (PrintDocument1).
        If TextBox11.MaxLength = 36 Then
            'stampa ricevuta
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' This counts pages of 20 rows. For 20 rows, Int(1 + 1 - 0.01) = 1. For 21 rows,
                ' Int(1 + 1.05 - 0.01) = 2.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If

            ' A new dialog is built on each click. The printer name is changed only when
            ' Principale's TextBox8 has text.
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument2
            If My.Forms.Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
            End If
            'Visualizza la Stampa
            PrintPreviewDialog1.ShowDialog()

        Else
            ' The row and column counters are cleared here, before the preview is built.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0
            'stampa preventivo
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                ' An empty column 3 text still counts as one line, since (0 - 1) \ 35 truncates to
                ' 0.
                For C As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Each row takes one printed line for every 35 characters, or part of them, of
                    ' the column 3 text. For example, 35 characters give 1 line and 40 give
                    ' (40 - 1) \ 35 + 1 = 2 lines.
                    NumeroRighe = NumeroRighe + (DataGridView1.Rows(C).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                Next
                ' When no row wraps, a page holds 20 lines, otherwise 14. For example, 30
                ' single-line rows give Int(1 + 1.5 - 0.01) = 2 pages, while 31 lines give Int(1 +
                ' 2.214 - 0.01) = 3.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If

                NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            If My.Forms.Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
            End If
            'Visualizza la Stampa
            PrintPreviewDialog1.ShowDialog()

        End If

    End Sub
End Class
