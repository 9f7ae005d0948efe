' Prepares the form for deleting a registered invoice. On load it puts "0,00" placeholders into a
' four-row VAT grid and a one-row totals grid. It then fills the combo boxes from the shared
' objConnection: suppliers, material codes, ARTIVA values and the years of registered invoices,
' plus the four VAT rates taken from Principale. Each database loader opens objConnection if it is
' closed, runs a count query and then a select that it reads that many times, and closes the
' connection before returning. Supplier IDs are kept in CLIENTE at the same index as their
' ComboBox8 entry. Finally the Principale.TextBox7 flag sets the title, the description length and
' whether the numbering letter selector is shown.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column12 As DataGridViewTextBoxColumn
    Friend WithEvents Label24 As Label
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents Button3 As Button
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument2 As Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents TextBox24 As TextBox
    Friend WithEvents Label34 As Label

    ''' <summary>
    ''' The grids are filled first, then the combo loaders run in sequence, and controllomoduloPLUS
    ''' comes last so its visibility settings are the ones that stay.
    ''' </summary>
    Private Sub DelFatturaR_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Riempimento DataGridView
        DataGridView2.Rows.Add(4)
        For i = 0 To 3 Step +1

            ' Amounts are stored as text with a comma decimal separator, matching the "0,00" used
            ' for the text boxes below.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    ' Column 1 of each row shows the matching VAT rate from Principale with a
                    ' percent sign, so an IVA1 of "22" appears as "22%" in row 0.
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
        ' The totals grid has a single row whose two cells start at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' The rates are passed as the raw text of Principale's fields; riempiiva converts them to
        ' integers.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombonumerazione()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at "1", unlike the amount boxes, which start at "0,00".
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        Call controllomoduloPLUS()
    End Sub

    Private Sub riempicombonumerazione()
        ' Clearing first means repeated calls leave exactly the blank entry plus the letters A to
        ' D.
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")
        ' Index 0 is the single-space entry, so no numbering letter is chosen by default.
        ComboBox10.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the row count of the Fornitori table. It opens objConnection when it is closed but
    ''' leaves it open on return, and it has no error handler.
    ''' </summary>
    Function NumeroClienti()
        Dim Numero As Integer = 0
        Dim MyQueryCount
        Dim CommandCount As OleDbCommand
        Dim ReaderCount As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        MyQueryCount = "SELECT Count(*) FROM Fornitori"
        CommandCount = New OleDbCommand(MyQueryCount, objConnection)
        ReaderCount = CommandCount.ExecuteReader
        ReaderCount.Read()
        Numero = ReaderCount(0)
        ReaderCount.Close()
        Return Numero
    End Function
    Private Sub controllomoduloPLUS()
        ' Only the exact strings "SI" and "NO" are handled; any other value leaves the designer
        ' settings unchanged.
        If Principale.TextBox7.Text = "SI" Then
            ' In the Plus mode the description limit rises from 36 to 200 characters and the
            ' numbering letter selector appears.
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Visible = True
            Me.Text = "Elimina Fattura Registrata Plus"

        End If

        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Visible = False
            Me.Text = "Elimina Fattura Registrata"
        End If
    End Sub
    ''' <summary>
    ''' Loads every ARTIVA value into ComboBox6 and has no error handler, so a database failure
    ''' propagates to the Load handler. ComboBox6 is not cleared here, so each call appends to
    ''' whatever it already holds.
    ''' </summary>
    Private Sub riempiartiva()

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open() ' apre la connessione
        End If


        Dim MyQueryCount2 ' stringa della query
        Dim CommandCount2 As OleDbCommand ' comando
        Dim MyQuery2 ' stringa della query
        Dim Command2 As OleDbCommand ' comando
        Dim ReaderCount2 As OleDbDataReader
        Dim Reader2 As OleDbDataReader
        Dim ARTIVA As String
        Dim Numero As Integer
        'SELEZIONO IL NUMERO
        MyQueryCount2 = "SELECT count(*) FROM ARTIVA "


        CommandCount2 = New OleDbCommand(MyQueryCount2, objConnection)
        ' The count is read first so the loop below knows how many times to call Read on the
        ' second reader.
        ReaderCount2 = CommandCount2.ExecuteReader
        ReaderCount2.Read()
        Numero = ReaderCount2(0)
        ReaderCount2.Close()


        MyQuery2 = "SELECT ARTIVA FROM ARTIVA "

        Command2 = New OleDbCommand(MyQuery2, objConnection)
        Reader2 = Command2.ExecuteReader

        ' With zero rows the reader is opened and closed without being read.
        If Numero > 0 Then
            For i = 0 To Numero - 1 Step +1
                Reader2.Read()
                ARTIVA = Reader2(0).ToString
                ComboBox6.Items.Add(ARTIVA)
            Next

        End If
        Reader2.Close()


        If objConnection.State = ConnectionState.Open Then

            objConnection.Close() ' chiude la connessione
        End If


    End Sub
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    ''' <summary>
    ''' Lists the distinct years of FattureR rows whose Numerazione is empty, and enables or
    ''' disables the year and related combo boxes accordingly.
    ''' </summary>
    Private Sub riempianni()

        ' Any run-time error in this routine jumps to the handler at the end, which closes the
        ' reader and the connection.
        On Error GoTo riempisenonehai


        Dim CommandCount As OleDbCommand
        Dim Numero As Integer

        Dim ReaderCount As OleDbDataReader


        Dim thisCommand As OleDbCommand = New OleDbCommand()

        'apre la connessione
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open() ' apre la connessione
        End If

        thisCommand.Connection = objConnection


        ' The inner query gives one row per distinct year, so counting its rows gives the number
        ' of years. For example, invoices in 2022, 2022 and 2023 give 2.
        Dim MyQueryCount As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='')"
        CommandCount = New OleDbCommand(MyQueryCount, objConnection)

        ReaderCount = CommandCount.ExecuteReader
        ReaderCount.Read()
        Numero = ReaderCount(0)
        ReaderCount.Close()


        ComboBox1.Items.Clear()

        ' Zero years disables ComboBox1, ComboBox9 and ComboBox7 together, so no invoice can be
        ' picked.
        If Numero <> 0 Then

            MyQueryCount = "SELECT Anno FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='')"
            Dim CommandAname As OleDbCommand = New OleDbCommand(MyQueryCount, objConnection)
            Dim readeranno As OleDbDataReader
            readeranno = CommandAname.ExecuteReader

            For i = 0 To Numero - 1 Step +1
                readeranno.Read()
                ComboBox1.Items.Add(readeranno(0))
            Next

            readeranno.Close()

            ' This prompt is set as the combo's text and is not added as one of its items.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else

            ComboBox1.Text = "Nessuna fattura registrata"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then

            objConnection.Close() ' chiude la connessione
        End If

        Exit Sub

riempisenonehai:
        Dim strError As String
        ' The handler closes the count reader and the connection, so the next loader starts from a
        ' closed connection.
        If ReaderCount IsNot Nothing AndAlso Not ReaderCount.IsClosed Then ReaderCount.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            ' Str places a leading space before a positive error number, which supplies the gap
            ' after "Unexpected error".
            strError = "Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(strError)

            ' The log line holds day/month/year and hour:minute without zero padding, for example
            ' 5/3/… Ora:9:7, followed by the error number and description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

        Else

        End If
    End Sub
    ''' <summary>
    ''' Clears ComboBox5 and fills it with the CodEsterno value of every Materiale row, in the order
    ''' the provider returns them, since no ORDER BY is given.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo riempiseCODICIGiroVoce


        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim MyQueryCount As String = "SELECT count(*) FROM Materiale"
        Dim CommandCount As OleDbCommand = New OleDbCommand(MyQueryCount, objConnection)
        Dim ReaderCount = CommandCount.ExecuteReader
        ReaderCount.Read()
        Dim Numero As Integer = ReaderCount(0)
        ReaderCount.Close()

        If Numero > 0 Then
            MyQueryCount = "SELECT CodEsterno FROM Materiale"
            Dim CommandAname As OleDbCommand = New OleDbCommand(MyQueryCount, objConnection)
            Dim Reader As OleDbDataReader
            Reader = CommandAname.ExecuteReader
            For i = 0 To Numero - 1 Step +1
                Reader.Read()
                ComboBox5.Items.Add(Reader(0))
            Next
            Reader.Close()
        End If
        ' The connection is closed only on the normal path.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

