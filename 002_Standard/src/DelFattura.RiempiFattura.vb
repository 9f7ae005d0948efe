' Loads one invoice into the form through a chain of dependent selectors. The year in ComboBox1
' and the numbering in ComboBox10 filter the months listed in ComboBox9, the chosen month filters
' the invoice numbers in ComboBox7, and choosing a number makes riempifattura fill the header, VAT
' rates, customer data and rows. Each loader reads the Text of the selectors above it, so they
' must run in that order: riempimesi, then riempinumeri, then riempifattura. All queries share
' objConnection, which is opened only when closed and closed again at the end of a successful
' load. Errors in the On Error routines are shown in a message box and appended to Error.log.
Option Strict Off
Imports System.IO

Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' riempifattura fills TextBox15, TextBox16 and TextBox17 with the ST, SIN and SIM columns of
    ''' the selected invoice.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Holds the Giorno column of the invoice loaded last, set each time riempifattura reaches its
    ''' day query.
    ''' </summary>
    Dim GIORNO As Integer

    ''' <summary>
    ''' Counts the distinct months first and then reads exactly that many rows from a second query.
    ''' If ComboBox1 does not hold an integer, CInt raises an error and control jumps to the err_
    ''' handler.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo err_

        Dim objCommand As New OleDb.OleDbCommand
        Dim objDataReader As OleDb.OleDbDataReader
        Dim int As Integer

        ' Opens the shared connection only when it is closed, so a connection left open by a
        ' caller is reused rather than opened twice.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        Dim sql As String
        Dim objCommand1 As OleDb.OleDbCommand
        Dim objDataReader1 As OleDb.OleDbDataReader
        Dim int4 As Integer

        'controllo quante mesi ci sono
        sql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=? AND Numerazione=?)"
        ' OleDb parameters are positional, so the AddWithValue calls must follow the order of the
        ' question marks in the SQL: Anno, then Numerazione.
        objCommand = New OleDb.OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand.Parameters.AddWithValue("?", ComboBox10.Text)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()

        ' The count sets how many rows the loop below reads. For example, invoices in months 3, 3
        ' and 5 give a count of 2, and the loop adds 3 and 5.
        int = objDataReader(0)
        objDataReader.Close()
        ' The list is cleared in both branches, so months left from a previous year or numbering
        ' never remain.
        ComboBox9.Items.Clear()
        If int <> 0 Then
            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=? AND Numerazione=?)"
            objCommand1 = New OleDb.OleDbCommand(sql, objConnection)
            objCommand1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            objCommand1.Parameters.AddWithValue("?", ComboBox10.Text)
            objDataReader1 = objCommand1.ExecuteReader
            For int4 = 0 To int - 1
                objDataReader1.Read()
                ComboBox9.Items.Add(objDataReader1(0))
            Next
            objDataReader1.Close()
            ' ComboBox9_SelectedIndexChanged compares the Text with this placeholder and loads
            ' numbers only when they differ.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' With no invoices the month selector is disabled, so no month can be chosen and no
            ' numbers are requested.
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_:
        ' Err.Number is 0 when no error was raised, so only a real error is reported.
        ' File.AppendAllText creates Error.log in the startup folder if it is missing and adds one
        ' line with day/month/year, hour:minute, number and description.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                         "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempimesi, with the month from ComboBox9 added as a filter.
    ''' If ComboBox9 holds placeholder text, CInt fails and control goes to the handler.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo err_

        Dim objCommand As New OleDb.OleDbCommand
        Dim objDataReader As OleDb.OleDbDataReader
        Dim int As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        Dim sql As String
        Dim objCommand1 As OleDb.OleDbCommand
        Dim objDataReader1 As OleDb.OleDbDataReader
        Dim int4 As Integer

        'controllo quante fatture ci sono
        sql = "SELECT count(*) FROM Fatture WHERE Anno=? AND Mese=? AND Numerazione=?"
        ' Parameters are bound in the order Anno, Mese, Numerazione, which matches the question
        ' marks.
        objCommand = New OleDb.OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
        objCommand.Parameters.AddWithValue("?", ComboBox10.Text)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()

        int = objDataReader(0)
        objDataReader.Close()
        ComboBox7.Items.Clear()
        If int <> 0 Then
            sql = "SELECT Numero FROM Fatture WHERE Anno=? AND Mese=? AND Numerazione=?"
            objCommand1 = New OleDb.OleDbCommand(sql, objConnection)
            objCommand1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            objCommand1.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
            objCommand1.Parameters.AddWithValue("?", ComboBox10.Text)
            objDataReader1 = objCommand1.ExecuteReader
            For int4 = 0 To int - 1
                objDataReader1.Read()
                ComboBox7.Items.Add(objDataReader1(0))
            Next
            objDataReader1.Close()
            ' After Items.Clear the index is -1, so setting it to 0 raises
            ' ComboBox7_SelectedIndexChanged and loads the first invoice at once. Otherwise a
            ' placeholder is shown and nothing is loaded.
            If ComboBox9.Enabled Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                         "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Typing is discarded, so Text can only be a loaded item or a placeholder set by code.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears the loaded invoice when a number selector was already active. For a real month it
    ''' enables the numbers, clears again and refills ComboBox7, which can itself trigger an invoice
    ''' load.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled Then
            cancellafattura()
        End If
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If

    End Sub

    ''' <summary>
    ''' Typing is swallowed, so riempifattura passes only listed numbers to CInt.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Loads the invoice for the chosen number, then enables the customer selector that
    ''' riempifattura has just positioned, then runs controlloradiobutton.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Runs after riempifattura so that the row count reflects the newly loaded rows. Pages hold 20
    ''' rows: 20 rows give Int(1 + 0.99) = 1, 21 rows give Int(1 + 1.04) = 2, and 0 rows give
    ''' Int(0.99) = 0.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()

        NumeroRighe = DataGridView1.RowCount
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the four VAT rates stored for invoice IDF. If the query throws, or no row exists so
    ''' reading a column throws, the catch shows the FIVA1 to FIVA4 values instead. Either way the
    ''' same four values go to riempiiva. The connection is left open for the caller to close.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDb.OleDbCommand
        Dim objDataReader As OleDb.OleDbDataReader
        Dim cmd

        Try

            cmd = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            objCommand = New OleDb.OleDbCommand(cmd, objConnection)
            objDataReader = objCommand.ExecuteReader()
            objDataReader.Read()

            ' Column 1 of the first four rows shows each rate with a percent sign appended, so a
            ' rate of 22 appears as "22%".
            DataGridView2.Rows(0).Cells(1).Value = objDataReader(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objDataReader(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objDataReader(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objDataReader(3) & "%"
            riempiiva(objDataReader(0), objDataReader(1), objDataReader(2), objDataReader(3))


            objDataReader.Close()

        Catch ex As Exception


            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub


    ''' <summary>
    ''' Loads the invoice identified by number (ComboBox7), year (ComboBox1) and numbering
    ''' (ComboBox10) through a fixed sequence of queries on the shared connection. Each reader is
    ''' closed before the next command runs, and any error skips the remaining steps and goes to
    ''' err_.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo err_
        Dim objCommand As New OleDb.OleDbCommand
        Dim objDataReader As OleDb.OleDbDataReader
        Dim int As Integer
        Dim objCommand1 As OleDb.OleDbCommand
        Dim objDataReader1 As OleDb.OleDbDataReader
        Dim objCommand9 As OleDb.OleDbCommand
        Dim objDataReader9 As OleDb.OleDbDataReader
        Dim objCommand3 As OleDb.OleDbCommand
        Dim objDataReader3 As OleDb.OleDbDataReader
        Dim objCommand4 As OleDb.OleDbCommand
        Dim objDataReader4 As OleDb.OleDbDataReader
        Dim objCommand5 As OleDb.OleDbCommand
        Dim objDataReader5 As OleDb.OleDbDataReader
        Dim int8 As Integer
        Dim ARTIVA
        Dim cmd1 As String

        ' The form is cleared first so fields that this invoice does not set keep no values from
        ' the previous one.
        cancellafattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        ComboBox1.Enabled = True


        Dim objCommand15 As OleDb.OleDbCommand
        Dim objDataReader15 As OleDb.OleDbDataAdapter
        Dim objCommand55 As OleDb.OleDbCommand
        Dim objDataReader55 As OleDb.OleDbDataReader
        Dim int3 As Integer
        'riempimento dati pagamento;IVAincella;addebvarie
        cmd1 = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,IPC,MarchioCE FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommand3 = New OleDb.OleDbCommand(cmd1, objConnection)
        objCommand3.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand3.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand3.Parameters.AddWithValue("?", ComboBox10.Text)
        objDataReader3 = objCommand3.ExecuteReader()
        objDataReader3.Read()
        ComboBox4.Text = objDataReader3(0)
        TextBox15.Text = objDataReader3(1)
        TextBox16.Text = objDataReader3(2)
        TextBox17.Text = objDataReader3(3)
        ARTIVA = objDataReader3(4).ToString
        If objDataReader3(5) = 1 Then
            CheckBox4.Checked = True
        Else : CheckBox4.Checked = False
        End If

        If objDataReader3(6).ToString = "SI" Then
            CheckBox5.Checked = True
        Else : CheckBox5.Checked = False
        End If

        objDataReader3.Close()


        ' The invoice ID read here (int3) is the key for IvaFatture, ClienteFattura (Fattura),
        ' Table03 (Codice, as text) and Table01 (CampoA1, as text).
        cmd1 = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommand9 = New OleDb.OleDbCommand(cmd1, objConnection)
        objCommand9.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand9.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand9.Parameters.AddWithValue("?", ComboBox10.Text)
        objDataReader9 = objCommand9.ExecuteReader()
        objDataReader9.Read()
        int3 = objDataReader9(0)
        objDataReader9.Close()

        RiempicomboIVA(int3)


        ' ComboBox6 and TextBox13 become visible only when ARTIVA is non-empty and Table03 has a
        ' matching row.
        If ARTIVA <> "" Then
            cmd1 = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & int3 & "'"
            objCommand5 = New OleDb.OleDbCommand(cmd1, objConnection)
            objDataReader5 = objCommand5.ExecuteReader()
            If objDataReader5.Read() Then
                ComboBox6.Visible = True
                TextBox13.Visible = True
                TextBox13.Text = objDataReader5(1).ToString
                ComboBox6.Text = objDataReader5(0).ToString
            End If
            objDataReader5.Close()
        End If

        ' Reopens the connection if it was closed after RiempicomboIVA, before the day query runs.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Leggi giorno
        cmd1 = "SELECT Giorno FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim objCommand7 As OleDb.OleDbCommand = New OleDb.OleDbCommand(cmd1, objConnection)
        objCommand7.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand7.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand7.Parameters.AddWithValue("?", ComboBox10.Text)
        Dim objDataReader7 As OleDb.OleDbDataReader = objCommand7.ExecuteReader
        objDataReader7.Read()
        GIORNO = objDataReader7(0)
        objDataReader7.Close()

        int8 = 0
        ' Counts the customer rows first. If none exist, a placeholder row with RagSociale 'Nessun
        ' Dato' and Intestazione 'R' is inserted, so the SELECT that follows finds a row in both
        ' branches.
        cmd1 = "SELECT count(*) FROM ClienteFattura WHERE Fattura = " & int3 & ""
        objCommand1 = New OleDb.OleDbCommand(cmd1, objConnection)
        objDataReader1 = objCommand1.ExecuteReader()
        objDataReader1.Read()
        int = objDataReader1(0)
        objDataReader1.Close()

        If int > 0 Then
            cmd1 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & int3 & ""
            objCommand4 = New OleDb.OleDbCommand(cmd1, objConnection)
            objDataReader4 = objCommand4.ExecuteReader()
            objDataReader4.Read()
            ' Builds the selector text from the stored customer. Without a company name the text
            ' is "Surname Name". With one it is "Company (Surname Name)", for example "X (S N)".
            If objDataReader4(0).ToString = "" Then
                ComboBox8.SelectedItem = objDataReader4(1).ToString & " " & objDataReader4(2).ToString
            Else
                ComboBox8.SelectedItem = objDataReader4(0).ToString & " (" & objDataReader4(1).ToString & " " & objDataReader4(2).ToString & ")"
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            objDataReader4.Close()
        Else
            cmd1 = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & int3 & ",'Nessun Dato','','','','','','','','','','','R')"
            objCommand15 = New OleDb.OleDbCommand(cmd1, objConnection)
            objDataReader15 = objCommand15.ExecuteScalar
        End If

        ' The reader columns are assigned out of order, for example Città (6) to TextBox3 and Via
        ' (3) to TextBox4. Intestazione (11) is selected but not shown here.
        cmd1 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & int3 & ""
        objCommand = New OleDb.OleDbCommand(cmd1, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        TextBox20.Text = objDataReader(0).ToString
        TextBox19.Text = objDataReader(1).ToString
        TextBox21.Text = objDataReader(2).ToString
        TextBox3.Text = objDataReader(6).ToString
        TextBox4.Text = objDataReader(3).ToString
        TextBox5.Text = objDataReader(4).ToString
        TextBox7.Text = objDataReader(5).ToString
        TextBox18.Text = objDataReader(9).ToString
        TextBox8.Text = objDataReader(7).ToString
        TextBox9.Text = objDataReader(8).ToString
        TextBox22.Text = objDataReader(10).ToString
        objDataReader.Close()

        ' int8 is set to 1 immediately before the test, so riempicampicliente runs whenever
        ' execution reaches this point.
        int8 = 1

        If int8 = 1 Then
            riempicampicliente()
        End If

        ' Invoice rows are loaded after the customer fields. caricadatifattura then counts them to
        ' compute the pages.
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Counts the Table01 entries for this invoice first. When there are any, only the first
        ' CampoA2 value is read into TextBox23.
        cmd1 = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & int3 & "'"
        objCommand5 = New OleDb.OleDbCommand(cmd1, objConnection)
        objDataReader5 = objCommand5.ExecuteReader()
        objDataReader5.Read()
        Dim int42 As Integer
        int42 = objDataReader5(0)
        objDataReader5.Close()

        If int42 > 0 Then

            cmd1 = "SELECT CampoA2 FROM Table01 WHERE CampoA1='" & int3 & "'"
            objCommand55 = New OleDb.OleDbCommand(cmd1, objConnection)
            objDataReader55 = objCommand55.ExecuteReader()
            objDataReader55.Read()

            TextBox23.Text = objDataReader55(0).ToString
            objDataReader55.Close()
        End If

        ' The connection is closed only here, on the successful path. The err_ branch exits
        ' without reaching this line.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
err_:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                         "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
