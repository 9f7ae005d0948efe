' Loads the lookup data for the invoice-deletion form from MySQL and seeds its totals grids with
' zero values. It fills customers, material codes, VAT rates, VAT article codes and invoice years
' into combo boxes. Every loader opens the shared objConnection if it is closed and, except
' NumeroClienti, closes it again at the end. Load calls them in a fixed order: the numeration
' combo is filled before the year combo because the year query filters on its text.
' controllomoduloPLUS runs last, after ComboBox10 is filled. On closing, online invoices are
' unlocked unless the insert or modify invoice form is still showing.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Web
Imports System.ServiceModel
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop


Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Load gives DataGridView2 one row per VAT rate and DataGridView3 a single row, with every
    ''' numeric cell starting at "0,00".
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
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
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' SbloccaFattureOnline runs only when Principale.TextBoxFOL is non-zero and neither
    ''' zModFattura nor zInsFattura is visible, so closing this form never unlocks while one of
    ''' those forms is still open.
    ''' </summary>
    Private Sub zDelFattura_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Principale.TextBoxFOL.Text <> 0 AndAlso (zModFattura.Visible = False And zInsFattura.Visible = False) Then SbloccaFattureOnline()
    End Sub

    Private Sub zDelFattura_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Adds four rows, indexes 0 to 3, matching the loop; each row's second cell takes one of
        ' Principale.IVA1..IVA4 plus "%", so a rate text of 22 shows as "22%".
        DataGridView2.Rows.Add(4)
        For x As Integer = 0 To 3
            ' Zero amounts are written with a comma decimal separator, the same "0,00" form used
            ' by the text boxes below.
            DataGridView2.Rows(x).Cells(0).Value = "0,00"
            Select Case x
                Case 0
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select

            DataGridView2.Rows(x).Cells(2).Value = "0,00"
            DataGridView2.Rows(x).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' Besides filling ComboBox3, this copies the four rates into FIVA1..FIVA4 so the rest of
        ' the form can use them.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        ' Must come before riempicombofatture: the year query binds ComboBox10.Text, which this
        ' call sets to the blank first item.
        riempicombonumerazione()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' Runs last, so the enabled state it sets on ComboBox10 is not overridden by the loaders
        ' above.
        controllomoduloPLUS()
    End Sub

    ''' <summary>
    ''' The list is cleared first, so a second call does not duplicate entries. Index 0 is a single
    ''' space, so at load the years are read for invoices whose Numerazione is " ".
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")
        ComboBox10.SelectedIndex = 0


    End Sub

    ''' <summary>
    ''' Counts the rows of Anagrafica and returns the count through the untyped function result.
    ''' Only the reader is closed, so the connection stays open afterwards.
    ''' </summary>
    Function NumeroClienti()
        Dim NC As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As Object

        sql = "SELECT Count(*) FROM Anagrafica"

        Dim objCommand As New MySqlCommand(sql, objConnection)
        Dim objReader As MySqlDataReader
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' Column 0 of the single row is the Count(*) value, converted to Integer on assignment.
        NC = objReader(0)

        objReader.Close()
        NumeroClienti = NC
    End Function

    ''' <summary>
    ''' Principale.TextBox7 switches between the two modes: "SI" allows 200 characters in TextBox11,
    ''' shows Label33, enables the numeration combo and sets the Plus title. "NO" reverses all four
    ''' with a 36-character limit. Any other value leaves the designer settings unchanged.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Enabled = True
            Me.Text = "iNet - Elimina Fattura Plus"
        End If

        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Enabled = False
            Me.Text = "iNet - Elimina Fattura"
        End If
    End Sub

    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'controlla quante righe ha la tabella ARTIVA
        Dim sql As Object
        sql = "SELECT count(*) FROM ARTIVA "
        Dim objCommand1 As New MySqlCommand(sql, objConnection)
        Dim objReader1 As MySqlDataReader
        objReader1 = objCommand1.ExecuteReader
        objReader1.Read()
        ' The count decides how many Read calls the second query gets; with 0 the loop and the
        ' reader Close are both skipped.
        Dim quanteiva As Integer = objReader1(0)

        'prende un campo alla volta di ARTIVA
        objReader1.Close()
        sql = "SELECT ARTIVA FROM ARTIVA "

        Dim objCommand As New MySqlCommand(sql, objConnection)
        Dim objReader As MySqlDataReader
        objReader = objCommand.ExecuteReader
        Dim Codice As String

        'riempie la combobox
        If quanteiva > 0 Then
            ' Reads exactly quanteiva rows, adding each ARTIVA value as text. ComboBox6 is not
            ' cleared here, so each call appends to whatever it already holds.
            For x As Integer = 0 To quanteiva - 1
                objReader.Read()
                Codice = objReader(0).ToString
                ComboBox6.Items.Add(Codice)
            Next
            objReader.Close()
        End If

        ' Closing here leaves the shared connection closed, so the next loader opens it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    ''' <summary>
    ''' On Error GoTo sends any runtime error to Gestione. The normal path also falls through to
    ''' that label with Err.Number 0, so the handler body runs only after an error.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo Gestione

        Dim objCommand As New MySqlCommand
        Dim objReader As MySqlDataReader

        Dim objCommand2 = New MySqlCommand

        'Apro e connetto la connessione, se questa non fosse disponibile
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand2.Connection = objConnection
        Dim sql As String
        'numero degli anni distinti con fatture
        sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Fatture WHERE Numerazione=@Numerazione) as T1"
        Dim objCommand1 As New MySqlCommand(sql, objConnection)
        objCommand1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim objReader1 As MySqlDataReader
        objReader1 = objCommand1.ExecuteReader
        objReader1.Read()
        Dim Q As Integer = objReader1(0)

        'prende un campo alla volta di Anno
        objReader1.Close()
        ' Cleared before refilling so a repeated call starts from an empty list of years.
        ComboBox1.Items.Clear()
        If Q <> 0 Then
            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Fatture WHERE Numerazione=@Numerazione) as T1"
            Dim objCommand2nn As New MySqlCommand(sql, objConnection)
            objCommand2nn.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            Dim objReader2nn As MySqlDataReader
            objReader2nn = objCommand2nn.ExecuteReader
            'riempie la combobox
            For x As Integer = 0 To Q - 1
                objReader2nn.Read()
                ComboBox1.Items.Add(objReader2nn(0))
            Next
            objReader2nn.Close()
            ' With years present, the prompt text is shown and ComboBox9 and ComboBox7 are enabled
            ' together with the year combo. With none, all three are disabled and the text reports
            ' that no invoice exists.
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

        'disconnetto
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Only reached with a non-zero Err.Number after an error. It closes the connection, shows the
' error number and appends one line to Error.log in the startup folder.
Gestione:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Call MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            ' Date parts are not zero-padded, so 9:05 on 3 March is written as "3/3/<year>
            ' Ora:9:5". Err.Erl is 0 unless the failing statement carries a VB line label.
            IO.File.AppendAllText(myFile,
            Date.Now.Day.ToString & "/" &
            Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " &
            "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Follows the same count-then-read pattern as riempianni, filling ComboBox5 with every
    ''' CodInterno from Materiale after clearing it.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Gestione
        ComboBox5.Items.Clear()
        'Apro e connetto la connessione, se questa non fosse disponibile
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'numero dei codici in Materiale
        Dim sql As String
        sql = "SELECT count(*) FROM Materiale"
        Dim objCommand1 As New MySqlCommand(sql, objConnection)
        Dim objReader1 As MySqlDataReader
        objReader1 = objCommand1.ExecuteReader
        objReader1.Read()
        Dim Q As Integer = objReader1(0)

        'prende un campo alla volta di Codice
        objReader1.Close()
        ' With no materials the second query is never run and ComboBox5 stays empty.
        If Q > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            Dim objCommand As New MySqlCommand(sql, objConnection)
            Dim objReader As MySqlDataReader
            objReader = objCommand.ExecuteReader
            'riempie la combobox
            For x As Integer = 0 To Q - 1
                objReader.Read()
                ComboBox5.Items.Add(objReader(0))
            Next
            objReader.Close()
        End If

        'disconnetto
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Gestione:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Call MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(myFile,
            Date.Now.Day.ToString & "/" &
            Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " &
            "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' The rates are added in the same order as the DataGridView2 rows, so ComboBox3 index 0
    ''' matches grid row 0 and FIVA1.
    ''' </summary>
    Private Sub riempiiva(iva1, iva2, iva3, iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

    ''' <summary>
    ''' Builds ComboBox8 and the CLIENTE array in one loop, so combo index x holds the name whose
    ''' Anagrafica ID is CLIENTE(x). Both follow the ORDER BY on RagioneSociale, Cognome and Nome.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Gestione
        ComboBox8.Items.Clear()

        'Apro e connetto la connessione, se questa non fosse disponibile
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'numero dei clienti in Anagrafica
        Dim sql As String
        sql = "SELECT count(*) FROM Anagrafica"
        Dim objCommand1 As New MySqlCommand(sql, objConnection)
        Dim objReader1 As MySqlDataReader
        objReader1 = objCommand1.ExecuteReader
        objReader1.Read()
        Dim Q As Integer = objReader1(0)
        'prende e ordina un campo alla volta combinando RagioneSociale e Cognome e Nome
        objReader1.Close()
        If Q > 0 Then
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand As New MySqlCommand(sql, objConnection)
            Dim objReader As MySqlDataReader
            objReader = objCommand.ExecuteReader
            ' ReDim with Q gives Q+1 slots: for Q = 3 the indexes are 0 to 3, the loop fills 0 to
            ' 2, and the last slot stays empty.
            ReDim CLIENTE(Q)
            For x As Integer = 0 To Q - 1
                objReader.Read()
                ' A non-empty RagioneSociale is shown followed by "(Cognome Nome)"; without it,
                ' only "Cognome Nome" is shown.
                If objReader(1).ToString <> "" Then
                    ComboBox8.Items.Add(objReader(1).ToString & " (" & objReader(2).ToString & " " & objReader(3).ToString & ")")
                Else
                    ComboBox8.Items.Add(objReader(2).ToString & " " & objReader(3).ToString)
                End If
                CLIENTE(x) = objReader(0)
            Next
            objReader.Close()
        End If
        'disconnetto
Gestione:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The error report here matches the other loaders: a message box plus one appended line in
        ' Error.log.
        If Err.Number <> 0 Then
            Call MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(myFile,
            Date.Now.Day.ToString & "/" &
            Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " &
            "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

End Class
