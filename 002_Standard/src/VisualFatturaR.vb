' Lists registered purchase invoices and their VAT breakdown. When the form loads it seeds the VAT
' and totals grids with zero rows, then fills the lookup combos from the Access database. All the
' fill routines share the single objConnection: each one opens it if it is closed and closes it
' again when done. Most routines first run a SELECT count(*) and then read exactly that many rows
' from a second query, so the two queries must return matching row counts. Errors are reported in
' a message box and appended to Error.log in the application folder.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the database
    ''' path held in Principale.TextBox5. Changing that path afterwards does not affect an already
    ''' created form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim ARTIVA As Object

    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label

    ''' <summary>
    ''' Load runs under an unstructured handler. A fill routine that has no handler of its own, such
    ''' as riempiartiva, passes its runtime errors up to errLoad, which aborts the rest of the
    ''' initialisation.
    ''' </summary>
    Private Sub VisualFatturaR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errLoad
        ' Adds four rows, one for each VAT rate configured on Principale (IVA1 to IVA4), in that
        ' order. Column 1 shows the rate as text, for example "22" becomes "22%". The other
        ' columns start at "0,00", which uses the comma as the decimal separator.
        DataGridView2.Rows.Add(4)
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        ' A single totals row, with both cells starting at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' The VAT rate list is filled first, then the numbering letters, then the year filter and
        ' the invoice grid.
        riempiartiva()
        riempicombonumerazione()
        filtroanno()
        riempiGRIGLIAfatture()

        ' Default field values are set after the grids and combos are filled. TextBox10 starts at
        ' "1".
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' Adjusts the layout for the Plus mode last, so it overrides the defaults set above.
        controllomoduloPLUS()
errLoad:
        ' A normal run also falls through to this label. Err.Number is then 0, so the routine just
        ' exits.
        If Err.Number <> 0 Then
            If objConnection IsNot Nothing AndAlso objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            Call MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nomeFileError As String
            nomeFileError = Application.StartupPath & "\Error.log"
            ' The timestamp is not zero-padded, so 9:05 on 3 March is written as "3/3/<year>
            ' Ora:9:5".
            File.AppendAllText(nomeFileError, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The numbering suffix choices are a blank entry followed by A to D. The blank entry is
    ''' preselected, so no suffix is the default.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox11.Items.Clear()
        ComboBox11.Items.Add(" ")
        ComboBox11.Items.Add("A")
        ComboBox11.Items.Add("B")
        ComboBox11.Items.Add("C")
        ComboBox11.Items.Add("D")
        ComboBox11.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Returns the number of rows in the Fornitori table. The reader is closed, but the connection
    ''' is left open after the call.
    ''' </summary>
    Function NumeroClienti()
        Dim numero As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strNumero As Object = "SELECT Count(*) FROM Fornitori"
        Dim cmdNumero As New OleDbCommand(strNumero, objConnection)
        Dim drNumero As OleDbDataReader = cmdNumero.ExecuteReader
        drNumero.Read()
        numero = drNumero(0)
        drNumero.Close()
        Return numero
    End Function
    ''' <summary>
    ''' Plus mode is chosen by the exact text of Principale.TextBox7. "SI" allows 200 characters in
    ''' TextBox11 and shows the numbering combo. "NO" allows 36 characters and hides it. Any other
    ''' value keeps the current settings and title.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox11.Visible = True
            Text = "Lista Fatture Registrate Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox11.Visible = False
            Text = "Lista Fatture Registrate"
        End If

    End Sub
    ''' <summary>
    ''' Loads the ARTIVA column into ComboBox6 without clearing it first. The rows are counted, then
    ''' exactly that many are read. With three rows, for example, Read is called three times.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim stringasql As Object
        stringasql = "SELECT count(*) FROM ARTIVA "
        Dim objCommand1 As OleDbCommand
        Dim objDataReaderT As OleDbDataReader
        objCommand1 = New OleDbCommand(stringasql, objConnection)
        objDataReaderT = objCommand1.ExecuteReader
        objDataReaderT.Read()
        Dim nr As Integer
        nr = objDataReaderT(0)
        objDataReaderT.Close()

        Dim scc As String
        stringasql = "SELECT ARTIVA FROM ARTIVA "
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        objCommand = New OleDbCommand(stringasql, objConnection)
        objDataReader = objCommand.ExecuteReader
        ' When the table is empty, the loop and the reader close are both skipped. The connection
        ' is still closed below.
        If nr > 0 Then
            For i As Integer = 0 To nr - 1
                objDataReader.Read()
                scc = objDataReader(0).ToString
                ComboBox6.Items.Add(scc)
            Next
            objDataReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Filling the invoice combo consists only of loading the list of years.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    ''' <summary>
    ''' Fills ComboBox1 with each distinct Anno in FattureR. ComboBox1 is cleared first, so calling
    ''' this again does not duplicate entries.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errConnessione
        Dim myCmd As OleDbCommand = New OleDbCommand
        Dim objCommand1 As OleDbCommand
        Dim objDataReaderT As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCmd.Connection = objConnection
        Dim stringasql As String
        Dim nr As Integer
        ' Counts the distinct years so the second query can be read exactly nr times.
        stringasql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM FattureR)"
        objCommand1 = New OleDbCommand(stringasql, objConnection)
        objDataReaderT = objCommand1.ExecuteReader
        objDataReaderT.Read()
        nr = objDataReaderT(0)
        objDataReaderT.Close()
        ComboBox1.Items.Clear()
        If nr <> 0 Then
            Dim SCCT As OleDbCommand
            Dim RDT As OleDbDataReader
            stringasql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM FattureR)"
            SCCT = New OleDbCommand(stringasql, objConnection)
            RDT = SCCT.ExecuteReader
            For i As Integer = 0 To nr - 1 Step 1
                RDT.Read()
                ComboBox1.Items.Add(RDT(0))
            Next
            RDT.Close()
            ' The combo shows a prompt, not a real year, until the user picks one.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ' With no invoices the combo is disabled and shows a message, so no year can be
            ' chosen.
            ComboBox1.Text = "Nessuna fattura registrata"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errConnessione:
        If Err.Number <> 0 Then
            ' In the handler, the count reader is closed if the failure happened before it was
            ' closed, and then the connection.
            If objDataReaderT IsNot Nothing AndAlso Not objDataReaderT.IsClosed Then
                objDataReaderT.Close()
            End If
            If objConnection IsNot Nothing AndAlso objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            Call MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nomeFileError As String
            nomeFileError = Application.StartupPath & "\Error.log"
            File.AppendAllText(nomeFileError, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with each CodInterno from Materiale, using the same count-then-read pattern.
    ''' The list is cleared first.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errconnessione
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim stringa As String
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim nr As Integer
        stringa = "SELECT count(*) FROM Materiale"
        objCommand = New OleDbCommand(stringa, objConnection)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        nr = objDataReader(0)
        objDataReader.Close()
        If nr > 0 Then
            stringa = "SELECT CodInterno FROM Materiale"
            Dim objCommand1 As OleDbCommand
            Dim objDataReader1 As OleDbDataReader
            objCommand1 = New OleDbCommand(stringa, objConnection)
            objDataReader1 = objCommand1.ExecuteReader
            For i As Integer = 0 To nr - 1
                objDataReader1.Read()
                ComboBox5.Items.Add(objDataReader1(0))
            Next
            objDataReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errconnessione:
        If Err.Number <> 0 Then
            ' Only an Open connection is closed here. The normal path has already closed it before
            ' the label is reached.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Call MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nomeFileError As String
            nomeFileError = Application.StartupPath & "\Error.log"
            File.AppendAllText(nomeFileError, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Adds a fixed list of VAT choices without clearing ComboBox3 first, so each extra call
    ''' appends the four entries again.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
    End Sub


End Class
