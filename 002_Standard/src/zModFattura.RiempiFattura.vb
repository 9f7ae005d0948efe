' Drives the invoice picker on this form as a chain of combo boxes. Year (ComboBox1) and numbering
' (ComboBox10) feed riempimesi, which lists the months that have invoices in ComboBox9. Picking a
' month runs riempinumeri, which lists invoice numbers in ComboBox7. Picking a number runs
' caricadatifattura and riempifattura, which load the header, VAT rates, customer and rows from
' MySQL. Each loader takes its query parameters from the current combo texts, opens the shared
' form-level objConnection when it is closed and closes it when done. Errors are shown in a
' message box and appended to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have invoices for the selected year and
    ''' numbering. It first counts them, then reads exactly that many rows, so both queries must see
    ''' the same set of rows.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo ERRORE
        Dim objCommand As New MySqlCommand
        Dim objReader As MySqlDataReader
        Dim objCommandmesi As MySqlCommand
        Dim objReadermesi As MySqlDataReader
        Dim g As Integer
        Dim NUMEROFATTURE As Integer
        ' The connection is shared by the whole form, so it is opened only when it is closed and
        ' is closed again before the method returns normally.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection
        Dim sql As String
        sql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=@anno AND Numerazione=@numerazione) as T1"
        objCommand = New MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objCommand.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' With count(*) there is always one row, so Read is not checked. A year with no invoices
        ' yields 0 here.
        NUMEROFATTURE = objReader.Item(0)
        objReader.Close()
        ComboBox9.Items.Clear()
        If NUMEROFATTURE <> 0 Then
            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=@anno AND Numerazione=@numerazione) as T1"
            objCommandmesi = New MySqlCommand(sql, objConnection)
            objCommandmesi.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objCommandmesi.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
            objReadermesi = objCommandmesi.ExecuteReader
            ' Reads the counted number of rows, not until Read returns False. If fewer rows came
            ' back, reading a field would raise an error and jump to ERRORE.
            For g = 0 To NUMEROFATTURE - 1
                objReadermesi.Read()
                ComboBox9.Items.Add(objReadermesi.Item(0))
            Next
            objReadermesi.Close()
            ' "Selezionare" is a placeholder text. ComboBox9_SelectedIndexChanged tests for it to
            ' tell a real month from no choice.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' The combo is disabled when there are no months, so the later steps (numbers, invoice
            ' load) cannot start.
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' Shared error exit. It reports the error number to the user and logs the date, time, number and
' description. The connection is left as it was when the error happened.
ERRORE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' Nessun errore
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox7 with the invoice numbers for the chosen year, month (ComboBox9.Text) and
    ''' numbering. It uses the same count-then-read pattern as riempimesi.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo ERRORE
        Dim objCommand As New MySqlCommand
        Dim objReader As MySqlDataReader
        Dim objCommandmesi As MySqlCommand
        Dim objReadermesi As MySqlDataReader
        Dim g As Integer
        Dim NUMEROFATTURE As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection
        Dim sql As String
        sql = "SELECT count(*) FROM Fatture WHERE Anno=@anno AND Mese=@mese AND Numerazione=@numerazione"
        objCommand = New MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objCommand.Parameters.AddWithValue("@mese", ComboBox9.Text)
        objCommand.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        NUMEROFATTURE = objReader.Item(0)
        objReader.Close()
        ComboBox7.Items.Clear()
        If NUMEROFATTURE <> 0 Then
            sql = "SELECT Numero FROM Fatture WHERE Anno=@anno AND Mese=@mese AND Numerazione=@numerazione"
            objCommandmesi = New MySqlCommand(sql, objConnection)
            objCommandmesi.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objCommandmesi.Parameters.AddWithValue("@mese", ComboBox9.Text)
            objCommandmesi.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
            objReadermesi = objCommandmesi.ExecuteReader
            ' As in riempimesi, the loop reads exactly NUMEROFATTURE rows from the second query.
            For g = 0 To NUMEROFATTURE - 1
                objReadermesi.Read()
                ComboBox7.Items.Add(objReadermesi.Item(0))
            Next
            objReadermesi.Close()
            ' When the month combo is active, index 0 is selected. That raises
            ' ComboBox7_SelectedIndexChanged, so the first invoice of the month loads immediately.
            If ComboBox9.Enabled = True Then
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
ERRORE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' Nessun errore
        End If
    End Sub

    ''' <summary>
    ''' Discarding every key press means the user can only pick existing entries. The month text
    ''' therefore always matches a value from the database or one of the placeholder texts.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Clears the displayed invoice before the number list is rebuilt, so data from the previous
    ''' month does not stay on screen.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If
        ' The placeholder text means no month has been chosen yet, so the number list is not
        ' loaded. For a real month, riempinumeri may auto-select the first number.
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()

        End If
    End Sub
    Private Sub ComboBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Loads the selected invoice first, then enables the customer combo (ComboBox8). Only after
    ''' that does controlloradiobutton run on the loaded state.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Loads the invoice, then derives row and page counts from the filled grid DataGridView1.
    ''' Button6 is enabled only once an invoice has been loaded.
    ''' </summary>
    Private Sub caricadatifattura()

        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows and the count is rounded up. 21 rows gives Int(1 + 1.05 - 0.01) = 2,
        ' 20 rows gives Int(1.99) = 1, 40 rows gives 2, and 0 rows gives Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True


    End Sub

    ''' <summary>
    ''' Loads one invoice, identified by number, year and numbering, into the form. The steps are:
    ''' header fields, ID, VAT rates, optional Table03 data, date, customer, customer fields, rows,
    ''' and a Table01 description. The invoice ID (ARISCA) is the key for every query after the
    ''' first two.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo ERRORE
        Dim sql As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim NUMCLIENTE As Integer
        Dim objCommandN As MySqlCommand
        Dim objReaderN As MySqlDataReader
        Dim objCommandC As MySqlCommand
        Dim objReaderC As MySqlDataReader
        Dim NUMEROFATTURE As Integer
        Dim ARISCA As Integer
        Dim ObjCOMMANDARISCA As MySqlCommand
        Dim objDataAdapter As MySqlDataAdapter
        Dim objcmd As MySqlCommand
        Dim objrd As MySqlDataReader
        Dim objcmddatavecchia As MySqlCommand
        Dim objrddatavecchia As MySqlDataReader
        Dim objcmddatanuova As MySqlCommand
        Dim objrddatanuova As MySqlDataReader
        Dim ARTIVA As Object
        Dim objCommandaltoc As MySqlCommand
        Dim objReaderaltoc As MySqlDataReader
        ' The form is cleared before loading so fields that are not set below do not keep values
        ' from the previously shown invoice.
        cancellafattura()
        Dim objCommandaltadescr As MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand = New MySqlCommand
        objCommand.Connection = objConnection
        ComboBox1.Enabled = True
        sql = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,IPC,MarchioCE FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        objcmd = New MySqlCommand(sql, objConnection)
        objcmd.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objcmd.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objcmd.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        objrd = objcmd.ExecuteReader
        objrd.Read()
        ComboBox4.Text = objrd(0).ToString
        TextBox15.Text = objrd(1).ToString
        TextBox16.Text = objrd(2).ToString
        TextBox17.Text = objrd(3).ToString
        ARTIVA = objrd(4).ToString
        ' IPC is compared as a number (1 = checked). MarchioCE is compared as the text "SI".
        If objrd(5) = 1 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If
        If objrd(6).ToString = "SI" Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        objrd.Close()
        ' The numeric ID is fetched here because IvaFatture, Table03, ClienteFattura and Table01
        ' are all keyed by it rather than by number, year and numbering.
        sql = "SELECT ID FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        objcmd = New MySqlCommand(sql, objConnection)
        objcmd.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objcmd.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objcmd.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        objrd = objcmd.ExecuteReader
        objrd.Read()
        ARISCA = CInt(objrd(0))
        objrd.Close()
        ' RiempicomboIVA may open the connection and leaves it open. It falls back to FIVA1 to
        ' FIVA4 if this invoice has no rate row.
        RiempicomboIVA(ARISCA)
        ' The extra data from Table03 is looked up only when the invoice's ARTIVA field is
        ' non-empty. ComboBox6 and TextBox13 are shown only if a matching row exists.
        If ARTIVA <> "" Then
            sql = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & ARISCA & "'"
            objCommandaltoc = New MySqlCommand(sql, objConnection)
            objReaderaltoc = objCommandaltoc.ExecuteReader
            If objReaderaltoc.Read() Then
                ComboBox6.Visible = True
                TextBox13.Visible = True
                TextBox13.Text = objReaderaltoc(1).ToString
                ComboBox6.Text = objReaderaltoc(0).ToString
            End If
            objReaderaltoc.Close()
        End If
        ' Re-checks the connection state before the next queries, in case a called method closed
        ' it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The same Giorno value is read twice: once as text for TextBox1, once into the form-level
        ' GIORNO.
        sql = "SELECT Giorno FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        objcmddatavecchia = New MySqlCommand(sql, objConnection)
        objcmddatavecchia.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objcmddatavecchia.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objcmddatavecchia.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        objrddatavecchia = objcmddatavecchia.ExecuteReader
        objrddatavecchia.Read()
        TextBox1.Text = objrddatavecchia(0).ToString
        objrddatavecchia.Close()

        sql = "SELECT Giorno FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        objcmddatanuova = New MySqlCommand(sql, objConnection)
        objcmddatanuova.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objcmddatanuova.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objcmddatanuova.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        objrddatanuova = objcmddatanuova.ExecuteReader
        objrddatanuova.Read()
        GIORNO = objrddatanuova(0)
        objrddatanuova.Close()
        NUMCLIENTE = 0

        ' Counting first decides between showing the stored customer and creating a placeholder
        ' customer row.
        sql = "SELECT count(*) FROM ClienteFattura WHERE Fattura = " & ARISCA & ""

        objCommandN = New MySqlCommand(sql, objConnection)
        objReaderN = objCommandN.ExecuteReader
        objReaderN.Read()
        NUMEROFATTURE = objReaderN.Item(0)
        objReaderN.Close()
        If NUMEROFATTURE > 0 Then

            sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & ARISCA & ""
            objCommandC = New MySqlCommand(sql, objConnection)
            objReaderC = objCommandC.ExecuteReader
            objReaderC.Read()

            ' The text must match a ComboBox8 entry exactly. The formats are "RagSociale (Cognome
            ' Nome)", "Cognome Nome", or RagSociale alone.
            If objReaderC(0).ToString <> "" And objReaderC(1).ToString <> "" Then

                ' For example, RagSociale "Alfa Srl", Cognome "Rossi", Nome "Mario" gives the item
                ' "Alfa Srl (Rossi Mario)".
                ComboBox8.SelectedItem = objReaderC(0).ToString & " (" & objReaderC(1).ToString & " " & objReaderC(2).ToString & ")"

            ElseIf objReaderC(0).ToString = "" And objReaderC(1).ToString <> "" Then

                ComboBox8.SelectedItem = objReaderC(1).ToString & " " & objReaderC(2).ToString

            Else

                ComboBox8.SelectedItem = objReaderC(0).ToString

            End If

            objReaderC.Close()

        Else

            ' Creates a placeholder customer ("Nessun Dato", Intestazione 'R') for an invoice with
            ' none. This guarantees that the unconditional SELECT below finds a row.
            sql = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & ARISCA & ",'Nessun Dato','','','','','','','','','','','R')"
            ObjCOMMANDARISCA = New MySqlCommand(sql, objConnection)
            objDataAdapter = ObjCOMMANDARISCA.ExecuteScalar

        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' This read runs in both branches, so the text boxes are filled from either the stored
        ' customer or the placeholder just inserted.
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & ARISCA & ""
        objCommand = New MySqlCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()

        TextBox20.Text = objReader.Item(0).ToString
        TextBox19.Text = objReader.Item(1).ToString
        TextBox21.Text = objReader.Item(2).ToString
        ' The fields are not read in column order. Index 6 is Città, 3 Via, 4 N, 5 CAP, 9 Stato, 7
        ' Piva, 8 CF, 10 Provincia. Intestazione (11) is not shown here.
        TextBox3.Text = objReader.Item(6).ToString
        TextBox4.Text = objReader.Item(3).ToString
        TextBox5.Text = objReader.Item(4).ToString
        TextBox7.Text = objReader.Item(5).ToString
        TextBox18.Text = objReader.Item(9).ToString
        TextBox8.Text = objReader.Item(7).ToString
        TextBox9.Text = objReader.Item(8).ToString
        TextBox22.Text = objReader.Item(10).ToString
        objReader.Close()
        ' NUMCLIENTE is set to 1 just before the test, so riempicampicliente always runs at this
        ' point.
        NUMCLIENTE = 1
        If NUMCLIENTE = 1 Then

            riempicampicliente()

        End If
        ' The invoice rows are loaded after the customer fields. caricadatifattura then counts
        ' them from DataGridView1.
        riempirighefattura()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim x As Integer
        ' The description in Table01 is optional. Its rows are counted first, and only the first
        ' CampoA2 is shown when any exist.
        sql = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & ARISCA & "'"
        objCommandaltadescr = New MySqlCommand(sql, objConnection)
        objReaderaltoc = objCommandaltadescr.ExecuteReader
        objReaderaltoc.Read()
        x = CInt(objReaderaltoc(0))
        objReaderaltoc.Close()
        If x > 0 Then
            sql = "SELECT CampoA2 FROM Table01 WHERE CampoA1='" & ARISCA & "'"
            objCommandaltadescr = New MySqlCommand(sql, objConnection)
            objReaderaltoc = objCommandaltadescr.ExecuteReader
            objReaderaltoc.Read()
            TextBox23.Text = objReaderaltoc(0).ToString
            objReaderaltoc.Close()
        End If

        ' Normal exit closes the connection that this method or RiempicomboIVA opened.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
ERRORE:
        ' Unlike riempimesi and riempinumeri, this error path closes the shared connection before
        ' reporting.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' Nessun errore
        End If
    End Sub
    ''' <summary>
    ''' Shows the invoice's four VAT rates in column 1 of the first four rows of DataGridView2 and
    ''' passes them to riempiiva. DataGridView2 must already have at least four rows.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objReaderIVA As MySqlDataReader = Nothing
        Try
            Dim objCommandIVA As MySqlCommand
            Dim sqlIVA
            sqlIVA = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            objCommandIVA = New MySqlCommand(sqlIVA, objConnection)
            objReaderIVA = objCommandIVA.ExecuteReader
            ' If no IvaFatture row matches, Read returns False and reading a field throws. Control
            ' then goes to the Catch, which uses the default rates.
            objReaderIVA.Read()
            DataGridView2.Rows(0).Cells(1).Value = objReaderIVA(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objReaderIVA(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objReaderIVA(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objReaderIVA(3) & "%"
            riempiiva(objReaderIVA(0), objReaderIVA(1), objReaderIVA(2), objReaderIVA(3))
            objReaderIVA.Close()
        Catch ex As Exception
            If objReaderIVA IsNot Nothing AndAlso Not objReaderIVA.IsClosed Then
                objReaderIVA.Close()
            End If
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
End Class
