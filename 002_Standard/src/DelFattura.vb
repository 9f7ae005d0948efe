' Sets up a form titled "Elimina Fattura" or "Elimina Fattura Plus" and fills its lookup lists
' from the database through the shared objConnection. On load it seeds the VAT and Dare/Avere
' summary grids with zero amounts and the four rates from principale. It then calls a set of fill
' routines that each open objConnection if it is closed and close it again at the end. Most of
' them first count a table's rows and then read exactly that many rows into a ComboBox. The series
' selector has to be filled before the year list, because the year query filters on its current
' text. On closing, the form may call SbloccaFattureOnline depending on principale and on which
' other invoice forms are visible.
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox

#Region "ALTRO"
    ''' <summary>
    ''' SbloccaFattureOnline runs only if principale.TextBoxFOL holds a non-zero value and neither
    ''' ModFattura nor InsFattura is visible when this form closes.
    ''' </summary>
    Private Sub DelFattura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If principale.TextBoxFOL.Text <> 0 Then
            If Not ModFattura.Visible And Not InsFattura.Visible Then
                SbloccaFattureOnline()
            End If
        End If
    End Sub

    Private Sub DelFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Adds four rows, one for each rate IVA1 to IVA4. Columns 0, 2 and 3 start at "0,00",
        ' using a comma decimal separator, and column 1 shows the rate with a percent sign; for
        ' example, an IVA1 text of "22" gives "22%".
        DataGridView2.Rows.Add(4)

        Dim aa As Integer
        For aa = 0 To 3
            DataGridView2.Rows(aa).Cells(0).Value = "0,00"

            Select Case aa
                Case 0
                    DataGridView2.Rows(aa).Cells(1).Value = principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(aa).Cells(1).Value = principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(aa).Cells(1).Value = principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(aa).Cells(1).Value = principale.IVA4.Text & "%"
            End Select

            DataGridView2.Rows(aa).Cells(2).Value = "0,00"
            DataGridView2.Rows(aa).Cells(3).Value = "0,00"
        Next aa

        ' Adds a single totals row, with Dare in column 0 and Avere in column 1.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"        'Dare
        DataGridView3.Rows(0).Cells(1).Value = "0,00"        'Avere 

        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva(principale.IVA1.Text, principale.IVA2.Text, principale.IVA3.Text, principale.IVA4.Text)
        riempiartiva()
        ' Keep this before riempicombofatture. It selects the blank series entry, so the first
        ' year list is built for invoices whose Numerazione equals " ".
        riempicombonumerazione()
        riempicombofatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"

        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' This runs last, so the SI/NO flag decides the final title and TextBox11 length limit
        ' whatever the earlier steps set.
        controllomoduloPLUS()
    End Sub

    ''' <summary>
    ''' The first item is a single space and is selected at index 0, which stands for the default
    ''' series; A to E are the other series.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")
        ComboBox10.Items.Add("E")
        ComboBox10.SelectedIndex = 0

    End Sub


    ''' <summary>
    ''' Returns the number of rows in Anagrafica. The function has no declared type, so it returns
    ''' an Object. It opens objConnection if needed and closes only the reader.
    ''' </summary>
    Function NumeroClienti()

        Dim nClienti As Integer = 0
        Dim RS As OleDbDataReader
        Dim dsql As OleDbCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim ssql As Object = "SELECT Count(*) FROM Anagrafica"
        dsql = New OleDbCommand(ssql, objConnection)

        RS = dsql.ExecuteReader
        RS.Read()

        nClienti = RS.Item(0)

        RS.Close()

        NumeroClienti = nClienti

    End Function

    ''' <summary>
    ''' "SI" enables the series selector, allows 200 characters in TextBox11 and uses the Plus
    ''' title; "NO" disables the selector and allows 36. Any other flag value leaves the current
    ''' settings as they are.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Enabled = True
            Me.Text = "Elimina Fattura Plus"
        End If

        If principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Enabled = False
            Me.Text = "Elimina Fattura"
        End If
    End Sub
    ''' <summary>
    ''' Counts the ARTIVA rows first, then reads that many values into ComboBox6. The combo is not
    ''' cleared here, so each call appends to the items already present.
    ''' </summary>
    Private Sub riempiartiva()
        Dim riartiva As String

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim ssql As Object = "SELECT count(*) FROM ARTIVA "
        Dim dsql As OleDbCommand = New OleDbCommand(ssql, objConnection)

        Dim rs As OleDbDataReader = dsql.ExecuteReader
        Dim ii As Integer
        rs.Read()
        ii = rs.Item(0)
        rs.Close()

        ssql = "SELECT ARTIVA FROM ARTIVA "
        dsql = New OleDbCommand(ssql, objConnection)

        rs = dsql.ExecuteReader

        Dim i As Integer
        If ii > 0 Then
            For i = 0 To ii - 1
                rs.Read()

                riartiva = rs(0).ToString
                ComboBox6.Items.Add(riartiva)

            Next i
            rs.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub


    Private Sub riempicombofatture()
        riempianni()
    End Sub
    Private Sub riempianni()
        On Error GoTo Err_cmdok_Click

        Dim dsql As OleDbCommand
        Dim dsql1 As OleDbCommand = New OleDbCommand
        Dim rs As OleDbDataReader
        Dim numAnni As Integer
        Dim sSQL As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        dsql1.Connection = objConnection

        ' Counting over a derived table of distinct years gives the number of years, not of
        ' invoices. For example, three invoices dated 2021, 2021 and 2022 give 2.
        sSQL = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Fatture WHERE Numerazione=?)"
        dsql = New OleDbCommand(sSQL, objConnection)
        dsql.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)

        rs = dsql.ExecuteReader
        rs.Read()
        numAnni = rs(0)
        rs.Close()
        ' The list is cleared before either branch runs, so years from a previously selected
        ' series never remain.
        ComboBox1.Items.Clear()
        ' When there are no years, ComboBox1, ComboBox9 and ComboBox7 are all disabled and the
        ' placeholder text explains why; otherwise all three are enabled.
        If numAnni <> 0 Then
            sSQL = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Fatture WHERE Numerazione=?)"
            Dim dsqlUT As OleDbCommand

            dsqlUT = New OleDbCommand(sSQL, objConnection)
            dsqlUT.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            'Creo nuovo ReaderON

            Dim rsUT As OleDbDataReader = dsqlUT.ExecuteReader
            Dim kk As Integer
            For kk = 0 To numAnni - 1
                rsUT.Read()
                ComboBox1.Items.Add(rsUT(0))
            Next kk

            rsUT.Close()

            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else
            ComboBox1.Text = "Nessuna fattura emessa"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        'Chiudo le connessioni al database.

        Exit Sub
' Any error in this routine jumps here. It shows a message with the error number and appends a
' line to Error.log in the application's startup folder. That line records the date as
' day/month/year, an unpadded hour:minute time, the error number, Erl and the description.
Err_cmdok_Click:

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim FileErrore As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(FileErrore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with every CodInterno in Materiale, using the same count-then-read pattern.
    ''' It uses the same error handler as riempianni.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Err_cmdok_Click
        '*Svuoto le ComboBox


        ComboBox5.Items.Clear()

        Dim dsql As OleDbCommand
        Dim rs As OleDbDataReader
        Dim i As Integer

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sSQL As String = "SELECT count(*) FROM Materiale"
        dsql = New OleDbCommand(sSQL, objConnection)

        rs = dsql.ExecuteReader
        rs.Read()
        i = rs(0)
        rs.Close()
        If i > 0 Then
            sSQL = "SELECT CodInterno FROM Materiale"
            Dim dsqlUT As OleDbCommand
            Dim rsUT As OleDbDataReader

            Dim aa As Integer
            dsqlUT = New OleDbCommand(sSQL, objConnection)


            rsUT = dsqlUT.ExecuteReader
            For aa = 0 To i - 1
                rsUT.Read()
                ComboBox5.Items.Add(rsUT(0))
            Next aa
            rsUT.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        'Chiudo le connessioni al database.

        Exit Sub
