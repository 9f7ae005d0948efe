' Fills a quote-editing form when it loads. It seeds a four-row VAT grid and a one-row totals grid
' with zero amounts, takes the four rates from Principale, and sets default text values. It then
' fills combo boxes from OleDb queries on customers, materials, VAT articles and quote years. Each
' database helper opens the shared objConnection if it is closed, runs a COUNT(*) query, reads
' exactly that many rows from a second query, then closes the connection. Failures are shown in a
' message box and appended as one line to Error.log in the application folder.
Imports System.Data.OleDb
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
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


    ''' <summary>
    ''' Runs on form load. Helpers with their own On Error block handle their own failures and
    ''' return, so loading goes on. A failure in riempiartiva or riempiiva jumps to the handler
    ''' below and skips every step after it.
    ''' </summary>
    Private Sub ModPreventivo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error GoTo errore

        ' Adds the four rows (indices 0 to 3) that the loop below fills.
        DataGridView2.Rows.Add(4)

        ' Row n gets the rate from Principale.IVA(n+1) with a percent sign in column 1, and "0,00"
        ' in columns 0, 2 and 3. Amounts are written as text with a comma as the decimal
        ' separator.
        For PRIVA = 0 To 3

            DataGridView2.Rows(PRIVA).Cells(0).Value = "0,00"

            Select Case PRIVA

                Case 0

                    DataGridView2.Rows(PRIVA).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(PRIVA).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(PRIVA).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(PRIVA).Cells(1).Value = Principale.IVA4.Text & "%"

            End Select

            DataGridView2.Rows(PRIVA).Cells(2).Value = "0,00"
            DataGridView2.Rows(PRIVA).Cells(3).Value = "0,00"

        Next

        ' The totals grid holds one row with two zero amounts, in the same comma-decimal text
        ' form.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' The fills run in a fixed order. riempicomboclienti and riempicodici each close
        ' objConnection when they finish, and every later helper reopens it when it finds it
        ' closed.
        riempicomboclienti()

        riempicodici()

        riempiMisura()

        riempiPagamento()

        ' The four rates passed here are the same ones used to label the VAT grid rows, so
        ' ComboBox3 item n matches grid row n.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)

        riempiartiva()

        riempicombofatture()

        ' These defaults are set only if every earlier step succeeded or handled its own error.
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        Exit Sub
' Builds one log line: day/month/year, then " Ora:" with hour:minute, none of them zero-padded,
' then the error number, Err.Erl, the form name and the description. Err.Erl is 0 here because the
' method has no numbered lines.
errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' File.AppendAllText creates Error.log if it does not exist, so entries build up
            ' across runs.
            Dim strErrorFile As String = Application.StartupPath & "\Error.log"
            Dim errorBuilder(17) As String
            errorBuilder(0) = Date.Now.Day.ToString
            errorBuilder(1) = "/"
            errorBuilder(2) = Date.Now.Month.ToString
            errorBuilder(3) = "/"
            errorBuilder(4) = Date.Now.Year.ToString
            errorBuilder(5) = " Ora:"
            errorBuilder(6) = Date.Now.Hour
            errorBuilder(7) = ":"
            errorBuilder(8) = Date.Now.Minute
            errorBuilder(9) = " - Error Number: "
            errorBuilder(10) = Err.Number
            errorBuilder(11) = " Line:"
            errorBuilder(12) = Err.Erl
            errorBuilder(13) = " in Form "
            errorBuilder(14) = Me.Name.ToString
            errorBuilder(15) = " - Descrizione Tecnica: "
            errorBuilder(16) = Err.Description
            errorBuilder(17) = vbCrLf
            Dim errorString As String = String.Concat(errorBuilder)
            System.IO.File.AppendAllText(strErrorFile, errorString)
        Else

        End If

    End Sub

    ''' <summary>
    ''' Returns the number of rows in Anagrafica. It has no declared return type, so the result is
    ''' an Object. It opens objConnection if needed and leaves it open.
    ''' </summary>
    Function NumeroClienti()

        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim conto As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim stringa
        stringa = "SELECT Count(*) FROM Anagrafica"

        cmd = New OleDbCommand(stringa, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()

        ' COUNT(*) comes back as a number and is converted implicitly to Integer.
        conto = dr(0)
        dr.Close()

        NumeroClienti = conto

    End Function

    ''' <summary>
    ''' Has no error handler of its own, so a failure here jumps to the handler in ModPreventivo_Load
    ''' and skips riempicombofatture and the default text values that follow.
    ''' </summary>
    Private Sub riempiartiva()

        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader

        Dim cmd2 As OleDbCommand
        Dim dr2 As OleDbDataReader

        Dim artiva As String
        Dim conta As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim stringa As Object

        ' Counts the rows first so the read loop below knows how many times to call Read.
        stringa = "SELECT count(*) FROM ARTIVA "
        cmd2 = New OleDbCommand(stringa, objConnection)
        dr2 = cmd2.ExecuteReader
        dr2.Read()
        conta = dr2(0)
        dr2.Close()

        stringa = "SELECT ARTIVA FROM ARTIVA "
        cmd = New OleDbCommand(stringa, objConnection)
        dr = cmd.ExecuteReader

        Dim c As Integer
        If conta > 0 Then
            ' Reads exactly conta rows. ComboBox6 is not cleared first, so a second call would add
            ' every rate again.
            For c = 0 To conta - 1
                dr.Read()
                artiva = dr(0).ToString


                ComboBox6.Items.Add(artiva)

            Next
            dr.Close()


        End If

        ' Closes the shared connection so the next helper finds it closed and opens it fresh.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Delegates entirely to riempianni. The year list is the only content it loads.
    ''' </summary>
    Private Sub riempicombofatture()

        riempianni()

    End Sub

    ''' <summary>
    ''' Lists the distinct Anno values of Preventivi in ComboBox1. With no quotes, it disables the
    ''' box and shows a placeholder text instead.
    ''' </summary>
    Private Sub riempianni()

        On Error GoTo errore

        Dim strselect As String

        Dim comando As OleDbCommand
        Dim risultato As OleDbDataReader

        Dim annocom As OleDbCommand
        Dim annoris As OleDbDataReader

        Dim compcomando As OleDbCommand


        compcomando = New OleDbCommand()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        compcomando.Connection = objConnection

        ' The derived table counts distinct years rather than rows. For example, three quotes
        ' spread over two years give numero = 2.
        Dim annoselect As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi)"

        annocom = New OleDbCommand(annoselect, objConnection)

        annoris = annocom.ExecuteReader

        annoris.Read()

        Dim numero As Integer = annoris.Item(0)
        annoris.Close()
        ComboBox1.Items.Clear()

        ' Zero years leaves ComboBox1 empty and disabled, so the user cannot pick a year.
        If numero = 0 Then

            ComboBox1.Text = "Nessun preventivo emesso"
            ComboBox1.Enabled = False
        Else


            annoselect = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi)"
            annocom = New OleDbCommand(annoselect, objConnection)
            annoris = annocom.ExecuteReader

            ' Adds each year as the raw value from the reader, not as a string. The prompt text is
            ' set only after the items are in place.
            For c = 0 To numero - 1

                annoris.Read()
                ComboBox1.Items.Add(annoris.Item(0))

            Next
            annoris.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Same log-line format as the handler in ModPreventivo_Load.
errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strErrorFile As String = Application.StartupPath & "\Error.log"
            Dim errorBuilder(17) As String
            errorBuilder(0) = Date.Now.Day.ToString
            errorBuilder(1) = "/"
            errorBuilder(2) = Date.Now.Month.ToString
            errorBuilder(3) = "/"
            errorBuilder(4) = Date.Now.Year.ToString
            errorBuilder(5) = " Ora:"
            errorBuilder(6) = Date.Now.Hour
            errorBuilder(7) = ":"
            errorBuilder(8) = Date.Now.Minute
            errorBuilder(9) = " - Error Number: "
            errorBuilder(10) = Err.Number
            errorBuilder(11) = " Line:"
            errorBuilder(12) = Err.Erl
            errorBuilder(13) = " in Form "
            errorBuilder(14) = Me.Name.ToString
            errorBuilder(15) = " - Descrizione Tecnica: "
            errorBuilder(16) = Err.Description
            errorBuilder(17) = vbCrLf
            Dim errorString As String = String.Concat(errorBuilder)
            System.IO.File.AppendAllText(strErrorFile, errorString)
        Else

        End If

    End Sub


    ''' <summary>
    ''' Clears ComboBox5, then adds one CodInterno per Materiale row, in the order the query returns
    ''' them.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errore

        ComboBox5.Items.Clear()

        Dim numero As Integer
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim stringa As Object

        stringa = "SELECT count(*) FROM Materiale"
        cmd = New OleDbCommand(stringa, objConnection)
        rs = cmd.ExecuteReader
        rs.Read()
        numero = rs(0)
        rs.Close()

        ' With zero materials the second query is skipped and ComboBox5 stays empty.
        If numero > 0 Then
            stringa = "SELECT CodInterno FROM Materiale"

            Dim cmd2 As OleDbCommand
            Dim rs2 As OleDbDataReader
            cmd2 = New OleDbCommand(stringa, objConnection)
            rs2 = cmd2.ExecuteReader
            Dim conta As Integer
            For conta = 0 To numero - 1
                rs2.Read()
                ComboBox5.Items.Add(rs2(0))
            Next
            rs2.Close()

        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strErrorFile As String = Application.StartupPath & "\Error.log"
            Dim errorBuilder(17) As String
            errorBuilder(0) = Date.Now.Day.ToString
            errorBuilder(1) = "/"
            errorBuilder(2) = Date.Now.Month.ToString
            errorBuilder(3) = "/"
            errorBuilder(4) = Date.Now.Year.ToString
            errorBuilder(5) = " Ora:"
            errorBuilder(6) = Date.Now.Hour
            errorBuilder(7) = ":"
            errorBuilder(8) = Date.Now.Minute
            errorBuilder(9) = " - Error Number: "
            errorBuilder(10) = Err.Number
            errorBuilder(11) = " Line:"
            errorBuilder(12) = Err.Erl
            errorBuilder(13) = " in Form "
            errorBuilder(14) = Me.Name.ToString
            errorBuilder(15) = " - Descrizione Tecnica: "
            errorBuilder(16) = Err.Description
            errorBuilder(17) = vbCrLf
            Dim errorString As String = String.Concat(errorBuilder)
            System.IO.File.AppendAllText(strErrorFile, errorString)
        Else

        End If

    End Sub

    ''' <summary>
    ''' The parameters are untyped, so they arrive as Object. The combo gets the rates in the order
    ''' IVA1 to IVA4 and the same values are assigned to FIVA1 to FIVA4. No database access takes
    ''' place here.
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
    ''' Fills ComboBox8 with display names and fills CLIENTE with the matching IDs at the same
    ''' index. A combo index therefore maps to a customer ID as long as ComboBox8 keeps insertion
    ''' order.
    ''' </summary>
    Private Sub riempicomboclienti()

        On Error GoTo errore

        Dim sql As String
        Dim strSelect As String


        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader

        ComboBox8.Items.Clear()
        ' ReDim without Preserve drops any earlier IDs. With zero customers the bounds 0 To -1
        ' give an empty array. NumeroClienti has already opened the connection, so the check below
        ' finds it open.
        ReDim CLIENTE(0 To NumeroClienti() - 1)
        Dim totaleclienti As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim stringa As Object

        ' Counts again here to bound the read loop, separately from the array size set above.
        stringa = "SELECT count(*) FROM Anagrafica"
        cmd = New OleDbCommand(stringa, objConnection)
        rs = cmd.ExecuteReader
        rs.Read()
        totaleclienti = rs(0)
        rs.Close()

        If totaleclienti > 0 Then

            ' Sorted by company name, then surname, then first name, so entries without a company
            ' name (empty strings) sort first.
            stringa = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmd2 As OleDbCommand
            Dim rs2 As OleDbDataReader
            cmd2 = New OleDbCommand(stringa, objConnection)
            rs2 = cmd2.ExecuteReader
            Dim conta As Integer
            For conta = 0 To totaleclienti - 1

                rs2.Read()
                ' DBNull fields read as empty strings through ToString. With company C, surname S
                ' and name N the entry is "C (S N)". With no company it is "S N". Otherwise, such
                ' as a company without a surname, it is just "C", which is an empty item when both
                ' company and surname are empty.
                If rs2(1).ToString <> "" And rs2(2).ToString() <> "" Then
                    ComboBox8.Items.Add(rs2(1).ToString & " (" & rs2(2).ToString & " " & rs2(3).ToString & ")")
                ElseIf rs2(1).ToString = "" And rs2(2).ToString() <> "" Then
                    ComboBox8.Items.Add(rs2(2).ToString & " " & rs2(3).ToString)
                Else
                    ComboBox8.Items.Add(rs2(1).ToString)

                End If

                ' Stores the ID at the same index as the item just added, which keeps CLIENTE
                ' aligned with ComboBox8.
                CLIENTE(conta) = rs2(0)

            Next
            rs2.Close()

        End If

        ' Closes the connection opened by NumeroClienti or by the check above.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strErrorFile As String = Application.StartupPath & "\Error.log"
            Dim errorBuilder(17) As String
            errorBuilder(0) = Date.Now.Day.ToString
            errorBuilder(1) = "/"
            errorBuilder(2) = Date.Now.Month.ToString
            errorBuilder(3) = "/"
            errorBuilder(4) = Date.Now.Year.ToString
            errorBuilder(5) = " Ora:"
            errorBuilder(6) = Date.Now.Hour
            errorBuilder(7) = ":"
            errorBuilder(8) = Date.Now.Minute
            errorBuilder(9) = " - Error Number: "
            errorBuilder(10) = Err.Number
            errorBuilder(11) = " Line:"
            errorBuilder(12) = Err.Erl
            errorBuilder(13) = " in Form "
            errorBuilder(14) = Me.Name.ToString
            errorBuilder(15) = " - Descrizione Tecnica: "
            errorBuilder(16) = Err.Description
            errorBuilder(17) = vbCrLf
            Dim errorString As String = String.Concat(errorBuilder)
            System.IO.File.AppendAllText(strErrorFile, errorString)
        Else

        End If

    End Sub

End Class
