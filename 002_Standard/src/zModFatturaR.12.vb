Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox


    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If any step below raises an error, the remaining steps are skipped. The text boxes keep
        ' their designer values and controllomoduloPLUS does not run.
        On Error GoTo gestioneerrori
        Dim ciclo As Integer

        ' One row per tax rate, filled in the order IVA1 to IVA4. Amounts use a comma as the
        ' decimal separator, the same as the totals boxes below.
        Me.DataGridView2.Rows.Add(4)
        For ciclo = 0 To 3
            Me.DataGridView2.Rows(ciclo).Cells(0).Value = "0,00"
            Select Case ciclo
                Case 0
                    Me.DataGridView2.Rows(ciclo).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    Me.DataGridView2.Rows(ciclo).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    Me.DataGridView2.Rows(ciclo).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    Me.DataGridView2.Rows(ciclo).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            Me.DataGridView2.Rows(ciclo).Cells(2).Value = "0,00"
            Me.DataGridView2.Rows(ciclo).Cells(3).Value = "0,00"
        Next
        Me.DataGridView3.Rows.Add(1)
        Me.DataGridView3.Rows(0).Cells(0).Value = "0,00"
        Me.DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' Each rate text must convert with CInt. Non-numeric text raises an error and jumps to
        ' gestioneerrori before numbering, years and totals are set.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombonumerazione()
        riempicombofatture()
        Me.TextBox12.Text = "0,00"
        Me.TextBox14.Text = "0,00"
        Me.TextBox10.Text = "1"
        Me.TextBox15.Text = "0,00"
        Me.TextBox16.Text = "0,00"
        Me.TextBox17.Text = "0,00"
        ' This runs last so the title and field limits it sets are not overwritten by the fill
        ' steps.
        controllomoduloPLUS()
        Exit Sub
