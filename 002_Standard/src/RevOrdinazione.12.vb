' Prepares this form for reviewing orders. On load it seeds two grids with zero amounts and with
' the four rates from Principale.IVA1 to IVA4, then fills the combo boxes from the Fornitori,
' Materiale, ARTIVA and Ordinazioni tables. Each of the database fill routines shown here opens
' the shared objConnection if it is closed, runs a count query, reads exactly that many rows from
' a second query and then closes the connection. Because each routine leaves the connection
' closed, they can run one after another. Fornitori IDs are stored in CLIENTE at the same index as
' their text in ComboBox8, so a selected index can be mapped back to an ID.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the grid rows first and then calls the fill routines in a fixed order. riempiiva and
    ''' riempiartiva have no error handler of their own, so any failure in them lands in this
    ''' method's handler.
    ''' </summary>
    Private Sub InsFattura_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any runtime error jumps to error_handler, which sits inside the Else branch below. That
        ' branch is reached only this way and is never reached by normal flow.
        On Error GoTo error_handler
        Me.DataGridView2.Rows.Add(4)
        Dim x As Integer
        For x = 0 To 3
            ' Amounts are written as text with a comma decimal separator, the same "0,00" form
            ' used for the text boxes below.
            Me.DataGridView2.Rows(x).Cells(0).Value = "0,00"
            Select Case x
                Case 0
                    ' Row x of DataGridView2 matches rate x, in the same order that riempiiva
                    ' later adds the rates to ComboBox3.
                    Me.DataGridView2.Rows(x).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    Me.DataGridView2.Rows(x).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    Me.DataGridView2.Rows(x).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    Me.DataGridView2.Rows(x).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            Me.DataGridView2.Rows(x).Cells(2).Value = "0,00"
            Me.DataGridView2.Rows(x).Cells(3).Value = "0,00"
        Next
        ' DataGridView3 gets a single row holding two zero amounts.
        Me.DataGridView3.Rows.Add(1)
        Me.DataGridView3.Rows(0).Cells(0).Value = "0,00"
        Me.DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()

        Me.TextBox12.Text = "0,00"
        Me.TextBox14.Text = "0,00"
        ' TextBox10 starts at 1 rather than at a zero amount.
        Me.TextBox10.Text = "1"
        Me.TextBox15.Text = "0,00"
        Me.TextBox16.Text = "0,00"
        Me.TextBox17.Text = "0,00"
        ' On the normal path Err.Number is 0, so the empty Then branch runs and the handler code
        ' is skipped.
        If Err.Number = 0 Then

        Else
error_handler:
            If Err.Number = 0 Then
            Else
                ' The connection is closed here because a fill routine may have failed after
                ' opening it.
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' Appends one line to Error.log in the startup folder. The day, month, hour and
                ' minute are not zero-padded, so minute 7 is written as 7.
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the Fornitori row count. With no declared return type, the Integer comes back as
    ''' Object.
    ''' </summary>
    Function NumeroClienti()
        Dim dbCmd As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim numeroc As Integer = 0
        ' This function opens the connection when needed but never closes it, so the caller gets
        ' it back open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As Object

        sql = "SELECT Count(*) FROM Fornitori"
        dbCmd = New OleDbCommand(sql, objConnection)
        myReader = (dbCmd.ExecuteReader())

        myReader.Read()
        numeroc = myReader(0)
        myReader.Close()
        Return numeroc
    End Function
    ''' <summary>
    ''' Fills ComboBox6 with every ARTIVA value. There is no local error handler, so a failure here
    ''' goes to the caller's handler, which closes the connection.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim dbCmd As OleDbCommand
        Dim dbCmd1 As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim myReader1 As OleDbDataReader
        Dim nomeIVA As String
        Dim nummrec As Integer
        Dim sql As Object
        sql = "SELECT count(*) FROM ARTIVA "

        dbCmd1 = New OleDbCommand(sql, objConnection)
        myReader1 = (dbCmd1.ExecuteReader())
        myReader1.Read()


        ' The count decides how many times the second reader is advanced, and the return value of
        ' Read is never checked.
        nummrec = myReader1(0)
        myReader1.Close()
        sql = "SELECT ARTIVA FROM ARTIVA "
        dbCmd = New OleDbCommand(sql, objConnection)
        myReader = (dbCmd.ExecuteReader())
        ' When the count is zero, the second reader is still opened and closed but no item is
        ' added.
        If nummrec > 0 Then
            Dim intT As Integer
            For intT = 0 To (nummrec - 1)

                myReader.Read()
                nomeIVA = myReader(0).ToString
                ' Items are appended to whatever ComboBox6 already holds, because the list is not
                ' cleared first.
                Me.ComboBox6.Items.Add(nomeIVA)
            Next
        End If
        myReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Delegates entirely to riempianni, which fills ComboBox1 with years.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub

    Private Sub riempianni()
        On Error GoTo errorhandler
        Dim dbCmd As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim dbCmd3 As OleDbCommand
        Dim myReader3 As OleDbDataReader
        Dim dbCmd2 As New OleDbCommand
        Dim sql As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        dbCmd2.Connection = objConnection
        Dim nfat As Integer
        Dim simob As Object
        ' Distinct years are counted through a derived table, and the same derived table is read
        ' again below. For example, orders dated in two different years give nfat = 2.
        sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Ordinazioni)"
        dbCmd = New OleDbCommand(sql, objConnection)
        myReader = (dbCmd.ExecuteReader())
        myReader.Read()
        nfat = (myReader(0))
        myReader.Close()
        Dim znfat As Integer
        ' The list is cleared before filling, so calling this again does not duplicate the years.
        ComboBox1.Items.Clear()
        If nfat <> 0 Then

            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Ordinazioni)"
            dbCmd3 = New OleDbCommand(sql, objConnection)
            myReader3 = (dbCmd3.ExecuteReader())

            For znfat = 0 To nfat - 1
                myReader3.Read()

                simob = myReader3(0)
                ComboBox1.Items.Add(simob)

            Next
            myReader3.Close()
            ' The prompt text only shows in the box. It is not one of the items, so no year is
            ' selected until the user picks one.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ' With no orders at all, the box is disabled and shows a message instead of a list.
            ComboBox1.Text = "Nessuna ordinazione emessa"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number = 0 Then
        Else