Err_cmdok_Click:

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim FileErrore As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(FileErrore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub

    ' Svuoto la combobox dell'IVA, riempiendola poi con
    'i valori dalle Impostazioni Generali.
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)

        ComboBox3.Items.Clear()
        ' The items are added in the order IVA1 to IVA4, so combo index 0 matches FIVA1 and index
        ' 3 matches FIVA4.
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)

        ' The same four values are also stored in FIVA1 to FIVA4 as well as in the combo.
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4

    End Sub
    ''' <summary>
    ''' Builds two parallel lists: ComboBox8 gets a display string for each client and CLIENTE gets
    ''' the matching ID. Both follow the ORDER BY on RagioneSociale, Cognome and Nome.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Err_cmdok_Click
        '*Svuoto le ComboBox
        ComboBox8.Items.Clear()

        Dim dsql As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        Dim rsUT As OleDbDataReader = Nothing
        Dim i As Integer

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sSQL As String = "SELECT count(*) FROM Anagrafica"
        dsql = New OleDbCommand(sSQL, objConnection)

        rs = dsql.ExecuteReader
        rs.Read()
        i = rs(0)
        rs.Close()
        If i > 0 Then
            sSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim dsqlUT As OleDbCommand
            Dim iCom As Integer

            Dim j As Integer

            'Creo nuovo ReaderON
            dsqlUT = New OleDbCommand(sSQL, objConnection)

            rsUT = dsqlUT.ExecuteReader
            ' ReDim CLIENTE(i) creates elements 0 to i, and the loop fills 0 to i-1. CLIENTE(k)
            ' therefore holds the ID of the client shown at ComboBox8 index k, and element i stays
            ' empty.
            ReDim CLIENTE(i)
            For j = 0 To i - 1
                rsUT.Read()
                ' With RagioneSociale "R", Cognome "C" and Nome "N", the item reads "R (C N)".
                ' When RagioneSociale is empty, the item is just "C N".
                If rsUT(1).ToString <> "" Then
                    ComboBox8.Items.Add(rsUT(1).ToString & " (" & rsUT(2).ToString & " " & rsUT(3).ToString & ")")
                Else
                    ComboBox8.Items.Add((rsUT(2).ToString & " " & rsUT(3).ToString))
                End If
                CLIENTE(j) = rsUT(0)

                iCom = iCom + 1
            Next j
            rsUT.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        'Chiudo le connessioni al database.
        Exit Sub

Err_cmdok_Click:
        ' Before reporting, this handler closes whichever reader is still open and the connection,
        ' so objConnection is not left open after a failure here.
        If rsUT IsNot Nothing AndAlso Not rsUT.IsClosed Then rsUT.Close()
        If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
        If objConnection.State <> ConnectionState.Closed Then objConnection.Close()

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim FileErrore As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(FileErrore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub

#End Region
End Class
