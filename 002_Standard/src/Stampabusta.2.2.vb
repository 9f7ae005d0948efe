' A Windows Forms dialog that lists customers in ComboBox1, computes the next sequence numbers for
' "Buste" rows in Table08, fills grid cells from lookups, checks comma-decimal amount fields and
' prints through a preview dialog. Picking a customer copies its ID from the CLIENTE array into
' TextBox1, then calls riempilista and Calcolanumerazione, which both read TextBox1. All data
' access shares objConnection, which each method opens only if it is closed. Calcolanumerazione
' and riempicomboclienti close it when they finish, while recuperaDati and NumeroClienti leave it
' open. Setting ComboBox1.SelectedIndex in code raises the same chain as a user's pick.
Imports System.Drawing.Printing
Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs four separate lookups and writes them into columns 5, 8, 10 and 12 of grid row ii. Each
    ''' lookup has its own Try, so one failure leaves the other cells unaffected. If no row matches,
    ''' Read returns False and Item(0) throws. The Catch then writes "Sconosciuto" or "Sconosciuta"
    ''' into that cell.
    ''' </summary>
    Private Sub recuperaDati(ByVal IDCliente, ByVal IDMontatura, ByVal IDLenteDX, ByVal IDLenteSX, ByVal ii)
        ' The connection is opened here but never closed in this method, so the caller decides
        ' when to close it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objComando As OleDb.OleDbCommand
        Dim objRetDati As OleDb.OleDbDataReader
        ' prendo cognome / ragione sociale cliente
        Try
            Dim strSelect As String = "SELECT Cognome,Nome FROM Anagrafica WHERE ID=?"
            objComando = New OleDb.OleDbCommand(strSelect, objConnection)
            objComando.Parameters.AddWithValue("@ID", IDCliente)
            objRetDati = objComando.ExecuteReader
            objRetDati.Read()
            DataGridView1.Item(5, ii).Value = objRetDati.Item(0) & " " & objRetDati.Item(1)
            objRetDati.Close()
        Catch ex As Exception
            ' Closes any reader the failed step left open before the next ExecuteReader runs,
            ' because an OleDb connection allows only one open data reader at a time.
            If objRetDati IsNot Nothing AndAlso Not objRetDati.IsClosed Then objRetDati.Close()
            DataGridView1.Item(5, ii).Value = "Sconosciuto"
        End Try
        ' prendo il modello della montatura
        Try
            Dim strSelect As String = "SELECT Modello FROM Montature WHERE ID=?"
            objComando = New OleDb.OleDbCommand(strSelect, objConnection)
            objComando.Parameters.AddWithValue("@ID", IDMontatura)
            objRetDati = objComando.ExecuteReader
            objRetDati.Read()
            DataGridView1.Item(8, ii).Value = objRetDati.Item(0)
            objRetDati.Close()
        Catch ex As Exception
            If objRetDati IsNot Nothing AndAlso Not objRetDati.IsClosed Then objRetDati.Close()
            DataGridView1.Item(8, ii).Value = "Sconosciuta"
        End Try
        ' prendo il tipo di lente DX
        Try
            ' The lens detail tables are matched on their Lente column, not on ID. Right and left
            ' lenses use separate tables with the same shape.
            Dim strSelect As String = "SELECT TipoLente FROM Dettagliolentedx WHERE Lente=?"
            objComando = New OleDb.OleDbCommand(strSelect, objConnection)
            objComando.Parameters.AddWithValue("@Lente", IDLenteDX)
            objRetDati = objComando.ExecuteReader
            objRetDati.Read()
            DataGridView1.Item(10, ii).Value = objRetDati.Item(0)
            objRetDati.Close()
        Catch ex As Exception
            If objRetDati IsNot Nothing AndAlso Not objRetDati.IsClosed Then objRetDati.Close()
            DataGridView1.Item(10, ii).Value = "Sconosciuta"
        End Try
        ' prendo il tipo di lente SX
        Try
            Dim strSelect As String = "SELECT TipoLente FROM Dettagliolentesx WHERE Lente=?"
            objComando = New OleDb.OleDbCommand(strSelect, objConnection)
            objComando.Parameters.AddWithValue("@Lente", IDLenteSX)
            objRetDati = objComando.ExecuteReader
            objRetDati.Read()
            DataGridView1.Item(12, ii).Value = objRetDati.Item(0)
            objRetDati.Close()
        Catch ex As Exception
            If objRetDati IsNot Nothing AndAlso Not objRetDati.IsClosed Then objRetDati.Close()
            DataGridView1.Item(12, ii).Value = "Sconosciuta"
        End Try
    End Sub

    ''' <summary>
    ''' Fills TextBox3 with the next number, MAX(CampoA17)+1 over all "Buste" rows. Fills TextBox13
    ''' with "'YY - n", where n is one more than the current customer's "Buste" rows dated in the
    ''' current year. It reads TextBox1, so TextBox1 must hold the customer ID before the call.
    ''' </summary>
    Private Sub Calcolanumerazione()
        Dim Sql As String = ""
        Dim objComando As OleDb.OleDbCommand
        Dim objRetDati As OleDb.OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Sql = "SELECT MAX(CampoA17) FROM Table08 WHERE CODICE='" & "Buste" & "'"
        objComando = New OleDb.OleDbCommand(Sql, objConnection)
        objRetDati = objComando.ExecuteReader
        objRetDati.Read()
        ' MAX over no rows returns NULL, whose ToString is empty, so the numbering starts at "1".
        ' Otherwise Int truncates first: a maximum of 41 gives 42.
        If objRetDati.Item(0).ToString <> "" Then
            TextBox3.Text = Int(objRetDati.Item(0)) + 1
        Else
            TextBox3.Text = "1"
        End If
        objRetDati.Close()
        ' per ottenere il numero di fattura devo anche calcolare il numero progressivo
        Sql = "SELECT Count(*) FROM Table08 WHERE CODICE='" & "Buste" & "'" & " AND CampoA1=?" & " AND Data01>#12/31/" & DateTime.Now.AddYears(-1).Year & "# AND Data01<#01/01/" & DateTime.Now.AddYears(+1).Year & "#"
        objComando = New OleDb.OleDbCommand(Sql, objConnection)
        objComando.Parameters.AddWithValue("@CampoA1", TextBox1.Text)
        objRetDati = objComando.ExecuteReader
        objRetDati.Read()
        If objRetDati.Item(0).ToString <> "" Then
            ' Substring(2, 2) keeps the last two digits of the four-digit year. Because + binds
            ' tighter than &, the count is incremented as a number before concatenation. A count
            ' of 4 gives "'YY - 5".
            TextBox13.Text = "'" & DateTime.Now.Year.ToString.Substring(2, 2) & " - " & Int(objRetDati.Item(0)) + 1
        Else
            TextBox13.Text = "'" & DateTime.Now.Year.ToString.Substring(2, 2) & " - " & "1"
        End If
        objRetDati.Close()

        ' Closes the connection. A caller that needs it afterwards has to reopen it, as every
        ' method here does before it queries.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the number of rows in Anagrafica. The return type is implicitly Object, and the
    ''' connection is left open.
    ''' </summary>
    Public Function NumeroClienti()
        Dim objComando As OleDb.OleDbCommand
        Dim objRetDati As OleDb.OleDbDataReader
        Dim nRisultato As Integer = 0
        ' apro il database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSelect As String = "SELECT Count(*) FROM Anagrafica"
        objComando = New OleDb.OleDbCommand(strSelect, objConnection)
        objRetDati = objComando.ExecuteReader
        objRetDati.Read()
        nRisultato = objRetDati.Item(0)
        objRetDati.Close()
        Return nRisultato
    End Function
    ''' <summary>
    ''' Fills ComboBox1 and the CLIENTE array in the same order, so combo index k maps to customer
    ''' ID CLIENTE(k). It then reselects the customer whose ID is in TextBox1. Any runtime error
    ''' jumps to gestionerrore.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo gestionerrore

        Dim objComando As OleDb.OleDbCommand
        Dim objRetDati As OleDb.OleDbDataReader
        Dim nNumero As Integer
        Dim strSelect As String
        Dim nSelect As Integer = -1

        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The row count decides how many times the loop below calls Read on the ordered query.
        strSelect = "SELECT count(*) FROM Anagrafica"
        objComando = New OleDb.OleDbCommand(strSelect, objConnection)
        objRetDati = objComando.ExecuteReader
        objRetDati.Read()
        nNumero = objRetDati.Item(0)
        objRetDati.Close()
        If nNumero > 0 Then
            strSelect = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            objComando = New OleDb.OleDbCommand(strSelect, objConnection)
            objRetDati = objComando.ExecuteReader
            For nCont As Integer = 0 To nNumero - 1
                objRetDati.Read()
                ' A customer with a non-blank RagioneSociale shows as "RagioneSociale (Cognome
                ' Nome)". One without shows as "Cognome Nome".
                If objRetDati.Item(1).ToString.TrimEnd(" ") <> "" Then
                    ComboBox1.Items.Add(objRetDati.Item(1) & " (" & objRetDati.Item(2) & " " & objRetDati.Item(3) & ")")
                Else
                    ComboBox1.Items.Add(objRetDati.Item(2) & " " & objRetDati.Item(3))
                End If
                CLIENTE(nCont) = objRetDati.Item(0)
                ' aggiunto - 6 aprile 2007
                If objRetDati.Item(0) = TextBox1.Text Then
                    nSelect = nCont
                End If
            Next
            objRetDati.Close()
        End If
        ' Changing the index raises SelectedIndexChanged, which runs Calcolanumerazione and closes
        ' the connection. That is why the state is checked before closing.
        ComboBox1.SelectedIndex = nSelect
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

gestionerrore:

        ' Shows the error number to the user and appends a line with the error number, Erl and
        ' description to Error.log in the application startup folder. The append flag keeps
        ' earlier entries.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' registro l'errore sul file di log
            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.WriteLine(DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description)
            objWriter.Close()
        End If

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Stampa()
    End Sub
    ''' <summary>
    ''' With RadioButton4 checked it previews PrintDocument1 with its default page settings;
    ''' otherwise it previews PrintDocument2 in landscape. A name in Principale.TextBox8 chooses the
    ''' printer; an empty name keeps the default printer. A new preview dialog is built on each
    ''' call.
    ''' </summary>
    Private Sub Stampa()
        If RadioButton4.Checked = True Then
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        Else
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintDocument2.DefaultPageSettings.Landscape = True
            PrintPreviewDialog1.Document = PrintDocument2
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (8) and comma (44), the decimal separator these fields
    ''' use. TextBox6 to TextBox11 share the same filter.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On exit, an empty field becomes "0,00". Text with more than one comma is reset with a
    ''' message. "12,50" splits into two parts (UBound 1) and is kept, while "1,2,3" gives UBound 2
    ''' and is rejected. TextBox6 to TextBox11 repeat this.
    ''' </summary>
    Private Sub TextBox6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Leave
        If TextBox6.Text = "" Then
            TextBox6.Text = "0,00"
        End If
        Dim Числ() As String
        Числ = Split(TextBox6.Text, ",")
        ' UBound counts commas here: each comma adds one element to the Split result.
        If UBound(Числ) > 1 Then
            TextBox6.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Leave
        If TextBox7.Text = "" Then
            TextBox7.Text = "0,00"
        End If
        Dim Числ() As String
        Числ = Split(TextBox7.Text, ",")
        If UBound(Числ) > 1 Then
            TextBox7.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Leave
        If TextBox8.Text = "" Then
            TextBox8.Text = "0,00"
        End If
        Dim Числ() As String
        Числ = Split(TextBox8.Text, ",")
        If UBound(Числ) > 1 Then
            TextBox8.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Leave
        If TextBox9.Text = "" Then
            TextBox9.Text = "0,00"
        End If
        Dim Числ() As String
        Числ = Split(TextBox9.Text, ",")
        If UBound(Числ) > 1 Then
            TextBox9.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = "0,00"
        End If
        Dim Числ() As String
        Числ = Split(TextBox10.Text, ",")
        If UBound(Числ) > 1 Then
            TextBox10.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Leave
        If TextBox11.Text = "" Then
            TextBox11.Text = "0,00"
        End If
        Dim Числ() As String
        Числ = Split(TextBox11.Text, ",")
        If UBound(Числ) > 1 Then
            TextBox11.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click so typing starts from an empty field. The Leave
    ''' handler puts "0,00" back if the field is left empty. TextBox6 to TextBox11 do the same.
    ''' </summary>
    Private Sub TextBox6_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox6.MouseClick
        If TextBox6.Text = "0,00" Then
            TextBox6.Text = ""
        End If
    End Sub
    Private Sub TextBox7_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox7.MouseClick
        If TextBox7.Text = "0,00" Then
            TextBox7.Text = ""
        End If
    End Sub
    Private Sub TextBox8_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox8.MouseClick
        If TextBox8.Text = "0,00" Then
            TextBox8.Text = ""
        End If
    End Sub
    Private Sub TextBox9_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox9.MouseClick
        If TextBox9.Text = "0,00" Then
            TextBox9.Text = ""
        End If
    End Sub
    Private Sub TextBox10_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox10.MouseClick
        If TextBox10.Text = "0,00" Then
            TextBox10.Text = ""
        End If
    End Sub
    Private Sub TextBox11_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox11.MouseClick
        If TextBox11.Text = "0,00" Then
            TextBox11.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Resets the form for a new entry: ID-style fields get "0" and amount fields get "0,00". Only
    ''' Button4 stays enabled.
    ''' </summary>
    Private Sub PreparaPerNuova()
        TextBox1.Text = "0"
        TextBox2.Text = "0"
        TextBox3.Text = "0"
        TextBox4.Text = "0"
        TextBox5.Text = "0"
        TextBox12.Text = "0"
        TextBox6.Text = "0,00"
        TextBox7.Text = "0,00"
        TextBox8.Text = "0,00"
        TextBox9.Text = "0,00"
        TextBox10.Text = "0,00"
        TextBox11.Text = "0,00"
        ' If a customer was selected, this raises SelectedIndexChanged, which sets TextBox1 to "0"
        ' and reruns riempilista and Calcolanumerazione. That can overwrite the "0" just written
        ' to TextBox3.
        ComboBox1.SelectedIndex = -1
        Button3.Enabled = False
        Button4.Enabled = True
        Button5.Enabled = False
    End Sub

    ''' <summary>
    ''' Discards every key press, so a customer can only be chosen from the list and never typed.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Sets TextBox1 before the two calls because both read the customer ID from it. Index -1 maps
    ''' to ID "0".
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex = -1 Then
            TextBox1.Text = "0"
        Else
            ' Relies on CLIENTE being filled in the same order as ComboBox1.Items by
            ' riempicomboclienti.
            TextBox1.Text = CLIENTE(ComboBox1.SelectedIndex).ToString
        End If
        riempilista()

        Calcolanumerazione()

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
