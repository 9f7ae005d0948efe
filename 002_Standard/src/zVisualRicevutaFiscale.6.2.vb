' Lets the user pick a stored fiscal receipt step by step and loads it into the form, going from
' year to month to receipt number. The year in ComboBox1 filters the distinct months listed in
' ComboBox9. Choosing a month lists that month's receipt numbers in ComboBox7. Choosing a number
' runs caricadatifattura, which calls riempifattura to fill payment, VAT, customer, row and note
' controls from several MySQL tables, all keyed by the receipt's ID. Every routine shares
' objConnection: it is opened only when closed and closed again at the end. Failures under On
' Error are shown to the user and appended to Error.log in the application folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Math
Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills ComboBox9 with the months that have receipts in the year typed in ComboBox1. A count
    ''' query runs first and decides whether the list is enabled with the "Selezionare" prompt or
    ''' disabled with a "no receipts" message.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errorhandler

        Dim objCommand As MySqlCommand
        Dim intRowCount As Integer
        Dim objDataReader As MySqlDataReader

        Dim objComando As New MySqlCommand
        Dim stringa As String

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objComando.Connection = objConnection

        ' The derived table T makes count(*) return the number of distinct months, not the number
        ' of receipts.
        stringa = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@Anno) AS T"

        objCommand = New MySqlCommand(stringa, objConnection)
        objCommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        intRowCount = objDataReader(0)
        objDataReader.Close()

        ' The list is cleared before the count is tested, so a year with no receipts leaves no
        ' months from an earlier year.
        ComboBox9.Items.Clear()
        If intRowCount <> 0 Then
            stringa = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@Anno) AS T"

            Dim objCommand2 As New MySqlCommand(stringa, objConnection)
            objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim objDataReader2 As MySqlDataReader = objCommand2.ExecuteReader

            ' Reads exactly as many rows as the count query returned, calling Read once per
            ' expected month.
            For i As Integer = 0 To intRowCount - 1
                objDataReader2.Read()
                ComboBox9.Items.Add(objDataReader2(0))
            Next
            objDataReader2.Close()

            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna Ricevuta Fiscale"
            ComboBox9.Enabled = False
        End If

        ' Only the success path closes the connection here; the error branch below leaves it in
        ' whatever state the failure left.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' On success execution falls through into this label, but Err.Number is still zero, so nothing is