riempiseCODICIGiroVoce:

        If Err.Number <> 0 Then
            Dim strError = "Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(strError)
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else

        End If

    End Sub
    ''' <summary>
    ''' ComboBox3 receives the four rates unchanged, while FIVA1 to FIVA4 store them as integers.
    ''' For example, "22" becomes 22. CInt throws on text that is not numeric, and with no handler
    ''' here the exception reaches the Load handler.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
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
    ''' <summary>
    ''' Builds the supplier list from the Fornitori table and records each supplier's ID in CLIENTE.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo riempilalistadeiclienti
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim MyQueryCount As String = "SELECT count(*) FROM Fornitori"
        Dim CommandCount As OleDbCommand = New OleDbCommand(MyQueryCount, objConnection)
        Dim ReaderCount = CommandCount.ExecuteReader
        ReaderCount.Read()
        Dim Numero As Integer = ReaderCount(0)
        ReaderCount.Close()
        If Numero > 0 Then
            ' Sorting by company name, then surname, then first name fixes the item order, and
            ' CLIENTE follows that same order.
            MyQueryCount = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim CommandAname As OleDbCommand = New OleDbCommand(MyQueryCount, objConnection)
            Dim Reader As OleDbDataReader
            Reader = CommandAname.ExecuteReader
            ' ReDim with Numero gives indices 0 to Numero, one more than the loop fills, so the
            ' last slot stays empty.
            ReDim CLIENTE(Numero)
            For i = 0 To Numero - 1 Step +1
                Reader.Read()
                ' A supplier with a company name shows as "company (surname first-name)"; without
                ' one it shows as "surname first-name".
                If Reader(1).ToString <> "" Then
                    ComboBox8.Items.Add(Reader(1).ToString & " (" & Reader(2).ToString & " " & Reader(3).ToString & ")")
                Else
                    ComboBox8.Items.Add(Reader(2).ToString & " " & Reader(3).ToString)
                End If
                ' Index i of CLIENTE holds the ID for item i of ComboBox8, so
                ' ComboBox8.SelectedIndex can be used to look up the ID.
                CLIENTE(i) = Reader(0)
            Next
            Reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

riempilalistadeiclienti:

        ' Same reporting as the other handlers: a message box, then a line appended to Error.log
        ' in the startup folder.
        If Err.Number <> 0 Then
            Dim strError = "Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(strError)
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else

        End If
    End Sub
End Class
