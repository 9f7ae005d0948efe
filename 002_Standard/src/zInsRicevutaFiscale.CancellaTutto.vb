' Fiscal receipt entry form logic that clears the receipt, shows or hides VAT controls based on
' the item grid, fills the description fields from a lookup by internal code, issues the receipt
' and checks that company header data exists. The database handlers share the form-level
' objConnection: each opens it only if it is closed and closes it again on success or in its error
' handler. Issuing sets Immediata, then calls emettifattura; only if that returns True do the
' print request, full clear and refresh calls run, in that order.
Imports MySql.Data.MySqlClient

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button6_Click sets this to 1 before emettifattura runs.
    ''' </summary>
    Private Immediata As Integer

    Private Sub controlloartiva()
        ' Start index for the scan below; the loop always begins at the first row.
        Dim ass As Integer = 0
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For i As Integer = ass To DataGridView1.RowCount - 1
            ' The loop stops at the first row whose seventh cell is "0", so ARTIVA = 1 if any row
            ' has it; only when no row has it does the last row leave ARTIVA = 0. With an empty
            ' grid ARTIVA is 0 and the controls are hidden, set before the loop.
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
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
        ' A full clear happens only if the user answers Yes.
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellatutto()
        End If
    End Sub

    Private Sub cancellatutto()
        Dim ass As Integer
        DataGridView1.Rows.Clear()
        ' DataGridView2 must already hold at least four rows; in each of rows 0 to 3, columns 0, 2
        ' and 3 are reset to the zero string.
        For ass = 0 To 3
            DataGridView2.Rows(ass).Cells(0).Value = "0,00"
            DataGridView2.Rows(ass).Cells(2).Value = "0,00"
            DataGridView2.Rows(ass).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' The customer fields are cleared along with the lines and totals, so a full clear leaves
        ' no customer data from the previous receipt.
        cancelladaticliente()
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

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key as handled blocks typed text, so ComboBox4 can change only by picking
        ' an item from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only when Button3 and Button5 are both enabled at the moment the
        ' selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces any earlier PrintDialog1, so each click starts from default
        ' settings.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo gestisci_errore
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim idstring As String = ComboBox5.Text
        Dim objCommand As New MySqlCommand("SELECT * FROM Materiale WHERE CodInterno=@codinterno", objConnection)
        objCommand.Parameters.AddWithValue("@codinterno", idstring)
        Dim objReader As MySqlDataReader = objCommand.ExecuteReader
        ' The return value of Read is not checked; if no row matches the code, reading the columns
        ' below raises an error that goes to gestisci_errore.
        objReader.Read()


        TextBox11.Text = objReader(1).ToString
        TextBox12.Text = objReader(3).ToString

        objReader.Close()

        ' On success, execution falls through to the label below with Err.Number at 0, so the
        ' error branch is skipped.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

gestisci_errore:
        If Err.Number <> 0 Then
            ' The reader may be Nothing if the error happened before ExecuteReader returned, so it
            ' is closed only when it exists and is still open.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The user sees the error number, and a line with the date, time, error number, Erl
            ' value and description is appended to Error.log in the startup folder.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                                "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Con il comando seguente scrive un file di testo sulla root del programma con evidenziato le anomalie riscontare su detto
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        Else
        End If
    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Immediata = 1
        ' And binds tighter than Or, so the customer test passes when TextBox20 is filled, or when
        ' TextBox19 and TextBox21 are both filled; the grid must also have rows and ComboBox4 must
        ' have text.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            ' If emission fails, the form keeps its rows and customer data and nothing below runs.
            If Not emettifattura() Then Exit Sub
            MsgBox("Rivevuta Fiscale emessa")
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere la Rivevuta Fiscale!!!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub controlloDS()
        On Error GoTo gestisci_errore
        Dim objCmd1 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmd1.Connection = objConnection
        Dim StrSQLControlloDS = "SELECT count(*) FROM DatiFatture"
        Dim objCommand15 As New MySqlCommand(StrSQLControlloDS, objConnection)
        Dim objReader15 As MySqlDataReader = objCommand15.ExecuteReader
        objReader15.Read()

        ' Declared without a type, so it holds the count as Object and the comparison with 0 is
        ' resolved at run time.
        Dim NumeroControlloDS
        NumeroControlloDS = objReader15.Item(0)
        objReader15.Close()

        ' With no rows in DatiFatture the form always closes; answering Yes first opens DatiFatt
        ' as an MDI child of Principale.
        If NumeroControlloDS = 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCr & "Prima di poter Emettere Ricevute Fiscali è necessario" & vbCr & "inserire i Dati Socetari per l'intestazione" & vbCr & vbCr & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If

        ' This still runs after Me.Close(), so the connection is released even when the form has
        ' been closed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

gestisci_errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                                "Contattare il Fornitore del Software per segnalare l'errore.")


            ' Con il comando seguente scrive un file di testo sulla root del programma con evidenziato le anomalie riscontare su detto
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        Else
        End If
    End Sub

End Class
