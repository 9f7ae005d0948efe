' Loads lookup lists for an order form from a MySQL database into its combo boxes, and sets the
' totals grids and text boxes to zero. The Load handler builds DataGridView2 with one row per rate
' text taken from the Principale form and DataGridView3 with a single row, then calls the fill
' methods in turn. Every fill method shares the one objConnection field: each opens it when it is
' closed, and the database-reading ones close it again, so they can run one after another. Each
' list is read in two steps: a count query sets the loop bound, then a second query reads that
' many rows.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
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
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' Built once, when the form instance is created, from the address, database, user and password
    ''' text boxes of the Principale form; later edits to those boxes do not reach this connection.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' riempicomboclienti sizes and fills CLIENTE with the ID column, index for index with the
    ''' entries of ComboBox8, so the position of a chosen entry gives its ID.
    ''' </summary>
    Dim CLIENTE() As Integer, ARTIVA
    ''' <summary>
    ''' Set by riempiiva from the four rate texts passed to it at load.
    ''' </summary>
    Dim FIVA1, FIVA2, FIVA3, FIVA4 As Integer
    Private Sub zDelOrdinazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        ' Four rows, one per rate IVA1 to IVA4. Column 1 shows the rate followed by a percent
        ' sign, and the other columns start at the comma-decimal zero text. For example, a rate
        ' text of "10" is shown as "10%".
        DataGridView2.Rows.Add(4)
        For I = 0 To 3
            DataGridView2.Rows.Item(I).Cells(0).Value = "0,00"

            Select Case I
                Case 0
                    DataGridView2.Rows.Item(I).Cells(1).Value = Principale.IVA1.Text + "%"
                Case 1
                    DataGridView2.Rows.Item(I).Cells(1).Value = Principale.IVA2.Text + "%"
                Case 2
                    DataGridView2.Rows.Item(I).Cells(1).Value = Principale.IVA3.Text + "%"
                Case 3
                    DataGridView2.Rows.Item(I).Cells(1).Value = Principale.IVA4.Text + "%"
            End Select
            DataGridView2.Rows.Item(I).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(I).Cells(3).Value = "0,00"
        Next
        ' A single totals row whose two cells start at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"

        ' Each of these methods opens the shared connection if it is closed, and all of them
        ' except riempiiva and riempicombofatture's caller chain close it afterwards, so the order
        ' here does not depend on connection state.
        riempicomboclienti()
        riempicodici()
        riempiMisura()

        riempiPagamento()
        ' riempiiva does no database work; it takes the rate texts straight from the Principale
        ' form.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()

        ' TextBox10 starts at 1 while the amount boxes start at the comma-decimal zero text.
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
    End Sub
    ''' <summary>
    ''' Returns the number of rows in the Fornitori table. It opens the connection when it is
    ''' closed, and it does not close it again.
    ''' </summary>
    Function NumeroClienti()
        Dim i As Integer = 0
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objDataReader As MySql.Data.MySqlClient.MySqlDataReader

        Dim sql As String

        sql = "SELECT Count(*) FROM Fornitori"

        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)

        objDataReader = objCommand.ExecuteReader()

        ' Count(*) always returns exactly one row, so a single Read positions the reader on the
        ' value.
        objDataReader.Read()
        i = CInt(objDataReader(0))

        objDataReader.Close()
        Return i
    End Function


    Private Sub riempiartiva()

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objDataReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim sql As String
        Dim artivaCalcolo As String
        Dim I, NumeroTOTRecord As Integer


        ' The count becomes the loop bound for reading the ARTIVA column below.
        sql = "SELECT count(*) FROM ARTIVA "
        Dim objCommand1 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        Dim objDataReader1 As MySql.Data.MySqlClient.MySqlDataReader = objCommand1.ExecuteReader()

        objDataReader1.Read()
        NumeroTOTRecord = CInt(objDataReader1(0))
        objDataReader1.Close()


        sql = "SELECT ARTIVA FROM ARTIVA "
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        objDataReader = objCommand.ExecuteReader()

        ' With zero rows the loop is skipped. Items are added to ComboBox6 without clearing it
        ' first.
        If NumeroTOTRecord > 0 Then

            For I = 0 To NumeroTOTRecord - 1
                objDataReader.Read()
                artivaCalcolo = objDataReader(0).ToString
                ComboBox6.Items.Add(artivaCalcolo)
            Next
            objDataReader.Close()
        End If

        ' Closing here lets the next fill method reopen the connection from a known state.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

    End Sub
    Private Sub riempicombofatture()

        riempianni()

    End Sub
    ''' <summary>
    ''' Fills ComboBox1 with each distinct Anno found in Ordinazioni, and enables or disables
    ''' ComboBox1, ComboBox9 and ComboBox7 depending on whether any year exists.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo Err_Handler
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim NumeroTotRecord As Integer
        Dim objDataReader As MySql.Data.MySqlClient.MySqlDataReader
        objCommand = New MySql.Data.MySqlClient.MySqlCommand()


        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        ' recupera il numero record esistenti
        Dim strCercaRecord As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Ordinazioni) as T1"
        Dim cmRecord As New MySql.Data.MySqlClient.MySqlCommand(strCercaRecord, objConnection)
        Dim drRecord As MySql.Data.MySqlClient.MySqlDataReader = cmRecord.ExecuteReader()

        drRecord.Read()
        NumeroTotRecord = CInt(drRecord(0))
        drRecord.Close()

        ComboBox1.Items.Clear()
        ' A nonzero Integer converts to True. For example, three distinct years add three items
        ' and enable the combos, while zero shows the no-orders text and disables them.
        If NumeroTotRecord Then
            Dim I As Integer
            strCercaRecord = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Ordinazioni) as T1"

            ' Crea il command
            Dim cmRecord1 As New MySql.Data.MySqlClient.MySqlCommand(strCercaRecord, objConnection)
            Dim drRecord1 As MySql.Data.MySqlClient.MySqlDataReader = cmRecord1.ExecuteReader()
            For I = 0 To NumeroTotRecord - 1
                drRecord1.Read()
                ComboBox1.Items.Add(drRecord1(0))
            Next
            drRecord1.Close()
            ' This prompt is set as the combo's text only; it is not one of the items.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else
            ComboBox1.Text = "Nessuna ordinazione emessa"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
        End If


        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
' Normal flow also falls through to this label. In that case Err.Number is zero, so the message
' and the log write are skipped.
Err_Handler:
        If Err.Number Then
            Dim errormessage As String = ""
            errormessage = "Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errormessage)
            ' e registra l'errore nel file di LOG
            Const path_file As String = "\Error.log"
            ' Appends one line to Error.log in the startup folder. The line holds the
            ' day/month/year, hour:minute, the error number, Err.Erl, the form name and the error
            ' description.
            File.AppendAllText(Application.StartupPath & path_file, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If

    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with the CodInterno column of every Materiale row, using the same
    ''' count-then-read steps and the same error handling as riempianni.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Err_Handler
        Dim sql As String


        ' Clearing first keeps repeated calls from listing the same codes twice.
        ComboBox5.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objDataReader As MySql.Data.MySqlClient.MySqlDataReader

        Dim numrig As Integer


        sql = "SELECT count(*) FROM Materiale"

        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)

        objDataReader = objCommand.ExecuteReader()

        objDataReader.Read()
        numrig = CInt(objDataReader(0))

        objDataReader.Close()

        If numrig > 0 Then
            Dim I As Integer

            sql = "SELECT CodInterno FROM Materiale"

            Dim objCommand1 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            Dim objDataReader1 As MySql.Data.MySqlClient.MySqlDataReader = _
            objCommand1.ExecuteReader()

            For I = 0 To numrig - 1
                objDataReader1.Read()
                ComboBox5.Items.Add(objDataReader1(0))
            Next

            objDataReader1.Close()

        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
