' Manages the quote-entry form: clearing rows, totals and customer fields, filling material
' details from an internal code, issuing the quote, and checking that company header data exists.
' Each database method opens the shared objConnection only if it is closed, and closes it before
' leaving, on both success and error. Issuing runs a fixed sequence: emettifattura, then printing,
' clearing, client combo refill and renumbering.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After confirmation, numerofattura runs before the form is wiped.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            numerofattura()
            cancellatutto()

        End If
    End Sub
    ''' <summary>
    ''' Resets the first four rows of DataGridView2 (columns 0, 2 and 3) and the first row of
    ''' DataGridView3 to "0,00", so those grids must already hold at least that many rows or an
    ''' index error is raised.
    ''' </summary>
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Empties the ten customer text boxes.
    ''' </summary>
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
    ''' <summary>
    ''' Marking every key as handled discards typed characters, so ComboBox4 changes only by picking
    ''' a list item.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 becomes enabled only when Button3 and Button5 are both enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces the PrintDialog1 field on every click.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub


    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Any runtime error jumps to MyErrorHandler; on success, execution also falls through to
        ' that label, where Err.Number is 0 and the Else branch exits.
        On Error GoTo MyErrorHandler


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As OleDbCommand
        'Leggo i dati dalla tabella in modo schifoso ma funzionante
        Dim stringasql As String
        Dim bstr As String
        bstr = ComboBox5.Text
        Dim readerStaff As OleDbDataReader

        ' OleDb binds the ? placeholder by position, so the parameter name added below is only a
        ' label.
        stringasql = "SELECT * FROM Materiale WHERE CodInterno=?"

        comando = New OleDbCommand(stringasql, objConnection)
        comando.Parameters.AddWithValue("@CodInterno", bstr)

        readerStaff = comando.ExecuteReader
        ' If no row matches, reading a column on the next line raises an error and control goes to
        ' the handler.
        readerStaff.Read()

        ' Columns are read by ordinal from SELECT *, so this depends on the column order of
        ' Materiale.
        TextBox11.Text = readerStaff(1).ToString
        TextBox12.Text = readerStaff(3).ToString

        readerStaff.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
MyErrorHandler:
        If Err.Number <> Nothing Then
            ' The reader may never have been opened if the error happened earlier, hence the
            ' Nothing check.
            If readerStaff IsNot Nothing AndAlso Not readerStaff.IsClosed Then readerStaff.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error, with hour and minute unpadded, for example "Ora:9:5" for
            ' 09:05.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
            Exit Sub
        Else

            Exit Sub
        End If

    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' If emettifattura returns False, nothing else runs and the form keeps its data.
        If Not emettifattura() Then Exit Sub
        MsgBox("Preventivo emesso")
        richiedistampa()
        cancellatutto()
        riempicomboclienti()
        numerofattura()
    End Sub

    Private Sub controlloDS()
        On Error GoTo MyErrorHandler
        Dim cmd As New OleDbCommand
        Dim stringasql As String
        Dim rowcount As Object
        Dim comando As OleDbCommand
        Dim readerStaff As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open() ' apertura database
        End If
        cmd.Connection = objConnection

        ' Only the row count matters; zero means no header data has been saved yet.
        stringasql = "SELECT count(*) FROM Datipreventivi"

        comando = New OleDbCommand(stringasql, objConnection)

        readerStaff = comando.ExecuteReader
        readerStaff.Read()
        rowcount = readerStaff.Item(0)
        readerStaff.Close()
        ' rowcount is an Object, so this comparison with 0 is resolved at run time.
        If rowcount = 0 Then
            If MsgBox("ATTENZIONE!!!" + Chr(13) + "Prima di poter Emettere il preventivo è necessario" + Chr(13) + "inserire i Dati Socetari per l'intestazione" + Chr(13) + Chr(13) + "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Either answer closes this form; Yes first opens DatiFatt as an MDI child of
                ' Principale.
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If
        ' Runs after Me.Close too, so the connection is released even when the form is closing.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
MyErrorHandler:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub


End Class
