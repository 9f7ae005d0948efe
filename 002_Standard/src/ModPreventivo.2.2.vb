' Loads the form's combo boxes and customer fields from the OLE DB database and handles print
' preview, keystroke blocking and opening ModCliente. Each database loader opens the shared
' objConnection if it is closed. It runs a count(*) query, then reads exactly that many rows with
' a second reader, and closes the connection when it succeeds. riempicomboclienti fills ComboBox8
' and the CLIENTE array of IDs at matching indexes, and riempidaticlienti depends on that mapping,
' so it must run after the list is built and a customer is selected. Errors jump to a shared block
' that shows a message and appends a line to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists each distinct Anno found in Preventivi. The count query decides both the loop length
    ''' and whether the combo is usable: with zero years it shows a message and is disabled.
    ''' </summary>
    Private Sub riempianni()

        'caricamree la combobox1
        'che contiene gli anni dei preventivi

        On Error GoTo erroreUsed
        Dim comando As String
        Dim objcmd As OleDbCommand
        Dim objCommand As New OleDbCommand
        Dim objDataReader As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        comando = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi)"
        objcmd = New OleDbCommand(comando, objConnection)
        objDataReader = objcmd.ExecuteReader()
        objDataReader.Read()
        Dim n2 As Integer = objDataReader.Item(0)
        objDataReader.Close()
        ComboBox1.Items.Clear()
        If n2 <> 0 Then
            comando = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi)"
            objCommand = New OleDbCommand(comando, objConnection)
            objDataReader = objCommand.ExecuteReader()
            ' Reads exactly n2 rows, one per year. For example, n2 = 3 runs c3 through 0, 1 and 2.
            For c3 = 0 To CInt(n2 - 1)
                objDataReader.Read()
                ComboBox1.Items.Add(objDataReader.Item(0))
            Next
            objDataReader.Close()
            ' This is display text, not an item. riempidaticlienti passes ComboBox1.Text as the
            ' Anno parameter, so a real year has to be picked first.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun preventivo emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached both by falling through after success and by the jump from erroreUsed. Err.Number is 0
' on success, so the message and log write are skipped.
erroref:

        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line holds day/month/year, hour:minute, the error number, Erl, the form
            ' name and the error description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Target of On Error. It only forwards to the shared reporting block above.
erroreUsed:
        GoTo erroref
    End Sub

    ''' <summary>
    ''' Fills ComboBox5 with CodInterno from every Materiale row, in whatever order the provider
    ''' returns, since the query has no ORDER BY.
    ''' </summary>
    Private Sub riempicodici()

        On Error GoTo erroreUsed
        Dim comando As String
        Dim objcmd As OleDbCommand
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando = "SELECT count(*) FROM Materiale"
        objcmd = New OleDbCommand(comando, objConnection)
        Dim objDataReader As OleDbDataReader
        objDataReader = objcmd.ExecuteReader()
        objDataReader.Read()
        Dim n2 As Integer = objDataReader.Item(0)
        objDataReader.Close()
        If n2 > 0 Then
            comando = "SELECT CodInterno FROM Materiale"
            Dim objCommand As OleDbCommand
            objCommand = New OleDbCommand(comando, objConnection)
            objDataReader = objCommand.ExecuteReader()
            For c3 = 0 To n2 - 1
                objDataReader.Read()
                ComboBox5.Items.Add(objDataReader.Item(0))
            Next
            objDataReader.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

erroref:

        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
