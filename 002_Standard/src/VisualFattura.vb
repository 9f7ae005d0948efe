' Backs the form that lists issued invoices. On load it seeds a four-row VAT summary grid from the
' four rates on Principale and a one-row totals grid, then fills combos from the shared
' objConnection and runs filtroanno and riempiGRIGLIAfatture. Each database helper opens
' objConnection if it is closed, runs a count(*) query and then reads that many rows from a second
' query. riempiartiva, riempianni and riempicodici close the connection when they finish, but
' NumeroClienti leaves it open. The Plus-module flag on Principale decides the form title, the
' notes length limit and whether the numbering-letter combo is enabled.
Imports System.Data.OleDb
Imports System.IO

Partial Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox172 As System.Windows.Forms.TextBox

    Private Sub VisualFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure jumps to errore, which shows a message box and appends a line to Error.log
        ' in the startup folder instead of letting the form fail to load.
        On Error GoTo errore

        SortingDirection.Text = "A"

        ' Creates one row per VAT rate, rows 0 to 3, matching Principale.IVA1 to IVA4. Amount
        ' cells start as "0,00", with a comma decimal separator, so later parsing gets a number
        ' rather than an empty cell.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text + "%"
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text + "%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text + "%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text + "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        ' A single totals row whose two cells also start at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' riempiartiva closes objConnection when it finishes, so the calls after it must reopen it
        ' themselves, and riempianni does.
        riempiartiva()


        riempicombonumerazione()

        filtroanno()

        riempiGRIGLIAfatture()


        'RIEMPIAMO GLI HIDDEN TEXTBOX DI SEGNO MENO PRIMA DI AVERE NEGATIVITà NEI NUMERI
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at "1", unlike the other hidden fields, which start at "0,00".
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        'CONTROL IL MODULO PLUS PER LE ALTRE PARTI LE VAR SONO SEMPRE AL CARICO 
        controllomoduloPLUS()

        ' Button2 is shown only once today's date is past a fixed cutoff. The cutoff is written as
        ' a day/month/year string and converted when the comparison runs.
        If Date.Today > "31/12/2018" Then
            Button2.Visible = True
        Else
            Button2.Visible = False
        End If

        ' A matching serial in Principale.SERIALC shows Button2 whatever the date. It never hides
        ' the button.
        If Principale.SERIALC.Text = "543888983" Then
            Button2.Visible = True
        End If

        Exit Sub