Err_Handler:
        If Err.Number Then
            Dim errormessage As String = ""
            errormessage = "Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errormessage)
            ' e registra l'errore nel file di LOG
            Const path_file As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & path_file, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If
    End Sub
    ''' <summary>
    ''' Puts the four rate texts into ComboBox3 in order IVA1 to IVA4 and stores them in FIVA1 to
    ''' FIVA4. Because the parameters are untyped, each text is converted to Integer on assignment.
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
    ''' Lists Fornitori rows in ComboBox8, sorted by RagioneSociale, Cognome and Nome, and records
    ''' each row's ID in CLIENTE at the same index.
    ''' </summary>
    Private Sub riempicomboclienti()

        On Error GoTo Err_Handler

        Dim sql As String

        ComboBox8.Items.Clear()

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objDataReader As MySql.Data.MySqlClient.MySqlDataReader

        Dim numrig As Integer

        sql = "SELECT count(*) FROM Fornitori"

        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)

        objDataReader = objCommand.ExecuteReader()

        objDataReader.Read()
        numrig = CInt(objDataReader(0))
        objDataReader.Close()

        If numrig > 0 Then
            Dim I As Integer
            Dim objCommand1 As MySql.Data.MySqlClient.MySqlCommand
            Dim objDataReader1 As MySql.Data.MySqlClient.MySqlDataReader
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"

            objCommand1 = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)

            objDataReader1 = objCommand1.ExecuteReader()

            ' The array is sized from the count. For example, a count of 3 gives CLIENTE(2), with
            ' indices 0 to 2 matching the three combo entries.
            ReDim CLIENTE(numrig - 1)
            For I = 0 To numrig - 1
                objDataReader1.Read()
                ' When RagioneSociale is present, the entry reads "RagioneSociale (Cognome Nome)".
                ' Otherwise it reads just "Cognome Nome".
                If (objDataReader1(1).ToString() <> "") Then
                    ComboBox8.Items.Add((objDataReader1(1).ToString() & " (" & objDataReader1(2).ToString & " " & objDataReader1(3).ToString & ")"))
                Else
                    ComboBox8.Items.Add((objDataReader1(2).ToString & " " & objDataReader1(3).ToString))
                End If
                CLIENTE(I) = objDataReader1(0)
            Next

            objDataReader1.Close()

        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
Err_Handler:
        ' After a jump here on error, the connection may still be open, so it is closed. On the
        ' normal path it is already closed and this check does nothing.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        If Err.Number Then
            Dim errormessage As String = ""
            errormessage = "Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errormessage)
            ' e registra l'errore nel file di LOG
            Const path_file As String = "\Error.log"
            File.AppendAllText(Application.StartupPath & path_file, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If

    End Sub
End Class