erroreUsed:
        GoTo erroref
    End Sub

    ''' <summary>
    ''' The four rates become ComboBox3 items in parameter order, so index 0 is iva1. They are also
    ''' kept in FIVA1 to FIVA4.
    ''' </summary>
    Private Sub riempiiva(iva1, iva2, iva3, iva4)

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
    ''' Builds the customer list sorted by RagioneSociale, Cognome and Nome. At the same time it
    ''' stores each row's ID in CLIENTE, so combo index i maps to CLIENTE(i).
    ''' </summary>
    Private Sub riempicomboclienti()

        On Error GoTo erroreUsed
        Dim comando As String
        Dim objcmd As OleDbCommand
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando = "SELECT count(*) FROM Anagrafica"
        objcmd = New OleDbCommand(comando, objConnection)
        Dim objDataReader As OleDbDataReader
        objDataReader = objcmd.ExecuteReader()
        objDataReader.Read()
        Dim n2 As Integer = objDataReader.Item(0)
        objDataReader.Close()
        If n2 > 0 Then
            comando = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand As OleDbCommand
            objCommand = New OleDbCommand(comando, objConnection)
            objDataReader = objCommand.ExecuteReader()
            For c3 = 0 To n2 - 1
                objDataReader.Read()
                ' Display rule, for example: "Rossi Srl" with "Bianchi Luca" gives "Rossi Srl
                ' (Bianchi Luca)". An empty RagioneSociale gives "Bianchi Luca". An empty Cognome
                ' gives only "Rossi Srl", and if both are empty the item is empty.
                If objDataReader.Item(1).ToString <> "" And objDataReader.Item(2).ToString <> "" Then 'nessuno vuoto
                    ComboBox8.Items.Add(objDataReader.Item(1).ToString & " (" & objDataReader.Item(2).ToString & " " & objDataReader.Item(3).ToString & ")")
                ElseIf objDataReader.Item(1).ToString = "" And objDataReader.Item(2).ToString <> "" Then 'ragione sociale vuoto
                    ComboBox8.Items.Add(objDataReader.Item(2).ToString & " " & objDataReader.Item(3).ToString)
                Else 'tutti o nome e cognome vuoti e ragione sociale ha contenuto
                    ComboBox8.Items.Add(objDataReader.Item(1).ToString)
                End If
                ' CLIENTE needs at least n2 slots. The ID is stored at the same position as the
                ' item just added, which keeps the index mapping intact.
                CLIENTE(c3) = CInt(objDataReader.Item(0))
            Next
            objDataReader.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

erroref:

        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
erroreUsed:
        GoTo erroref
    End Sub

    ''' <summary>
    ''' Fills the customer fields for the ComboBox8 selection and sets the Intestazione radio
    ''' buttons from the quote chosen by ComboBox7 and ComboBox1.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo erroreUsed
        Dim numero As Integer
        Dim comando As String
        Dim objCommand, objta As OleDbCommand
        Dim objDataReader, dataread As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The ID comes from CLIENTE at the selected index. With no selection, SelectedIndex is -1,
        ' CLIENTE(-1) raises an error and control goes to erroreUsed.
        comando = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommand = New OleDbCommand(comando, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        ' Columns are read by position (1, 2, 3, 4, 7 to 11, 17 and 31), so the column order of
        ' Anagrafica must not change.
        TextBox20.Text = objDataReader.Item(1).ToString
        TextBox19.Text = objDataReader.Item(2).ToString
        TextBox21.Text = objDataReader.Item(3).ToString
        TextBox3.Text = objDataReader.Item(7).ToString
        TextBox4.Text = objDataReader.Item(8).ToString
        TextBox5.Text = objDataReader.Item(9).ToString
        TextBox7.Text = objDataReader.Item(10).ToString
        TextBox18.Text = objDataReader.Item(11).ToString
        TextBox8.Text = objDataReader.Item(17).ToString
        TextBox9.Text = objDataReader.Item(4).ToString
        ' TextBox6 shows the customer ID itself, not a database column.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objDataReader.Item(31).ToString
        objDataReader.Close()

        'caricaoggetto se è azienda o privato

        comando = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        ' OleDb binds ? placeholders by position and ignores parameter names. The parameters must
        ' therefore be added in Numero then Anno order.
        objta = New OleDbCommand(comando, objConnection)
        objta.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objta.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        dataread = objta.ExecuteReader()
        dataread.Read()
        numero = dataread.Item(0)
        dataread.Close()

        ' The quote's ID is matched against ClientePreventivo.Fattura. An Intestazione of "R"
        ' checks RadioButton1, and any other value checks RadioButton2.
        comando = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & numero & ""
        objta = New OleDbCommand(comando, objConnection)
        dataread = objta.ExecuteReader()
        dataread.Read()
        If dataread.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        dataread.Close()


        ' When TextBox20, TextBox19 and TextBox21 are all filled, the choice is shown and keeps
        ' the stored value. When only TextBox20 is filled, the choice is hidden and forced to
        ' RadioButton1. When TextBox20 is empty, it is hidden and forced to RadioButton2,
        ' overriding the stored Intestazione.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then '1 o 2 vuoti
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

erroref:

        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' On error, this method closes any open readers and the connection before reporting.
erroreUsed:
        If dataread IsNot Nothing AndAlso Not dataread.IsClosed Then dataread.Close()
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo erroref
    End Sub

    ''' <summary>
    ''' Sets up paging at 20 rows per page before the preview renders PrintDocument1.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Subtracting 0.01 keeps exact multiples from adding a page. For example, 20 rows
            ' gives Int(1.99) = 1 page, 21 rows gives Int(2.04) = 2, and 40 rows gives Int(2.99) =
            ' 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If


        ' A fresh dialog is created on each click and disposed once ShowDialog returns. The
        ' printer name comes from Principale.TextBox8 only when that box is not empty.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Marking every keypress handled discards typed characters, so a value can only be chosen
        ' from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Show is non-modal, so this handler returns at once while ModCliente stays open.
        ModCliente.Show()

    End Sub

End Class