errore:

        ' The Err.Number check keeps the handler from showing anything if it is reached with no
        ' error set.
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The time is written without zero padding, so 09:05 appears as "9:5". The Line field
            ' comes from Err.Erl.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description & vbCrLf)

        End If



    End Sub

    ''' <summary>
    ''' Index 0 is a blank entry, so no numbering letter is selected by default. Letters A to E
    ''' follow it.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox11.Items.Clear()
        ComboBox11.Items.Add(" ")
        ComboBox11.Items.Add("A")
        ComboBox11.Items.Add("B")
        ComboBox11.Items.Add("C")
        ComboBox11.Items.Add("D")
        ComboBox11.Items.Add("E")
        ComboBox11.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Runs Count(*) on Anagrafica and returns it as an Integer, which is 0 for an empty table. The
    ''' declaration has no As clause, so the caller receives it as Object. The connection is left
    ''' open afterwards.
    ''' </summary>
    Function NumeroClienti()
        Dim NumClienti As Integer = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery, strProduct
        Dim objDBCommand As OleDbCommand
        Dim objDBDataReader As OleDbDataReader

        strQuery = "SELECT Count(*) FROM Anagrafica"
        objDBCommand = New OleDbCommand(strQuery, objConnection)
        objDBDataReader = objDBCommand.ExecuteReader

        objDBDataReader.Read()
        strProduct = objDBDataReader(0)
        objDBDataReader.Close()

        NumClienti = CInt(strProduct)

        Return NumClienti
    End Function

    Private Sub controllomoduloPLUS()
        ' "SI" enables the Plus features: a 200-character notes limit, the numbering-letter label
        ' and combo, and the Plus title. "NO" applies a 36-character limit and disables them. Any
        ' other value leaves the controls as designed.
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox11.Enabled = True
            Me.Text = "Lista Fatture Emesse Plus"

        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox11.Enabled = False
            Me.Text = "Lista Fatture Emesse"
        End If

    End Sub


    ''' <summary>
    ''' Adds every ARTIVA value to ComboBox6 without clearing it first. Load calls it once, so the
    ''' list holds each rate once.
    ''' </summary>
    Private Sub riempiartiva()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strQuery
        Dim objDBCommand, objDBCommand2 As OleDbCommand
        Dim objDBDataReader, objDBDataReader2 As OleDbDataReader
        Dim iva As String
        Dim numiva As Integer

        ' The count sets how many rows the loop reads. The second query must return at least that
        ' many rows, or Read fails to advance and reading column 0 throws.
        strQuery = "SELECT count(*) FROM ARTIVA "
        objDBCommand2 = New OleDbCommand(strQuery, objConnection)
        objDBDataReader2 = objDBCommand2.ExecuteReader
        objDBDataReader2.Read()
        numiva = objDBDataReader2(0)
        objDBDataReader2.Close()

        strQuery = "SELECT ARTIVA FROM ARTIVA "
        objDBCommand = New OleDbCommand(strQuery, objConnection)
        objDBDataReader = objDBCommand.ExecuteReader

        ' With an empty table the loop is skipped and the combo stays empty.
        If numiva > 0 Then
            For i = 0 To numiva - 1 Step 1
                objDBDataReader.Read()
                iva = objDBDataReader(0).ToString
                ComboBox6.Items.Add(iva)
            Next i
            objDBDataReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the year list through riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub

    ''' <summary>
    ''' Puts each distinct Anno from Fatture into ComboBox1. For example, three invoices spanning
    ''' two distinct Anno values give numanni = 2 and two combo items.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errore

        Dim strQuery
        Dim objDBCommand As New OleDbCommand
        Dim objDBCommand2 As OleDbCommand
        Dim objDBDataReader2 As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objDBCommand.Connection = objConnection
        Dim numanni As Integer

        ' Counting the distinct subquery gives the number of years, not the number of invoices, so
        ' the loop below reads one row per year.
        strQuery = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Fatture)"
        objDBCommand2 = New OleDbCommand(strQuery, objConnection)
        objDBDataReader2 = objDBCommand2.ExecuteReader

        objDBDataReader2.Read()
        numanni = objDBDataReader2(0)
        objDBDataReader2.Close()

        ComboBox1.Items.Clear()

        ' With no invoices the combo shows a notice and is disabled, so no year can be chosen.
        ' Otherwise it shows a prompt and is enabled.
        If numanni <> 0 Then
            strQuery = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Fatture)"

            Dim objDBCommand3 As New OleDbCommand(strQuery, objConnection)
            Dim objdbDataReader3 As OleDbDataReader
            Dim Anno As String

            objdbDataReader3 = objDBCommand3.ExecuteReader
            For x = 0 To numanni - 1
                objdbDataReader3.Read()
                Anno = objdbDataReader3(0)
                ComboBox1.Items.Add(Anno)
            Next
            objdbDataReader3.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna fattura emessa"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Clears ComboBox5 and refills it with every Materiale.CodInterno, so repeated calls do not
    ''' duplicate entries.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errore

        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'riempimento combo codInterni
        Dim codici As String
        Dim strQuery
        Dim numfiori As Integer
        Dim objDBCommand, objDBCommand2 As OleDbCommand
        Dim objDBDataReader, objDBDataReader2 As OleDbDataReader
        ' conto quanti codintrni

        strQuery = "SELECT count(*) FROM Materiale"
        objDBCommand2 = New OleDbCommand(strQuery, objConnection)
        objDBDataReader2 = objDBCommand2.ExecuteReader
        objDBDataReader2.Read()
        numfiori = objDBDataReader2(0)
        objDBDataReader2.Close()
        ' If Materiale is empty, no second query runs and the combo stays empty.
        If numfiori > 0 Then

            strQuery = "SELECT CodInterno FROM Materiale"
            objDBCommand = New OleDbCommand(strQuery, objConnection)
            objDBDataReader = objDBCommand.ExecuteReader
            For i = 0 To numfiori - 1
                objDBDataReader.Read()
                codici = objDBDataReader(0).ToString
                ComboBox5.Items.Add(codici)
            Next
            objDBDataReader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errore:

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description & vbCrLf)

        End If

    End Sub

    ''' <summary>
    ''' Replaces ComboBox3's items with exactly the four given rates, in order. It also stores them
    ''' as integers in FIVA1 to FIVA4. CInt rounds a fractional value to the nearest integer, with
    ''' halves going to the even one, so 22 stays 22 and 4.5 becomes 4.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)

        ComboBox3.Items.Clear()

        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = CInt(iva1)
        FIVA2 = CInt(iva2)
        FIVA3 = CInt(iva3)
        FIVA4 = CInt(iva4)

    End Sub



End Class