errorhandler:
            If Err.Number = 0 Then
            Else
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            End If
        End If
    End Sub

    Private Sub riempicodici()
        On Error GoTo errorhandler
        Dim dbCmd As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim dbCmd3 As OleDbCommand
        Dim myReader3 As OleDbDataReader
        Dim ncod As Integer
        Dim sql As String
        Dim zncod As Integer
        Dim sim As Object
        ' ComboBox5 is cleared first, then filled with one CodInterno value per Materiale row, in
        ' the order the query returns them.
        Me.ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sql = "SELECT count(*) FROM Materiale"
        dbCmd = New OleDbCommand(sql, objConnection)
        myReader = (dbCmd.ExecuteReader())
        myReader.Read()
        ncod = (myReader(0))
        myReader.Close()
        If ncod > 0 Then


            sql = "SELECT CodInterno FROM Materiale"
            dbCmd3 = New OleDbCommand(sql, objConnection)
            myReader3 = (dbCmd3.ExecuteReader())
            For zncod = 0 To ncod - 1
                myReader3.Read()


                sim = myReader3(0)
                Me.ComboBox5.Items.Add(sim)

            Next
            myReader3.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number = 0 Then
        Else
errorhandler:
            If Err.Number = 0 Then
            Else
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the four rates as ComboBox3 items and keeps integer copies in FIVA1 to FIVA4. This
    ''' routine does not touch the database.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
        Me.ComboBox3.Items.Clear()
        Me.ComboBox3.Items.Add(iva1)
        Me.ComboBox3.Items.Add(iva2)
        Me.ComboBox3.Items.Add(iva3)
        Me.ComboBox3.Items.Add(iva4)
        ' CInt converts the rate text. Text that is not numeric throws, and a fractional rate is
        ' rounded to a whole number.
        FIVA1 = CInt(iva1)
        FIVA2 = CInt(iva2)

        FIVA3 = CInt(iva3)
        FIVA4 = CInt(iva4)

    End Sub
    ''' <summary>
    ''' Fills ComboBox8 with one display name per Fornitori row and records each row's ID in CLIENTE
    ''' at the same index.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errorhandler
        Dim dbCmd As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim dbCmd3 As OleDbCommand
        Dim myReader3 As OleDbDataReader
        Dim ncom As Integer
        Dim sql As String
        Dim zncom As Integer
        Dim sim As String
        ' The list is cleared first, so combo index zncom and CLIENTE(zncom) always refer to the
        ' same row.
        Me.ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sql = "SELECT count(*) FROM Fornitori"
        dbCmd = New OleDbCommand(sql, objConnection)
        myReader = (dbCmd.ExecuteReader())
        myReader.Read()
        ncom = (myReader(0))
        myReader.Close()
        If ncom > 0 Then


            ' Sorting here fixes the display order, and CLIENTE follows that same order because
            ' both are filled in one pass.
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            dbCmd3 = New OleDbCommand(sql, objConnection)
            myReader3 = (dbCmd3.ExecuteReader())

            For zncom = 0 To ncom - 1
                myReader3.Read()

                ' With both RagioneSociale and Cognome present the name shows as "Alfa (Beta
                ' Gamma)". With only Cognome present it shows as "Beta Gamma". Otherwise only
                ' RagioneSociale is shown, which is an empty item when both are blank.
                If myReader3(1).ToString() <> "" And myReader3(2).ToString() <> "" Then
                    sim = myReader3(1).ToString() & " (" & myReader3(2).ToString & " " & myReader3(3).ToString & ")"
                    Me.ComboBox8.Items.Add(sim)
                ElseIf myReader3(1).ToString() = "" And myReader3(2).ToString <> "" Then
                    sim = myReader3(2).ToString & " " & myReader3(3).ToString
                    Me.ComboBox8.Items.Add(sim)
                Else
                    sim = myReader3(1).ToString()
                    Me.ComboBox8.Items.Add(sim)
                End If
                ' Only entries from index 0 to ncom - 1 of CLIENTE are written here. Entries
                ' beyond that keep whatever they held before.
                CLIENTE(zncom) = myReader3(0)

            Next
            myReader3.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number = 0 Then
        Else
errorhandler:
            If Err.Number = 0 Then
            Else
                ' Unlike the other handlers, this one also closes any reader left open before it
                ' closes the connection.
                If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
                If myReader3 IsNot Nothing AndAlso Not myReader3.IsClosed Then myReader3.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            End If
        End If
    End Sub

End Class
