' Fills combo boxes from the Materiale, Misura and Anagrafica tables, loads the selected
' customer's details and the heading choice stored for the quote picked by number and year, and
' sets page counts before opening a print preview. Every loader shares the class-level connection,
' command, reader and SQL string: it opens the connection if closed, reuses the one reader field
' for each query in turn and closes the connection at the end. The CLIENTE array is filled in step
' with ComboBox8's items, so riempicomboclienti must run before riempidaticlienti can map a
' selected index to a customer ID. Errors jump to the ers label, which shows a message and appends
' a line to Error.log in the startup folder.
Imports System.IO
Imports System.IO.StringReader
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Data.Odbc
Imports System.Data.SqlTypes
Imports System.Drawing.Text
Imports Microsoft
Imports Microsoft.Office.Interop

Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads every CodInterno from Materiale into ComboBox5 in reader order, first counting the
    ''' rows so the read loop runs exactly that many times.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo ers
        Dim cnt As Integer
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count fixes how many Read calls follow; if the table is empty the second query is
        ' skipped and the list stays cleared.
        strSQL = "SELECT count(*) FROM Materiale"
        objCommand = New OleDbCommand(strSQL, objConnection)
        myData = objCommand.ExecuteReader
        myData.Read()
        cnt = myData.GetValue(0)
        myData.Close()
        If cnt > 0 Then
            strSQL = "SELECT CodInterno FROM Materiale"
            objCommand = New OleDbCommand(strSQL, objConnection)
            myData = objCommand.ExecuteReader
            'si ciclano tutti i record
            For i = 0 To cnt - 1 Step 1
                myData.Read()
                ComboBox5.Items.Add(myData(0))
            Next
            myData.Close()
        End If
        ' On success control falls through to ers, where Err.Number is 0, so the handler block is
        ' skipped.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ers:
        ' The log line is day/month/year then "Ora:" hour:minute, followed by the error number and
        ' description.
        If Err.Number Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Item order matters: ComboBox3 index 0 to 3 matches FIVA1 to FIVA4, so code reading the
    ''' selected index can find the stored value.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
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
    ''' Fills ComboBox8 with customer labels and CLIENTE with the matching IDs at the same index,
    ''' sorted by RagioneSociale, Cognome, Nome.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo ers
        Dim cnt As Integer
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT count(*) FROM Anagrafica"
        objCommand = New OleDbCommand(strSQL, objConnection)
        myData = objCommand.ExecuteReader
        myData.Read()
        cnt = myData.GetValue(0)
        myData.Close()
        If cnt > 0 Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            objCommand = New OleDbCommand(strSQL, objConnection)
            myData = objCommand.ExecuteReader
            'si ciclano tutti i record
            For i = 0 To cnt - 1 Step 1
                myData.Read()
                ' With a non-empty RagioneSociale the label is "RagioneSociale (Cognome Nome)";
                ' otherwise it is just "Cognome Nome".
                If myData(1).ToString <> "" Then
                    ComboBox8.Items.Add(myData(1).ToString + " (" + myData(2).ToString + " " + myData(3).ToString + ")")
                Else
                    ComboBox8.Items.Add(myData(2).ToString + " " + myData(3).ToString)
                End If
                ' CLIENTE must have room for cnt entries; its index i is the same as the combo
                ' item just added.
                CLIENTE(i) = myData(0)
            Next
            myData.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ers:
        If Err.Number Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Shows the customer chosen in ComboBox8, then reads which heading the current quote uses and
    ''' decides whether the user may change it.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo ers
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' A SelectedIndex of -1 makes CLIENTE(-1) fail, so nothing is loaded and control goes to
        ' ers.
        strSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommand = New OleDbCommand(strSQL, objConnection)
        myData = objCommand.ExecuteReader
        myData.Read()
        ' Fields are read by position from SELECT *, so the mapping depends on Anagrafica's column
        ' order; TextBox6 shows the ID itself.
        TextBox20.Text = myData(1).ToString
        TextBox19.Text = myData(2).ToString
        TextBox21.Text = myData(3).ToString
        TextBox3.Text = myData(7).ToString
        TextBox4.Text = myData(8).ToString
        TextBox5.Text = myData(9).ToString
        TextBox7.Text = myData(10).ToString
        TextBox18.Text = myData(11).ToString
        TextBox8.Text = myData(17).ToString
        TextBox9.Text = myData(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = myData(31).ToString
        myData.Close()
        ' OleDb binds ? placeholders by position, not by name, so the Numero value must be added
        ' before Anno.
        strSQL = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myData = objCommand.ExecuteReader
        myData.Read()
        Dim IDFATTURA As Integer
        ' If no quote matches the number and year, this read fails and the error path runs.
        IDFATTURA = myData(0)
        myData.Close()
        strSQL = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & IDFATTURA & ""
        objCommand = New OleDbCommand(strSQL, objConnection)
        myData = objCommand.ExecuteReader
        myData.Read()
        ' A stored "R" selects RadioButton1; any other value, including empty, selects
        ' RadioButton2.
        If myData(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        myData.Close()
        ' The heading choice is shown only when TextBox20, TextBox19 and TextBox21 all have text;
        ' otherwise the stored choice is overridden.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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

ers:
        If Err.Number Then
            ' Unlike the other loaders, this error path also closes any open reader and the
            ' connection before reporting.
            If Not myData Is Nothing AndAlso Not myData.IsClosed Then myData.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
    End Sub

    Private Sub Button7_Click( _
ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles Button7.Click
        'dimensionamento e assegnazione delle variabili che guidano il passaggio dei dati al report
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Rounds up to whole pages of 20 rows: 20 rows gives Int(1.99) = 1, 21 rows gives
            ' Int(2.04) = 2, 40 rows gives Int(2.99) = 2.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
        End If

        ' A fresh dialog is made on each click, then bound to PrintDocument1.
        PrintPreviewDialog1 = New PrintPreviewDialog
        'richiamo il controllo PrintPreviewDialog1 e gli assegno il documento da stampare
        '"PrintDocument1" e lo visualizzo
        PrintPreviewDialog1.Document = PrintDocument1
        ' When Principale.TextBox8 is empty the document keeps its current printer setting.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, _
 ByVal e As System.Windows.Forms.KeyPressEventArgs) _
 Handles ComboBox3.KeyPress
        ' Marking each key press as handled drops typed characters, so a value can only be picked
        ' from the list.
        e.Handled = True
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, _
ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, _
ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click( _
   ByVal sender As System.Object, _
   ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)
        ' Reloads the customer and quote heading, then enables Button6 only when the grid has rows
        ' and ComboBox4 has text.
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Reloading runs the same visibility rules, so the heading radio buttons are reset from
        ' the stored data.
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempicodici, loading each Nome from Misura into ComboBox2.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ers
        Dim cnt As Integer
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT count(*) FROM Misura "
        objCommand = New OleDbCommand(strSQL, objConnection)
        myData = objCommand.ExecuteReader
        myData.Read()
        cnt = myData.GetValue(0)
        myData.Close()
        ' With no rows, ComboBox2 is left empty after the Clear above.
        If cnt > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            objCommand = New OleDbCommand(strSQL, objConnection)
            myData = objCommand.ExecuteReader
            'si ciclano tutti i record
            For i = 0 To cnt - 1 Step 1
                myData.Read()
                ComboBox2.Items.Add(myData(0))
            Next
            myData.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ers:
        ' Errors here show a message and log a line; the connection is not closed on this path.
        If Err.Number Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
    End Sub
End Class
