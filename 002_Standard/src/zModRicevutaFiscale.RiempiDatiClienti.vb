' Fills the receipt form's customer fields from the database and opens a print preview of the
' grid's rows. riempidaticlienti uses the shared connection objConnectionbis for three reads in
' order: the customer picked in ComboBox8 (mapped to an ID through CLIENTE), then the receipt ID
' for the chosen number and year, then that receipt's heading type. It then sets the radio buttons
' and their visibility. Button7_Click works out a page count from the grid, stores it and the row
' counters in fields, and shows a preview of one of two print documents.
Imports MySql.Data.MySqlClient

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from Principale's
    ''' text boxes. Later edits there do not change this connection.
    ''' </summary>
    Private objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' Holds one Anagrafica ID per ComboBox8 position. A SelectedIndex of -1, or one past the
    ''' array's end, raises an error that riempidaticlienti's handler catches.
    ''' </summary>
    Private CLIENTE() As Int32
    Private NumeroRighe As Int32
    Private STARTC As Int32
    Private ENDC As Int32
    Private NumPagine As Int32
    Private NumPagParziale As Int32 = 1
    Private RIGHEfatte As Int32
    Private RigaI As Int32
    Private RigheAssegnatePerPagina As Int32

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
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    Private Sub riempidaticlienti()
        ' Any error jumps to the Exception label. The normal path also falls through to that
        ' label, but Err.Number is then 0, so the handler is skipped.
        On Error GoTo Exception
        If objConnectionbis.State = ConnectionState.Closed Then objConnectionbis.Open()
        Dim SelectSQL As String = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(Me.ComboBox8.SelectedIndex) & ""
        Dim objcommandAnagrafica As New MySqlCommand(SelectSQL, objConnectionbis)

        Dim objreaderAnagrafica As MySqlDataReader
        objreaderAnagrafica = objcommandAnagrafica.ExecuteReader()

        ' The result of Read is not checked. If no row matches, reading a column raises an error
        ' that goes to the handler.
        objreaderAnagrafica.Read()
        ' The columns are read by ordinal, so the text boxes depend on the Anagrafica table's
        ' column order.
        Me.TextBox20.Text = objreaderAnagrafica(1).ToString
        Me.TextBox19.Text = objreaderAnagrafica(2).ToString
        Me.TextBox21.Text = objreaderAnagrafica(3).ToString
        Me.TextBox3.Text = objreaderAnagrafica(7).ToString
        Me.TextBox4.Text = objreaderAnagrafica(8).ToString
        Me.TextBox5.Text = objreaderAnagrafica(9).ToString
        Me.TextBox7.Text = objreaderAnagrafica(10).ToString
        Me.TextBox18.Text = objreaderAnagrafica(11).ToString
        Me.TextBox8.Text = objreaderAnagrafica(17).ToString
        Me.TextBox9.Text = objreaderAnagrafica(4).ToString
        Me.TextBox6.Text = CLIENTE(Me.ComboBox8.SelectedIndex)
        Me.TextBox22.Text = objreaderAnagrafica(31).ToString
        objreaderAnagrafica.Close()


        ' The number and year are sent as parameters, straight from the combo boxes' text.
        Dim SelectSQL2 As String = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objcommand2 As New MySqlCommand(SelectSQL2, objConnectionbis)
        objcommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objreader2 As MySqlDataReader
        objreader2 = objcommand2.ExecuteReader()

        objreader2.Read()

        Dim Fattura As Int32
        Fattura = objreader2(0)
        objreader2.Close()

        Dim SelectSQL3 As String = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & Fattura & ""
        Dim objcommand3 As New MySqlCommand(SelectSQL3, objConnectionbis)
        Dim objreader3 As MySqlDataReader
        objreader3 = objcommand3.ExecuteReader()
        objreader3.Read()

        ' "R" selects RadioButton1. Any other value, including an empty one, selects RadioButton2.
        ' The block below may override this choice.
        If objreader3(0).ToString = "R" Then
            Me.RadioButton1.Checked = True
        Else : Me.RadioButton2.Checked = True
        End If
        objreader3.Close()

        ' When all three fields are filled, the heading choice is shown with the stored value.
        If Me.TextBox20.Text <> "" And Me.TextBox19.Text <> "" And Me.TextBox21.Text <> "" Then
            Me.PictureBox3.Visible = True
            Me.Label29.Visible = True
            Me.RadioButton1.Visible = True
            Me.RadioButton2.Visible = True
        ElseIf Me.TextBox20.Text <> "" And (Me.TextBox19.Text = "" Or Me.TextBox21.Text = "") Then
            Me.PictureBox3.Visible = False
            Me.Label29.Visible = False
            Me.RadioButton1.Visible = False
            Me.RadioButton2.Visible = False
            Me.RadioButton1.Checked = True
        Else
            Me.PictureBox3.Visible = False
            Me.Label29.Visible = False
            Me.RadioButton1.Visible = False
            Me.RadioButton2.Visible = False
            Me.RadioButton2.Checked = True
        End If

        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
Exception:
        If Err.Number <> 0 Then
            ' A reader is still Nothing if the error struck before it was created, so each one is
            ' checked before it is closed.
            If objreaderAnagrafica IsNot Nothing AndAlso Not objreaderAnagrafica.IsClosed Then objreaderAnagrafica.Close()
            If objreader2 IsNot Nothing AndAlso Not objreader2.IsClosed Then objreader2.Close()
            If objreader3 IsNot Nothing AndAlso Not objreader3.IsClosed Then objreader3.Close()
            If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            ' The entry is appended, so the log keeps growing. Day, month, hour and minute are
            ' written without zero padding.
            System.IO.File.AppendAllText(filename, "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbNewLine)
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' A MaxLength of 36 selects the one-line-per-row layout on PrintDocument2. Any other value
        ' selects the wrapped layout on PrintDocument1.
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 before truncating works as a ceiling: 20 rows give Int(1.99) =
                ' 1 page, and 21 rows give Int(2.04) = 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = Me.PrintDocument2
            ' An empty TextBox8 leaves the default printer in place.
            If (Principale.TextBox8.Text <> "") Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text

            PrintPreviewDialog1.ShowDialog()
        Else
            ' These counters are zeroed on every click in this branch only. NumPagParziale is not
            ' reset here.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                For i As Int32 = 0 To DataGridView1.Rows.Count - 1
                    ' Each row takes one printed line for every started 35 characters of the text
                    ' in column 3: 34 characters give 1 line, 35 give 1, and 70 give 2.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next
                ' Each row adds at least one line, so equality means no row wraps. That case
                ' allows 20 lines per page, and otherwise 14 are allowed.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else : RigheAssegnatePerPagina = 14
                End If

                ' For example, 15 rows needing 30 lines give Int(1 + 30 / 14 - 0.01) = Int(3.13) =
                ' 3 pages.
                NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = Me.PrintDocument1
            If (Principale.TextBox8.Text <> "") Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text

            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub
End Class
