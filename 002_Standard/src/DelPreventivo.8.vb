Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    Private Sub InsFattura_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        'Carica combobox con i codici articolo

        DataGridView2.Rows.Add(4)

        ' Each of the four rows pairs a zero amount with one tax rate, in the order IVA1 to IVA4.
        ' Row 0 takes IVA1 and row 3 takes IVA4. Keep this order in step with the arguments passed
        ' to riempiiva below.
        For i = 0 To 3
            ' Zero amounts are written with a comma as the decimal separator, as the Italian shop
            ' format expects, so "0,00" rather than "0.00".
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

        ' The summary grid has a single row whose two amounts also start at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' Each fill routine opens the shared connection if it is closed. riempiartiva and
        ' riempianni close it again when they finish, so the order of these calls does not depend
        ' on the connection state.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()

        ' The totals fields start at zero in the same "0,00" format, and TextBox10 starts at 1.
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Returns the number of rows in Anagrafica. The function has no declared type, so the count
    ''' comes back as Object.
    ''' </summary>
    Function NumeroClienti()
        Dim conta As Integer
        Dim strsql1 As Object
        Dim myTotCmd1 As OleDbCommand
        Dim MyselTotReader1 As OleDbDataReader
        conta = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strsql1 = "SELECT Count(*) FROM Anagrafica"

        myTotCmd1 = New OleDbCommand(strsql1, objConnection)
        MyselTotReader1 = myTotCmd1.ExecuteReader()

        MyselTotReader1.Read()
        conta = MyselTotReader1.Item(0)
        MyselTotReader1.Close()
        Return conta
    End Function

    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myCmd As OleDbCommand
        Dim mySelReader As OleDbDataReader
        Dim strsql As Object, arti As String
        Dim mytotCmd As OleDbCommand
        Dim myselTotReader As OleDbDataReader
        Dim num As Integer
        ' The row count is read first so the loop below reads exactly that many rows from the
        ' second query. For example, 3 rows in ARTIVA means 3 reads.
        strsql = "SELECT count(*) FROM ARTIVA "


        mytotCmd = New OleDbCommand(strsql, objConnection)
        myselTotReader = mytotCmd.ExecuteReader


        myselTotReader.Read()
        num = myselTotReader.Item(0)
        myselTotReader.Close()
        strsql = "SELECT ARTIVA FROM ARTIVA "


        myCmd = New OleDbCommand(strsql, objConnection)
        mySelReader = myCmd.ExecuteReader

        ' When ARTIVA is empty, nothing is added to ComboBox6.
        If (num > 0) Then
            For i = 0 To num - 1
                mySelReader.Read()
                arti = mySelReader.Item(0).ToString()
                ComboBox6.Items.Add(arti)
            Next
            mySelReader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub riempicombofatture()

        riempianni()

    End Sub

    Private Sub riempianni()
        ' Any error jumps to erroreint, which shows a message, logs the error and clears it.
        On Error GoTo erroreint
        Dim mytotCmd, myCmdat As OleDbCommand
        Dim myselTotReader, mySelReaderat As OleDbDataReader
        Dim strsql1 As String
        Dim num1, i As Integer

        myCmdat = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCmdat.Connection = objConnection

        ' Counts the distinct years of quotes so the loop below reads that many years.
        strsql1 = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi)"
        mytotCmd = New OleDbCommand(strsql1, objConnection)
        myselTotReader = mytotCmd.ExecuteReader


        myselTotReader.Read()
        num1 = myselTotReader.Item(0)
        myselTotReader.Close()
        ' The list is cleared first so calling this again does not duplicate the years.
        ComboBox1.Items.Clear()
        If num1 <> 0 Then

            strsql1 = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi)"

            myCmdat = New OleDbCommand(strsql1, objConnection)
            mySelReaderat = myCmdat.ExecuteReader
            For i = 0 To num1 - 1
                mySelReaderat.Read()

                ComboBox1.Items.Add(mySelReaderat.Item(0))

            Next
            mySelReaderat.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else
            ComboBox1.Text = "Nessun preventivo emesso"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & (Me.Name.ToString) & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each entry is appended to Error.log in the program folder. The date is written as
            ' day/month/year, so an error on 5 March 2024 at 9:07 is logged as "5/3/2024 Ora:9:7".
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
erroreint:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & (Me.Name.ToString) & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If
    End Sub
End Class
