' This form initialises a quote summary with one row per VAT rate plus a totals row, and fills its
' combo boxes from an Access database through one shared OleDb connection. The load handler seeds
' the grids and text boxes with zero amounts written as "0,00", then calls the loaders for its
' data. Most loaders open the connection if it is closed, run a COUNT query, then run a SELECT and
' read exactly that many rows into a combo box, and close the connection when they finish. Subs
' with On Error jump to a handler that shows a message and appends a line to Error.log in the
' startup folder.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is created,
    ''' so a later change to that text box does not affect an open form.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Holds the Anagrafica ID for each ComboBox8 entry at the same index, so ComboBox8 item a
    ''' belongs to CLIENTE(a); riempicomboclienti fills both together.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim ARTIVA As Object
    ''' <summary>
    ''' Set only by riempiiva, which converts its four arguments to whole numbers when it stores
    ''' them here.
    ''' </summary>
    Dim FIVA1, FIVA2, FIVA3, FIVA4 As Integer
#Region "Subs"
    Private Sub VisualPreventivo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error in the steps below, including one raised inside a called loader that
        ' has no handler of its own, jumps to err_sub and skips the remaining initialisation.
        On Error GoTo err_sub
        ' Exactly four rows are added, one per rate index 0 to 3, so the Select Case below maps
        ' each row to IVA1 through IVA4 of the main form.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    ' The rate label is the main form's text with a percent sign appended, so a
                    ' rate text of 22 shows as "22%".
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
        Next i
        ' A single row holding two zero amounts.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' riempiartiva closes the shared connection when it finishes, so any later loader reopens
        ' it through its own state check.
        riempiartiva()
        riempiGRIGLIAfatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at 1, unlike the other fields, which start at a zero amount.
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        Exit Sub
err_sub:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Day, month, hour and minute are written without zero padding, so a minute value of 7
            ' is logged as "7" rather than "07".
            File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        Else
        End If
    End Sub

    ''' <summary>
    ''' Counts the Anagrafica rows and returns the count, declared without a type and therefore
    ''' returned as Object. It opens the connection when needed but leaves it open afterwards. It
    ''' has no error handler, so failures propagate to the caller.
    ''' </summary>
    Public Function NumeroClienti()
        Dim oggetto As OleDbCommand
        Dim oggetto1 As OleDbDataReader
        Dim ris As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As Object = "SELECT Count(*) FROM Anagrafica"
        oggetto = New OleDbCommand(sql, objConnection)
        oggetto1 = oggetto.ExecuteReader
        oggetto1.Read()
        ris = oggetto1.Item(0)
        oggetto1.Close()
        Return ris
    End Function

    ''' <summary>
    ''' Appends every ARTIVA value to ComboBox6 without clearing it first, so each extra call adds
    ''' the same entries again.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' This local variable hides the form-level field of the same name for the rest of the sub.
        Dim ARTIVA As String
        Dim sql As Object = "SELECT count(*) FROM ARTIVA "
        Dim oggetto1 As OleDbCommand = New OleDb.OleDbCommand(sql, objConnection)
        Dim rs1 As OleDbDataReader = oggetto1.ExecuteReader
        rs1.Read()
        Dim num As Integer = rs1.Item(0)
        rs1.Close()
        sql = "SELECT ARTIVA FROM ARTIVA "
        Dim oggetto As OleDbCommand = New OleDb.OleDbCommand(sql, objConnection)
        Dim rs As OleDbDataReader = oggetto.ExecuteReader
        ' Reading num rows assumes the table does not change between the COUNT and the SELECT;
        ' with fewer rows, Read returns False and reading Item(0) raises an error.
        If num > 0 Then
            For i = 0 To num - 1
                rs.Read()
                ARTIVA = rs.Item(0).ToString
                Me.ComboBox6.Items.Add(ARTIVA)
            Next
            rs.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    Private Sub riempianni()
        On Error GoTo err_sub
        ' Defining connection and command objects 
        Dim objCommand As New OleDbCommand
        ' Handling connection status and connecting to the DB
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        ' Defining a SELECT SQL statement
        Dim strSQL As String
        Dim myReader As OleDbDataReader
        Dim objCommand1 As OleDbCommand

        Dim myReader1 As OleDbDataReader

        ' Counts the distinct Anno values in Preventivi, so a table with rows from two years gives
        ' 2 whatever the number of rows.
        strSQL = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi)"
        objCommand1 = New OleDbCommand(strSQL, objConnection)
        myReader = objCommand1.ExecuteReader()
        myReader.Read()
        Dim num As Integer = myReader.Item(0)
        myReader.Close()
        ' The combo is cleared before refilling, so repeated calls do not duplicate years.
        ComboBox1.Items.Clear()
        If num <> 0 Then
            strSQL = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi)"
            ' Defining the objCommand for the strSQL and the current connection, 
            ' then a DataReader to get info from the DB
            objCommand = New OleDbCommand(strSQL, objConnection)
            myReader1 = objCommand.ExecuteReader()
            ' Adding the values in the combo box.
            ' Remember to always start from 0 when reading the fields...
            For i = 0 To num - 1
                myReader1.Read()
                ComboBox1.Items.Add(myReader1.Item(0))
            Next
            ' Closing the DataReader object
            myReader1.Close()
            ' With years present, the combo shows a prompt and is enabled; with none, it shows a
            ' message instead and is disabled.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuno preventivo emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_sub:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Lists the CodInterno of every Materiale row in ComboBox5, using the same count-then-read
    ''' pattern and the same handler as the other loaders.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo err_sub
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL1 As String
        Dim myReader1 As OleDbDataReader
        Dim objCommand1 As OleDbCommand
        Dim CODICI As Integer

        strSQL1 = "SELECT count(*) FROM Materiale"
        objCommand1 = New OleDbCommand(strSQL1, objConnection)
        myReader1 = objCommand1.ExecuteReader()
        myReader1.Read()
        CODICI = myReader1.Item(0)
        myReader1.Close()
        ' When the table is empty, no SELECT runs and ComboBox5 stays empty after the Clear above.
        If CODICI > 0 Then
            strSQL1 = "SELECT CodInterno FROM Materiale"
            ' Defining the objCommand for the strSQL and the current connection, 
            ' then a DataReader to get info from the DB
            Dim objCommand = New OleDbCommand(strSQL1, objConnection)
            Dim myReader As OleDbDataReader = objCommand.ExecuteReader()
            ' Adding the values in the combo box.
            ' Remember to always start from 0 when reading the fields...
            For i = 0 To CODICI - 1
                myReader.Read()
                ComboBox5.Items.Add(myReader.Item(0))
            Next
            ' Closing the DataReader objecT
            myReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_sub:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        Else
        End If
    End Sub

    ''' <summary>
    ''' The arguments are untyped, so the combo shows them as passed, while the assignments below
    ''' convert them to Integer; a value that cannot be converted raises an error, which this sub
    ''' does not handle.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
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
    ''' Fills ComboBox8 with one display label per Anagrafica row and records each row's ID in
    ''' CLIENTE at the same index. The rows are ordered by RagioneSociale, Cognome and Nome.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo err_sub
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL1 As String
        Dim myReader1 As OleDbDataReader
        Dim objCommand1 As OleDbCommand
        Dim codAna As Integer

        strSQL1 = "SELECT count(*) FROM Anagrafica"
        objCommand1 = New OleDbCommand(strSQL1, objConnection)
        myReader1 = objCommand1.ExecuteReader()
        myReader1.Read()
        codAna = myReader1.Item(0)
        myReader1.Close()
        If codAna > 0 Then
            strSQL1 = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand = New OleDbCommand(strSQL1, objConnection)
            Dim myReader As OleDbDataReader = objCommand.ExecuteReader()
            ' The array is sized to the row count so that every combo index has a matching ID;
            ' this pairing holds only while ComboBox8 keeps insertion order.
            ReDim CLIENTE(codAna - 1)
            For a = 0 To codAna - 1
                myReader.Read()
                ' A null field's ToString gives an empty string, so nulls count as empty here.
                ' With RagioneSociale "R", Cognome "C" and Nome "N", the label is "R (C N)"; with
                ' RagioneSociale empty, it is "C N"; with Cognome empty, it is just "R".
                If (myReader.Item(1).ToString <> "" And myReader.Item(2).ToString <> "") = True Then
                    ComboBox8.Items.Add(myReader.Item(1).ToString & " (" & myReader.Item(2).ToString & " " & myReader.Item(3).ToString & ")")
                Else
                    If myReader.Item(1).ToString = "" And myReader.Item(2).ToString <> "" Then
                        ComboBox8.Items.Add(myReader.Item(2).ToString & " " & myReader.Item(3).ToString)
                    Else
                        ComboBox8.Items.Add(myReader.Item(1).ToString)
                    End If
                End If
                ' The ID is stored after the label is added, keeping CLIENTE(a) aligned with the
                ' item just added at index a.
                CLIENTE(a) = myReader.Item(0)
            Next
            myReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_sub:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        Else
        End If
        ' Reached only through err_sub, because the normal path exits earlier; closing here keeps
        ' a failed load from leaving the shared connection open for the next loader.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

#End Region

End Class
