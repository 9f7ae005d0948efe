' Handles the order form's reset, article lookup and save actions. Saving runs emettifattura first
' and only continues when it returns True: it then prints, clears the form, refills the customer
' list and calls numerofattura, in that order. The database handlers share objConnection. They
' open it when it is closed and close it before a normal exit. On error they show a message and
' append a line to Error.log in the application's startup folder.
Imports MySql.Data.MySqlClient

Partial Public Class zInsOrdinazione
  Inherits System.Windows.Forms.Form

#Region "DICHIARAZIONE VARIABILI PUBBLICHE"

#End Region

#Region "PULSANTI"

  Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
    If MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
      Call numerofattura()
      Call cancellatutto()
    End If
  End Sub

  Private Sub cancellatutto()
    DataGridView1.Rows.Clear()
    ' DataGridView2 must already hold at least four rows, or indexing row 3 raises an error.
    For x As Integer = 0 To 3
      ' The zeroes are written as text with a comma decimal separator. Column 1 of each row is
      ' left as it was.
      DataGridView2.Rows(x).Cells(0).Value = "0,00"
      DataGridView2.Rows(x).Cells(2).Value = "0,00"
      DataGridView2.Rows(x).Cells(3).Value = "0,00"
    Next
    DataGridView3.Rows(0).Cells(0).Value = "0,00"
    DataGridView3.Rows(0).Cells(1).Value = "0,00"
    ' Clearing the customer fields is part of the full reset, so after a save no customer data
    ' carries over to the next order.
    Call cancelladaticliente()
    Button10.Visible = False
  End Sub

  Private Sub cancelladaticliente()
    TextBox20.Text = ""
    TextBox19.Text = ""
    TextBox21.Text = ""
    TextBox3.Text = ""
    TextBox22.Text = ""
    TextBox4.Text = ""
    TextBox5.Text = ""
    TextBox18.Text = ""
    TextBox8.Text = ""
    TextBox9.Text = ""
  End Sub

#End Region


#Region "COMBOBOX"

  Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
    ' Marking every key press as handled blocks typing, so ComboBox4 can only change by picking an
    ' item from its list.
    e.Handled = True
  End Sub

  Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
    ' Button6 is re-evaluated on each selection and is enabled only if Button3 and Button5 are
    ' both enabled at that moment.
    If Button3.Enabled = True And Button5.Enabled = True Then
      Button6.Enabled = True
    Else
      Button6.Enabled = False
    End If
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    PrintDialog1 = New PrintDialog
    PrintDialog1.ShowDialog()
  End Sub

  Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

    On Error GoTo Err_
    If objConnection.State = ConnectionState.Closed Then
      objConnection.Open()
    End If
    Dim querySearch As String
    Dim cmdSearch As MySqlCommand
    Dim drSearch As MySqlDataReader
    Dim y As String

    y = ComboBox5.Text

    querySearch = "SELECT * FROM Materiale WHERE CodInterno=@codInterno"
    cmdSearch = New MySqlCommand(querySearch, objConnection)
    ' The combo text is bound as a parameter rather than concatenated into the SQL.
    cmdSearch.Parameters.AddWithValue("@codInterno", y)
    drSearch = cmdSearch.ExecuteReader()
    ' The result of Read is not checked. If no row matches, reading a column raises an error and
    ' control jumps to Err_.
    drSearch.Read()
    ' Columns are taken by position from SELECT *, so this depends on the column order of the
    ' Materiale table.
    TextBox11.Text = drSearch(1).ToString()
    TextBox12.Text = drSearch(4).ToString()
    drSearch.Close()
    If objConnection.State = ConnectionState.Open Then
      objConnection.Close()
    End If
    Exit Sub
' An error on any line above skips the closing steps, so the connection is closed here.
Err_:
    If Err.Number <> 0 Then
      If objConnection.State = ConnectionState.Open Then objConnection.Close()
      MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
      Dim logPath As String = System.Windows.Forms.Application.StartupPath + "\Error.log"
      System.IO.File.AppendAllText(logPath, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Erl().ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
    Else
      Exit Sub
    End If
  End Sub

#End Region

#Region "FUNZIONI RAPIDE"

  Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
    ' When emettifattura returns False, the handler stops, so the grids and customer fields keep
    ' their contents.
    If Not emettifattura() Then Exit Sub
    MsgBox("Ordinazione salvata")
    Call richiedistampa()
    Call cancellatutto()
    Call riempicomboclienti()
    Call numerofattura()
  End Sub

  Private Sub controlloDS()
    On Error GoTo Err_
    Dim o As MySqlCommand
    Dim myData As MySqlDataReader
    Dim rowcount As Object
    Dim query As String
    Dim cmd As New MySqlCommand
    If objConnection.State = ConnectionState.Closed Then
      objConnection.Open()
    End If
    cmd.Connection = objConnection
    query = "SELECT count(*) FROM DatiOrdinazione"
    o = New MySqlCommand(query, objConnection)
    myData = o.ExecuteReader()
    myData.Read()
    rowcount = myData(0)
    myData.Close()
    ' If DatiOrdinazione is empty, the form closes whichever answer is given. Yes first opens
    ' DatiFatt as an MDI child of Principale.
    If rowcount = 0 Then
      If MsgBox("ATTENZIONE!!!" & vbCr & "Prima di poter effettuare Ordinazioni è necessario" & vbCr & "inserire i Dati Socetari per l'intestazione" & vbCr & vbCr & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        DatiFatt.MdiParent = Principale
        DatiFatt.Show()
        Me.Close()
      Else
        Me.Close()
      End If
    End If
    ' Execution continues after Me.Close, so the connection is still closed here.
    If objConnection.State = ConnectionState.Open Then
      objConnection.Close()
    End If
    Exit Sub
Err_:
    If Err.Number <> 0 Then
      MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
      Dim logPath As String = System.Windows.Forms.Application.StartupPath + "\Error.log"
      System.IO.File.AppendAllText(logPath, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Erl().ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
    Else
      Exit Sub
    End If
  End Sub

#End Region

End Class