gestioneerrori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Date and time parts are not zero-padded, so 9:05 is logged as "Ora:9:5".
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    Private Sub riempicombonumerazione()
        Me.ComboBox10.Items.Clear()
        ' The first entry is a single space, selected by default, ahead of the series letters A to
        ' D.
        Me.ComboBox10.Items.Add(" ")
        Me.ComboBox10.Items.Add("A")
        Me.ComboBox10.Items.Add("B")
        Me.ComboBox10.Items.Add("C")
        Me.ComboBox10.Items.Add("D")
        Me.ComboBox10.SelectedIndex = 0
    End Sub
    Function NumeroClienti()
        Dim x As Integer = 0
        Dim objRead As MySqlDataReader
        Dim objCommand As MySqlCommand
        Dim sql As String

        ' Opened only if closed. Unlike the fill methods, this function leaves the connection open
        ' after reading.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sql = "SELECT Count(*) FROM Fornitori"
        objCommand = New MySqlCommand(sql, objConnection)
        objRead = objCommand.ExecuteReader
        objRead.Read()
        x = CInt(objRead(0))
        objRead.Close()
        Return x
    End Function
    Private Sub controllomoduloPLUS()
        ' Only "SI" and "NO" change the form. Any other value keeps the designer's MaxLength,
        ' visibility and title.
        If Principale.TextBox7.Text = "SI" Then
            ' The extended module allows 200 characters in TextBox11; the standard form allows 36.
            Me.TextBox11.MaxLength = 200
            Me.Label33.Visible = True
            Me.ComboBox10.Visible = True
            Me.Text = "Modifica Fattura Registrata Plus"

        End If
        If Principale.TextBox7.Text = "NO" Then
            Me.TextBox11.MaxLength = 36
            Me.Label33.Visible = False
            Me.ComboBox10.Visible = False
            Me.Text = "Modifica Fattura Registrata"

        End If
    End Sub

    Private Sub riempiartiva()
        Dim ultimacommessa As String
        Dim objCommand As MySqlCommand
        Dim objRead As MySqlDataReader
        Dim objcount1 As MySqlCommand
        Dim objread1 As MySqlDataReader
        Dim sql As String
        Dim NumArti As Integer

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The count is read first and its reader closed, because the connection can hold only one
        ' open reader at a time.
        sql = ("SELECT count(*) FROM ARTIVA ")
        objcount1 = New MySqlCommand(sql, objConnection)
        objread1 = objcount1.ExecuteReader
        objread1.Read()
        NumArti = CInt(objread1(0))
        objread1.Close()
        sql = ("SELECT ARTIVA FROM ARTIVA ")
        objCommand = New MySqlCommand(sql, objConnection)
        objRead = objCommand.ExecuteReader
        If NumArti > 0 Then
            ' Exactly NumArti rows are read, as many as the count query returned.
            For i = 0 To NumArti - 1
                objRead.Read()
                ultimacommessa = objRead(0).ToString
                ComboBox6.Items.Add(ultimacommessa)
            Next
            objRead.Close()
        End If
        ' Every fill method closes the connection on exit, so the next one reopens it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub riempicombofatture()
        riempianni()

    End Sub
    Private Sub riempianni()
        On Error GoTo gestioneerrori
        Dim objCommand As MySqlCommand
        Dim ultimcom As Integer
        Dim ncom As MySqlDataReader
        Dim objcount As New MySqlCommand
        Dim sql1 As String
        Dim objCommand1 As MySqlCommand
        Dim objRead1 As MySqlDataReader
        Dim i As Integer
        Dim numcomm As Integer
        Dim ultimcomm As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        objcount.Connection = objConnection
        ' Only years of invoices whose Numerazione is empty are counted and listed.
        sql1 = ("SELECT count(*) FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='') as T1")
        objcount = New MySqlCommand(sql1, objConnection)
        ncom = objcount.ExecuteReader
        ncom.Read()
        ultimcom = CInt(ncom(0))
        ncom.Close()
        Me.ComboBox1.Items.Clear()
        If ultimcom <> 0 Then
            sql1 = ("SELECT Anno FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='') as T1")
            objCommand1 = New MySqlCommand(sql1, objConnection)
            objRead1 = objCommand1.ExecuteReader
            ' One Read per counted year, so the list length matches the count query.
            For i = 0 To ultimcom - 1
                objRead1.Read()
                ultimcomm = objRead1(0)
                Me.ComboBox1.Items.Add(objRead1(0))

            Next
            objRead1.Close()
            ' Years are added as items but no item is selected. The text only prompts the user.
            Me.ComboBox1.Text = "Selezionare un Anno."
            Me.ComboBox1.Enabled = True
        Else
            ' With no matching invoices the combo is disabled, so no year can be chosen.
            Me.ComboBox1.Text = "Nessuna fattura registrata"
            Me.ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
gestioneerrori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    Private Sub riempicodici()
        On Error GoTo gestioneerrori
        Dim objCommand As MySqlCommand
        Dim ultimcod As MySqlDataReader
        Dim ultimoc As Integer
        Dim sql As String
        Dim objCommand1 As MySqlCommand
        Dim objRead1 As MySqlDataReader
        Dim i As Integer
        ' Cleared before loading, so repeated calls do not duplicate product codes.
        Me.ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        sql = ("SELECT count(*) FROM Materiale")
        objCommand = New MySqlCommand(sql, objConnection)
        ultimcod = objCommand.ExecuteReader
        ultimcod.Read()
        ultimoc = CInt(ultimcod(0))
        ultimcod.Close()
        If ultimoc > 0 Then
            sql = ("SELECT CodEsterno FROM Materiale")
            objCommand1 = New MySqlCommand(sql, objConnection)
            objRead1 = objCommand1.ExecuteReader

            For i = 0 To ultimoc - 1
                objRead1.Read()
                ComboBox5.Items.Add(objRead1(0))
            Next
            objRead1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' This runs only on the normal path after the connection is closed. An error raised
        ' earlier jumps to gestioneerrori instead.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
gestioneerrori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' The four rates are listed in the same order as the rows of DataGridView2.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
        Me.ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        ' CInt rounds a fractional rate to a whole number, using banker's rounding: "10,5" becomes
        ' 10. FIVA1 to FIVA4 therefore hold whole percentages only.
        FIVA1 = CInt(iva1)
        FIVA2 = CInt(iva2)
        FIVA3 = CInt(iva3)
        FIVA4 = CInt(iva4)

    End Sub

End Class