' reported.
errorhandler:
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim oEventLog As String = Application.StartupPath + "\Error.log"
            ' Appends one line per error with day, month, year, hour and minute, none of them
            ' zero-padded, followed by the error number, Erl, form name and description.
            File.AppendAllText(oEventLog, _
               DateTime.Now.Day.ToString & "/" & _
               DateTime.Now.Month.ToString & "/" & _
               DateTime.Now.Year.ToString & " Ora:" & _
               DateTime.Now.Hour & ":" & _
               DateTime.Now.Minute & " - Error Number: " & _
               Err.Number & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as riempimesi, one level down: it fills ComboBox7 with the receipt numbers for
    ''' the year in ComboBox1 and the month in ComboBox9.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errorhandler

        Dim objCommand As MySqlCommand
        Dim intRowCount As Integer
        Dim objDataReader As MySqlDataReader

        Dim objComando As New MySqlCommand
        Dim stringa As String

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objComando.Connection = objConnection

        ' The month is matched using ComboBox9's displayed text, so this only finds rows after a
        ' real month has been chosen rather than a placeholder.
        stringa = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"

        objCommand = New MySqlCommand(stringa, objConnection)
        objCommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        intRowCount = objDataReader(0)
        objDataReader.Close()

        ComboBox7.Items.Clear()

        If intRowCount <> 0 Then
            stringa = "SELECT Numero FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"

            Dim objCommand2 As New MySqlCommand(stringa, objConnection)
            objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objCommand2.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim objDataReader2 As MySqlDataReader = objCommand2.ExecuteReader

            For i As Integer = 0 To intRowCount - 1
                objDataReader2.Read()
                ComboBox7.Items.Add(objDataReader2(0))
            Next
            objDataReader2.Close()

            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna Ricevuta Fiscale"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errorhandler:
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim oEventLog As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(oEventLog, _
               DateTime.Now.Day.ToString & "/" & _
               DateTime.Now.Month.ToString & "/" & _
               DateTime.Now.Year.ToString & " Ora:" & _
               DateTime.Now.Hour & ":" & _
               DateTime.Now.Minute & " - Error Number: " & _
               Err.Number & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' The "Selezionare" guard stops the prompt text from being run as a month query.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            ' cancellafattura runs after the number list is rebuilt, so the fields of the receipt
            ' shown before are cleared when the month changes.
            cancellafattura()
        End If
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
    End Sub
    ''' <summary>
    ''' Loads the selected receipt, then records its row count and page count for later use, and
    ''' enables Button6 only once a receipt is loaded.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages of 20 rows, rounded up for any positive count: 20 rows gives Int(1 + 1 - 0.01) =
        ' 1, 21 rows gives Int(2.04) = 2, 41 rows gives 3. With 0 rows the result is Int(0.99) =
        ' 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub



    ''' <summary>
    ''' Shows the receipt's four VAT rates, with a "%" suffix, in column 1 of DataGridView2 rows 0
    ''' to 3, and passes the same values to riempiiva. It does not close the connection, so
    ''' riempifattura can keep using it afterwards.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objDataReader As MySqlDataReader = Nothing
        Try
            Dim stringa = "SELECT iva1,iva2,iva3,iva4 FROM IvaRicFisc WHERE IDfattura=" & IDF & ""
            Dim objcommand As New MySqlCommand(stringa, objConnection)
            objDataReader = objcommand.ExecuteReader
            objDataReader.Read()
            DataGridView2.Rows(0).Cells(1).Value = objDataReader(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objDataReader(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objDataReader(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objDataReader(3) & "%"
            riempiiva(objDataReader(0), objDataReader(1), objDataReader(2), objDataReader(3))
            objDataReader.Close()
        Catch ex As Exception
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole receipt view for the number in ComboBox7 and year in ComboBox1. The ID
    ''' read here keys every later lookup: VAT rates, optional notes, customer and extra text.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errorhandler
        cancellafattura()

        Dim objComando As New MySqlCommand
        Dim stringa As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objComando.Connection = objConnection

        ' The receipt is found by Numero and Anno only, not by month; if several rows match, only
        ' the first one read is used.
        stringa = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objcommand As New MySqlCommand(stringa, objConnection)
        objcommand.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objDataReader As MySqlDataReader = objcommand.ExecuteReader
        objDataReader.Read()
        ComboBox4.Text = objDataReader(0)
        TextBox15.Text = objDataReader(1)
        TextBox16.Text = objDataReader(2)
        TextBox17.Text = objDataReader(3)
        ARTIVA = objDataReader(4).ToString
        objDataReader.Close()

        ' The ID feeds the VAT, Table03RF, customer and Table01 queries below.
        stringa = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objcommand15 As New MySqlCommand(stringa, objConnection)
        objcommand15.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcommand15.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objDataReader15 As MySqlDataReader = objcommand15.ExecuteReader
        objDataReader15.Read()
        Dim IDF As Integer = objDataReader15(0)
        objDataReader15.Close()
        RiempicomboIVA(IDF)

        ' The Table03RF note controls are made visible and filled only when ARTIVA is non-empty;
        ' otherwise their state is left as it was.
        If ARTIVA <> "" Then
            stringa = "SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" & IDF & "'"
            Dim objcommand44 As New MySqlCommand(stringa, objConnection)
            Dim objDataReader4444 As MySqlDataReader = objcommand44.ExecuteReader
            objDataReader4444.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = objDataReader4444(1).ToString
            ComboBox6.Text = objDataReader4444(0).ToString
            objDataReader4444.Close()
        End If

        ' Reopened if closed so the next query works whatever state the preceding calls leave the
        ' connection in.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        stringa = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objcommand8 As New MySqlCommand(stringa, objConnection)
        objcommand8.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcommand8.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objDataReader8 As MySqlDataReader = objcommand8.ExecuteReader
        objDataReader8.Read()
        GIORNO = objDataReader8(0)
        objDataReader8.Close()

        Dim SISTEMACLIENTE As Integer = 0
        'Selezione Combo Intestazione Cliente Effettiva
        '*******************************************************
        stringa = "SELECT RagSociale,Cognome,Nome FROM ClienteRicevutaFiscale WHERE Fattura=" & IDF & ""
        Dim objcommand10 As New MySqlCommand(stringa, objConnection)
        Dim objDataReader10 As MySqlDataReader = objcommand10.ExecuteReader
        objDataReader10.Read()

        ' Builds the same display text the customer list uses. Both company name and surname give
        ' "Company (Surname Name)". Only a surname gives "Surname Name". Any other case uses the
        ' company name alone.
        If objDataReader10(0).ToString <> "" And objDataReader10(1).ToString <> "" Then
            ComboBox8.SelectedItem = objDataReader10(0).ToString & " (" & objDataReader10(1).ToString & " " & objDataReader10(2).ToString & ")"
        ElseIf objDataReader10(0).ToString = "" And objDataReader10(1).ToString <> "" Then
            ComboBox8.SelectedItem = objDataReader10(1).ToString & " " & objDataReader10(2).ToString
        Else
            ComboBox8.SelectedItem = objDataReader10(0).ToString
        End If

        objDataReader10.Close()

        'Inserimento Cliente in Fattura se Archivio Continuativo
        '*********************************************************
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Column indexes do not follow textbox order. For example, CAP (5) goes to TextBox3 and
        ' Via (3) goes to TextBox5, so check both lists before changing either.
        stringa = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & IDF & ""
        Dim objcommand3 As New MySqlCommand(stringa, objConnection)
        Dim objDataReader3 As MySqlDataReader = objcommand3.ExecuteReader
        objDataReader3.Read()
        TextBox20.Text = objDataReader3(0).ToString
        TextBox19.Text = objDataReader3(1).ToString
        TextBox21.Text = objDataReader3(2).ToString
        TextBox3.Text = objDataReader3(5).ToString
        TextBox4.Text = objDataReader3(4).ToString
        TextBox5.Text = objDataReader3(3).ToString
        TextBox7.Text = objDataReader3(6).ToString
        TextBox18.Text = objDataReader3(7).ToString
        TextBox8.Text = objDataReader3(8).ToString
        TextBox9.Text = objDataReader3(9).ToString
        TextBox22.Text = objDataReader3(10).ToString

        objDataReader3.Close()

        SISTEMACLIENTE = 1

        If SISTEMACLIENTE = 1 Then
            riempicampicliente()
        End If

        ' Invoice rows are loaded after the customer fields; caricadatifattura reads
        ' DataGridView1's row count only after this returns.
        riempirighefattura()

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' count(CampoA8) counts only non-NULL CampoA8 values, and TextBox23 is filled from the
            ' first matching row only when that count is positive.
            stringa = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & IDF & "'"
            Dim objcommand555 As New MySqlCommand(stringa, objConnection)
            Dim objDataReader345 As MySqlDataReader = objcommand555.ExecuteReader
            objDataReader345.Read()
            Dim RRR As Integer = objDataReader345(0)
            objDataReader345.Close()

        If RRR > 0 Then
            stringa = "SELECT CampoA8 FROM Table01 WHERE CampoA7='" & IDF & "'"
            Dim objcommand55 As New MySqlCommand(stringa, objConnection)
            Dim objDataReader34 As MySqlDataReader = objcommand55.ExecuteReader
            objDataReader34.Read()
            TextBox23.Text = objDataReader34(0).ToString
            objDataReader34.Close()
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Unlike the other handlers, this one closes the connection before reporting, so a failed load
' does not leave it open.
errorhandler:
        If Not Err.Number = 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim oEventLog As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(oEventLog, _
               DateTime.Now.Day.ToString & "/" & _
               DateTime.Now.Month.ToString & "/" & _
               DateTime.Now.Year.ToString & " Ora:" & _
               DateTime.Now.Hour & ":" & _
               DateTime.Now.Minute & " - Error Number: " & _
               Err.Number & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
