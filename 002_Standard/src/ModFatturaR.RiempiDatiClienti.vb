' Loads the rows of the Fornitori table into ComboBox8, fills the form's text boxes and heading
' radio buttons for the chosen record and invoice, and works out page counts before showing a
' print preview. riempicomboclienti must run before riempidaticlienti, because the second finds
' the record ID through CLIENTE at ComboBox8's selected index. Both methods open the shared
' objConnection only when it is closed, and close it again when they finish normally.
' Button7_Click picks one of two print documents by TextBox11's MaxLength and sets the page count
' fields for that layout.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Imports Microsoft.Office.Interop


Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built when the form instance is created, so the database path comes
    ''' from Principale.TextBox5 at that moment, and later edits to that box do not change it.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Holds the ID of each Fornitori row in ComboBox8's item order, so CLIENTE(i) is the ID behind
    ''' item i. ReDim leaves one slot beyond the row count.
    ''' </summary>
    Private CLIENTE() As Integer
    ''' <summary>
    ''' In the layout chosen by MaxLength 36 this is the grid's row count; in the other layout it is
    ''' the total of printed description lines, with at least one line per row.
    ''' </summary>
    Private NumeroRighe As Integer
    Private STARTC As Integer
    Private ENDC As Integer
    Private NumPagine As Integer
    Private NumPagParziale As Integer = 1
    Private RIGHEfatte As Integer
    Private RigaI As Integer
    ''' <summary>
    ''' Set to 20 when every description fits on one printed line and to 14 otherwise, and used as
    ''' the divisor for NumPagine.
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
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Rebuilds ComboBox8 and CLIENTE together from Fornitori, so an item's index in the combo
    ''' matches its ID slot in the array.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errore
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Sqlx As String
        Dim Comandox As OleDbCommand
        Dim lettorex As OleDbDataReader
        Dim X As Integer
        Dim Z As Integer
        ' The count sizes CLIENTE and bounds the read loop. When it is zero, the combo stays empty
        ' and CLIENTE keeps its earlier contents.
        Sqlx = "SELECT count(*) FROM Fornitori"
        Comandox = New OleDbCommand(Sqlx, objConnection)
        lettorex = Comandox.ExecuteReader
        lettorex.Read()
        X = lettorex.Item(0)
        lettorex.Close()
        If (X > 0) Then
            ' This ORDER BY sets the order of both the combo items and the CLIENTE slots.
            Sqlx = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Comandox = New OleDbCommand(Sqlx, objConnection)
            lettorex = Comandox.ExecuteReader
            ReDim CLIENTE(X)
            For Z = 0 To X - 1
                lettorex.Read()
                ' With RagioneSociale "X", Cognome "Y" and Nome "Z" the label is "X (Y Z)". With
                ' RagioneSociale empty it is "Y Z".
                If (lettorex.Item(1).ToString <> "") And (lettorex.Item(2).ToString <> "") Then
                    ComboBox8.Items.Add(lettorex.Item(1).ToString + " (" + lettorex.Item(2).ToString + " " + lettorex.Item(3).ToString + ")")
                ElseIf (lettorex.Item(1).ToString = "") And (lettorex.Item(2).ToString <> "") Then
                    ComboBox8.Items.Add(lettorex.Item(2).ToString + " " + lettorex.Item(3).ToString)
                Else
                    ' Reached whenever Cognome is empty, so the label is RagioneSociale alone,
                    ' which can itself be empty.
                    ComboBox8.Items.Add(lettorex.Item(1).ToString)
                End If
                ' Stored at the same index as the item just added, which keeps the combo and the
                ' array aligned.
                CLIENTE(Z) = lettorex.Item(0)
            Next
            lettorex.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
errore:
        ' Shows the error number, then appends one line to Error.log in the startup folder with
        ' day/month/year, hour:minute, the error number and its description.
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
        "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString _
                   & "/" & Date.Now.Year.ToString _
                   & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute _
                   & " - Error Number: " & Err.Number & " Line:" & Err.Erl _
                   & " in Form " & Me.Name.ToString _
                   & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Fills the detail boxes from the Fornitori row selected in ComboBox8, then sets the heading
    ''' radio buttons from the ClienteFatturaR row of the invoice chosen by ComboBox7 (number) and
    ''' ComboBox1 (year).
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo errore

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Sqlx As String
        Dim Comandox As OleDbCommand
        Dim lettorex As OleDbDataReader
        Dim Comandoz As OleDbCommand
        Dim lettorez As OleDbDataReader
        Dim Comandoy As OleDbCommand
        Dim lettorey As OleDbDataReader
        Dim FATTURA As Integer


        ' Needs a selection in ComboBox8. A SelectedIndex of -1 is outside CLIENTE and raises an
        ' error that jumps to errore.
        Sqlx = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Comandox = New OleDbCommand(Sqlx, objConnection)
        lettorex = Comandox.ExecuteReader()
        lettorex.Read()
        ' Columns are read by position, so these assignments depend on the column order of
        ' Fornitori.
        TextBox20.Text = lettorex.Item(1).ToString()
        TextBox19.Text = lettorex.Item(2).ToString()
        TextBox21.Text = lettorex.Item(3).ToString()
        TextBox3.Text = lettorex.Item(7).ToString()
        TextBox4.Text = lettorex.Item(8).ToString()
        TextBox5.Text = lettorex.Item(9).ToString()
        TextBox7.Text = lettorex.Item(10).ToString()
        TextBox18.Text = lettorex.Item(11).ToString()
        TextBox8.Text = lettorex.Item(17).ToString()
        TextBox9.Text = lettorex.Item(4).ToString()
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = lettorex.Item(31).ToString()
        lettorex.Close()

        ' OleDb matches ? placeholders by position, so the two AddWithValue calls must stay in
        ' Numero, Anno order. If either combo's text is not a number, CInt raises an error and
        ' control jumps to errore.
        Sqlx = "SELECT ID FROM FattureR WHERE (Numero=?" & _
            " AND Anno=?" & " AND Numerazione ='')"
        Comandoz = New OleDbCommand(Sqlx, objConnection)
        Comandoz.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        Comandoz.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        lettorez = Comandoz.ExecuteReader()
        ' If no invoice matches, reading Item(0) fails and control jumps to errore.
        lettorez.Read()
        FATTURA = lettorez.Item(0)
        lettorez.Close()

        Sqlx = "SELECT Intestazione FROM ClienteFatturaR WHERE Fattura=" & FATTURA & ""
        Comandoy = New OleDbCommand(Sqlx, objConnection)
        lettorey = Comandoy.ExecuteReader()
        lettorey.Read()
        ' A stored Intestazione of "R" selects RadioButton1. Any other value, including an empty
        ' one, selects RadioButton2.
        If lettorey.Item(0).ToString() = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        lettorey.Close()

        ' The stored choice survives only when all three boxes are filled. If TextBox20 has text
        ' but 19 or 21 is empty, RadioButton1 is forced. If TextBox20 is empty, RadioButton2 is
        ' forced. In both forced cases the choice controls are hidden.
        If (TextBox20.Text <> "") And (TextBox19.Text <> "") And (TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf (TextBox20.Text <> "") And ((TextBox19.Text = "") Or (TextBox21.Text = "")) Then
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



        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
errore:
        ' Readers not yet created are still Nothing, so each one is closed only if it exists and
        ' is open.
        If lettorex IsNot Nothing AndAlso Not lettorex.IsClosed Then lettorex.Close()
        If lettorez IsNot Nothing AndAlso Not lettorez.IsClosed Then lettorez.Close()
        If lettorey IsNot Nothing AndAlso Not lettorey.IsClosed Then lettorey.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
        "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString _
                   & "/" & Date.Now.Year.ToString _
                   & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute _
                   & " - Error Number: " & Err.Number & " Line:" & Err.Erl _
                   & " in Form " & Me.Name.ToString _
                   & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Does nothing until a year other than "Selezionare" is chosen in ComboBox1. It then sets the
    ''' page count and opens a new preview of the print document for the current layout.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If ComboBox1.Text <> "Selezionare" Then
            ' MaxLength 36 selects PrintDocument2, which assumes a fixed 20 grid rows per page.
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Subtracting 0.01 before Int turns the division into a ceiling: 20 rows give
                    ' Int(1.99) = 1, 21 rows give Int(2.04) = 2, 40 rows give Int(2.99) = 2.
                    NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
                End If
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' A printer name in Principale.TextBox8 overrides the document's default printer.
                ' An empty box leaves the default unchanged.
                If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                PrintPreviewDialog1.ShowDialog()
            Else
                ' Zeroed before each preview, so no value from an earlier run carries into this
                ' one.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    For i = 0 To DataGridView1.Rows.Count - 1
                        ' Each row's description in cell 3 takes (length - 1) \ 35 + 1 printed
                        ' lines, so 34 characters take 1 line, 35 take 1 and 70 take 2.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' Every row adds at least one line, so the sum equals the row count only when
                    ' each description fits on one line.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    ' With 14 lines per page, 15 lines give Int(1 + 1.071 - 0.01) = 2 pages, and
                    ' 14 lines give Int(1.99) = 1 page.
                    NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))

                End If
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1
                If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                PrintPreviewDialog1.ShowDialog()
            End If
        End If
    End Sub

End Class
