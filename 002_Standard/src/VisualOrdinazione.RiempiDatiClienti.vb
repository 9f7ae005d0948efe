' Loads supplier records from an Access database through OleDb into the order view form and opens
' a print preview of the order grid. riempicomboclienti fills ComboBox11 with supplier names and
' builds the CLIENTE array that maps each combo index to a supplier ID. It must run before
' riempidaticlienti, which reads that array with the selected index to fill the text boxes and
' then sets the header radio buttons from the order's customer record. Both methods share the
' single form-level connection, opening it only when it is closed and closing it on exit or on
' error. Button7_Click computes the page count from the grid rows and shows the preview.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the database
    ''' path in Principale.TextBox5, so a path changed afterwards is not picked up by this form.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Runs parallel to ComboBox11.Items: element 0 holds 0 for the placeholder entry, and element
    ''' i holds the supplier ID shown at combo index i.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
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

    '===========================
    Private Sub riempicomboclienti()
        ' Any failure jumps to errore; the success path also falls through to that label, where
        ' Err.Number is 0, so nothing is reported.
        On Error GoTo errore
        Dim rs As System.Data.OleDb.OleDbDataReader
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Conta As Integer


        ComboBox11.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim testo As String
        Dim lp As Integer

        'Conto i fornitori
        testo = "SELECT count(*) FROM Fornitori"
        cmd = New System.Data.OleDb.OleDbCommand(testo, objConnection)
        rs = cmd.ExecuteReader
        rs.Read()

        ' The count sizes CLIENTE and bounds the read loop below; with no suppliers the combo only
        ' shows a text message and CLIENTE keeps its previous contents.
        Conta = rs.Item(0)
        rs.Close()

        If Conta > 0 Then
            ComboBox11.Items.Add("Selezionare Fornitore")

            ' ReDim with upper bound Conta gives Conta+1 slots, e.g. 3 suppliers give indices 0 to
            ' 3, with the extra slot for the placeholder.
            ReDim CLIENTE(Conta)

            CLIENTE(0) = 0
            'Vedo quanti fornitori ho nel DB
            'e quindi creo la matrice da associare al combobox
            testo = "SELECT ID,RagioneSociale FROM Fornitori ORDER BY RagioneSociale"
            Dim cmd1 As New System.Data.OleDb.OleDbCommand(testo, objConnection)
            Dim rs1 As System.Data.OleDb.OleDbDataReader = cmd1.ExecuteReader
            'scrivo  nel combobox
            For lp = 0 To Conta - 1
                rs1.Read()
                ComboBox11.Items.Add(rs1.Item(1).ToString)
                CLIENTE(lp + 1) = rs1.Item(0)
            Next lp
            rs1.Close()
            ' Index 0 is the placeholder, so no supplier is selected at first.
            ComboBox11.SelectedIndex = 0
        Else
            ComboBox11.Text = "Nessun Fornitore"

        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + "" + Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log beside the executable, stamped with the day/month/year
            ' and hour:minute of the failure.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString() + " - Descrizione Tecnica: " & Err.Description + Chr(13) + Chr(10))
        End If
    End Sub
    '===========================
    Private Sub riempidaticlienti()
        On Error GoTo errore5
        Dim rs, rs1, rs2 As System.Data.OleDb.OleDbDataReader
        Dim cmd, cmd1, cmd2 As System.Data.OleDb.OleDbCommand
        Dim testo As String
        'carico i dati del fornitore
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' With the placeholder selected, CLIENTE(0) is 0, so the query looks up ID 0.
        testo = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox11.SelectedIndex) & ""
        cmd = New System.Data.OleDb.OleDbCommand(testo, objConnection)
        rs = cmd.ExecuteReader
        rs.Read()
        ' Fields are read by their ordinal position in SELECT *, so these indices depend on the
        ' column order of the Fornitori table.
        TextBox20.Text = rs.Item(1).ToString
        TextBox19.Text = rs.Item(2).ToString
        TextBox21.Text = rs.Item(3).ToString
        TextBox5.Text = rs.Item(7).ToString
        TextBox4.Text = rs.Item(8).ToString
        TextBox3.Text = rs.Item(9).ToString
        TextBox7.Text = rs.Item(10).ToString
        TextBox18.Text = rs.Item(11).ToString
        TextBox8.Text = rs.Item(17).ToString
        TextBox9.Text = rs.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = rs.Item(31).ToString
        rs.Close()
        ' OleDb binds ? markers in the order the parameters are added, not by their names, so
        ' Numero must be added before Anno.
        testo = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        cmd1 = New System.Data.OleDb.OleDbCommand(testo, objConnection)
        ' CInt on non-numeric combo text raises an error, which goes to errore5 and is reported
        ' there.
        cmd1.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        cmd1.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        rs1 = cmd1.ExecuteReader
        rs1.Read()
        Dim NumeroFattura As Integer

        ' The order's ID, not its number, is the key matched against ClienteOrdinazione.Fattura
        ' below.
        NumeroFattura = rs1.Item(0)
        rs1.Close()


        'carico i dati dell intestatario fattura
        testo = "SELECT Intestazione FROM ClienteOrdinazione WHERE Fattura=" & NumeroFattura & ""
        cmd2 = New System.Data.OleDb.OleDbCommand(testo, objConnection)
        rs2 = cmd2.ExecuteReader
        rs2.Read()


        ' The value R checks RadioButton1; any other value, including empty, checks RadioButton2.
        If rs2.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        rs2.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errore5:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + "" + Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString() + " - Descrizione Tecnica: " & Err.Description + Chr(13) + Chr(10))
        End If

    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' An empty grid still gets one page, so the preview has something to render.
        If DataGridView1.Rows.Count = 0 Then
            'Mod1
            NumPagine = 1
            NumeroRighe = 0
        Else
            'Mod1
            NumeroRighe = DataGridView1.Rows.Count


            'Mod 2
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If
        ' A new dialog is created on each click and bound to PrintDocument1.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty printer name leaves the document's printer settings unchanged.
        If Principale.TextBox8.Text = "" Then
        Else
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
