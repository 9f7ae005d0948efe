' Builds an invoice on screen: picking a material code fills description and price from the
' Materiale table, inserisciriga turns the entry fields into a new row of DataGridView1, and
' aggiornatotali adds that last row into the per-rate totals in DataGridView2 and the grand totals
' in DataGridView3. aggiornatotali reads only the last detail row and the current ComboBox3 rate,
' so it has to run after inserisciriga and before the rate changes. The shared flag ARTIVA records
' that an exempt row exists. cancellafattura resets everything. Errors are shown and appended to
' Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports system.IO
Imports System.Object
Imports System.Drawing.Printing

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps the rate in ComboBox3 to a DataGridView2 row: Esente to 0, 4 to 1, 10 to 2, 20 to 3.
    ''' Any other text leaves a at 0, so the amounts land in the exempt row. The "* 1" turns the
    ''' late-bound cell values into numbers, so "+" adds rather than joins strings. Strings such as
    ''' "0,00" are parsed with the current culture.
    ''' </summary>
    Private Sub aggiornatotali()
        ' Label 10 is also reached when the code ends normally; Err.Number is then 0 and nothing
        ' is logged.
        On Error GoTo 10
        Dim IVA As Integer
        Dim a = 0
        Select Case ComboBox3.Text
            Case "Esente"
                a = 0
                IVA = 0
            Case "4"
                a = 1
                IVA = 4
            Case "10"
                a = 2
                IVA = 10
            Case "20"
                a = 3
                IVA = 20
        End Select
        'TOT MERCE
        DataGridView2.Rows(a).Cells(0).Value = (DataGridView2.Rows(a).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        'TOT NETTO
        DataGridView2.Rows(a).Cells(2).Value = DataGridView2.Rows(a).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        'TOT IVA
        DataGridView2.Rows(a).Cells(3).Value = (DataGridView2.Rows(a).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' The grand totals use cell 7 for the goods total and cell 8 for the VAT total, so they
        ' add the same amounts as the rate row's cells 2 and 3.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1) 'TOT Netto Merce
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1) 'TOT IVA
10:     If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogError As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(LogError, ErrMsg)
        End If
    End Sub
    ''' <summary>
    ''' Copies the entry fields into a new last row of DataGridView1 and computes the row's amounts.
    ''' Every later step addresses that row as Rows.Count - 1.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errore
        Dim Importomerce As Double
        Dim CalcoloPrezzoTotale As Double

        DataGridView1.Rows.Add(1) 'Inserisce riga a "Dettaglio Fattura"
        Dim DecProv As String()
        Dim DecOK As Object
        ' Splitting on the comma gives two parts only when the price already has exactly one
        ' comma; otherwise ",00" is appended. For example, "12" becomes "12,00", while "12,5" is
        ' kept as it is.
        DecProv = Split(TextBox12.Text, ",")
        If (UBound(DecProv, 1) = 1) Then
            DecOK = ""
        Else
            DecOK = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & DecOK
        'se aliquota IVA Esente allora imposta FATTURA diversa
        If ComboBox3.Text = "Esente" Then
            ' An exempt row stores rate 0 and sets ARTIVA, which controlloartiva later checks for.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        ' For any rate text other than these three or Esente, cell 6 is left empty.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        DecProv = Split(TextBox14.Text, ",")
        If (UBound(DecProv, 1) = 1) Then
            DecOK = ""
        Else
            DecOK = ",00"
        End If

        ' Empty or non-numeric TextBox14 fails here and jumps to the handler, which removes the
        ' row added above.
        Importomerce = 1 * TextBox14.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = Importomerce & DecOK
        ' Worked example: quantity 2 and price "10,00" give cell 5 = 20. TextBox14 = 5 stores
        ' "5,00" in cell 7, so CalcoloPrezzoTotale = 20 - 5 = 15. At rate 20, cell 8 = 15 + 3 =
        ' 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value) 'TOT Lordo
        CalcoloPrezzoTotale = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = CalcoloPrezzoTotale + (CalcoloPrezzoTotale * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogError As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(LogError, ErrMsg)
            ' Removes the last row so that a half-filled row does not remain in the grid.
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        End If
    End Sub
    ''' <summary>
    ''' Clears only the entry fields. The material code in ComboBox5 and the ARTIVA flag are kept.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
    ''' <summary>
    ''' Scans the rows and stops at the first one whose rate equals "0"; the late-bound comparison
    ''' also matches the Integer 0 stored for exempt rows. That row sets ARTIVA = 1 and shows the
    ''' exemption controls. Until such a row is found, each row resets ARTIVA to 0 and hides the
    ''' controls. With an empty grid the loop does not run and nothing changes.
    ''' </summary>
    Private Sub controlloartiva()
        Dim conta As Integer
        For conta = 0 To (DataGridView1.RowCount - 1)
            If DataGridView1.Rows(conta).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'Cancella tutte le righe della fattura
        Dim Ans As MsgBoxResult
        ' Asks for confirmation, because cancellafattura also clears the customer data.
        Ans = MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo)
        If Ans = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub
    Private Sub cancellafattura()
        'Cancella tutte le righe della fattura
        On Error GoTo errore
        'Azzera griglia "Dettaglio Fattura"
        DataGridView1.Rows.Clear()
        Dim conta As Integer
        ' Resets the four rate rows, 0 to 3, that aggiornatotali writes into.
        For conta = 0 To 3
            'Azzera totali IVA
            DataGridView2.Rows(conta).Cells(0).Value = "0,00"
            DataGridView2.Rows(conta).Cells(2).Value = "0,00"
            DataGridView2.Rows(conta).Cells(3).Value = "0,00"
        Next
        'Azzera totale fattura
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        'Azzera Dati Cliente
        cancelladaticliente()
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogError As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(LogError, ErrMsg)
        End If
    End Sub
    Private Sub cancelladaticliente()
        'Cancella Dati Cliente
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
    End Sub
    ''' <summary>
    ''' Discards every keystroke, so the value can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Creates a new dialog on each click and shows it modally.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo errore
        Dim strSQL As String
        Dim codinterno As String
        ' Opens the shared connection only if it is closed; it is closed again both on success and
        ' in the error handler.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        codinterno = ComboBox5.Text
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim command As New OleDbCommand(strSQL, objConnection)
        ' OleDb binds "?" placeholders by position, so the parameter name has no effect; the order
        ' in which parameters are added is what matters.
        command.Parameters.AddWithValue("@CodInterno", codinterno)
        Dim reader As OleDbDataReader = command.ExecuteReader()
        ' If no row matches, Read returns False and reading a field raises an error, which jumps
        ' to the handler.
        reader.Read()
        ' Obtain a String for each record field.
        TextBox11.Text = reader(1).ToString 'Descrizione Base
        TextBox12.Text = reader(5).ToString 'Prezzo al netto dell'iva
        reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogError As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(LogError, ErrMsg)
        End If
        ' reader is still Nothing if the error happened before ExecuteReader returned, hence the
        ' check before closing it.
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then
            reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs emettifattura and then reports that the invoice was modified.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Fattura modificata")
    End Sub
End Class
