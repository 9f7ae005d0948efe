' Loads the order-review form. It seeds two grids with zero placeholder rows, then fills the
' form's combo boxes from MySQL tables through the shared objConnection. Each shown filler that
' queries the database opens the connection only if it is closed. It runs a COUNT(*) query, then
' the matching SELECT, calling Read that many times, and closes the connection at the end, so the
' next filler reopens it. Load, riempianni and riempicodici catch failures with On Error handlers
' that close the connection, show a message and append a line to Error.log beside the executable.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    Private Sub zRevOrdinazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore_Handler
        ' Four rows, one per IVA field on Principale. Row r's second column shows that field's
        ' text with a percent sign, so a field reading 22 shows 22%, and the other columns start
        ' at the text 0,00.
        DataGridView2.Rows.Add(4)
        For r = 0 To 3
            DataGridView2.Rows(r).Cells(0).Value = "0,00"
            Select Case r
                Case 0
                    DataGridView2.Rows(r).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(r).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(r).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(r).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(r).Cells(2).Value = "0,00"
            DataGridView2.Rows(r).Cells(3).Value = "0,00"
        Next
        ' The one-row grid holds two values that start at 0,00, in the same comma-decimal text
        ' form used by the other grid and the text boxes.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' The fillers run in this order. riempiiva receives the four Principale IVA texts, and
        ' riempicombofatture fills the year list.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at 1, while the other amount fields start at 0,00.
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
' Normal completion also falls through to this label, so a nonzero Err.Number is what separates a
' failure from a clean run.
Errore_Handler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line is built from separate date and time parts with no zero padding, so a
            ' time of 9:07 is written as Ora:9:7. Err.Erl supplies the line field.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Returns the row count of Fornitori, read as the first column of the single row that Count(*)
    ''' yields. It opens the shared connection if it is closed and closes only the reader.
    ''' </summary>
    Function NumeroClienti()
        Dim NumeroCli As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query1 As Object = ("SELECT Count(*) FROM Fornitori")
        Dim cmd1 As New MySqlCommand(query1, objConnection)
        Dim myData1 As MySqlDataReader
        myData1 = cmd1.ExecuteReader
        myData1.Read()
        NumeroCli = myData1.Item(0)
        myData1.Close()
        Return (NumeroCli)
    End Function
    ''' <summary>
    ''' Adds every ARTIVA value to ComboBox6 without clearing it first, so the new values are
    ''' appended to any items already there.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Numero As Integer
        Dim artiva As String
        Dim query As Object = "SELECT count(*) FROM ARTIVA "
        Dim cmd As New MySqlCommand(query, objConnection)
        Dim dataread As MySqlDataReader
        dataread = cmd.ExecuteReader
        dataread.Read()
        Numero = dataread.Item(0)
        dataread.Close()
        query = "SELECT ARTIVA FROM ARTIVA "
        Dim cmd1 As New MySqlCommand(query, objConnection)
        Dim dataread1 As MySqlDataReader
        dataread1 = cmd1.ExecuteReader
        ' The count from the first query bounds the Read loop. With zero rows nothing is read and
        ' ComboBox6 is left unchanged.
        If Numero > 0 Then
            For r = 0 To Numero - 1
                dataread1.Read()
                artiva = dataread1.Item(0).ToString
                ComboBox6.Items.Add(artiva)
            Next
        End If
        dataread1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only delegates to riempianni, which fills the year list.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    Private Sub riempianni()
        On Error GoTo Errore_Handler
        Dim cmd2 As New MySqlCommand
        Dim NumeroOrd As Integer
        Dim dataread2 As MySqlDataReader
        Dim cmd3 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection
        ' Counts distinct Anno values through a derived table, so the loop below knows how many
        ' rows the second query returns.
        Dim query2 As Object = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Ordinazioni) as T1"
        cmd3 = New MySqlCommand(query2, objConnection)
        dataread2 = cmd3.ExecuteReader
        dataread2.Read()
        NumeroOrd = dataread2.Item(0)
        dataread2.Close()
        ' The list is cleared before filling, so a repeated call does not duplicate years.
        ComboBox1.Items.Clear()
        ' With no orders the combo shows a message and is disabled, so no year can be picked.
        ' Otherwise the years appear in the order MySQL returns them, since the query has no ORDER
        ' BY.
        If NumeroOrd <> 0 Then
            query2 = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Ordinazioni) as T1"
            Dim cmd4 As New MySqlCommand(query2, objConnection)
            Dim dataread4 As MySqlDataReader
            dataread4 = cmd4.ExecuteReader
            For r = 0 To NumeroOrd - 1
                dataread4.Read()
                ComboBox1.Items.Add(dataread4.Item(0))
            Next
            dataread4.Close()
            ' The prompt is set as text after the items are added, so no year is preselected.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna ordinazione emessa"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore_Handler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with every CodInterno from Materiale, clearing it first. Zero rows leave it
    ''' empty, and the second query is skipped.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Errore_Handler
        ComboBox5.Items.Clear()
        Dim NumeroOrd As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query As Object = "SELECT count(*) FROM Materiale"
        Dim cmd As New MySqlCommand(query, objConnection)
        Dim dataread As MySqlDataReader
        dataread = cmd.ExecuteReader
        dataread.Read()
        NumeroOrd = dataread.Item(0)
        dataread.Close()

        If NumeroOrd > 0 Then
            query = "SELECT CodInterno FROM Materiale"
            Dim cmd1 As New MySqlCommand(query, objConnection)
            Dim dataread1 As MySqlDataReader
            dataread1 = cmd1.ExecuteReader
            For r = 0 To NumeroOrd - 1
                dataread1.Read()
                ComboBox5.Items.Add(dataread1.Item(0))
            Next
            dataread1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore_Handler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox3 with the four given values in order and stores the same values in FIVA1 to
    ''' FIVA4. The list is cleared first, so exactly these four remain even on a repeated call.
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

End Class
