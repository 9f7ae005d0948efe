' Loads a saved quote from MySQL into this form. Choosing a month lists the quote numbers for the
' chosen year and month, and choosing a number fills in the payment, the ST/SIN/SIM values, the
' VAT rates, the customer fields and the invoice rows. Control flows from the ComboBox9 change to
' riempinumeri, then from the ComboBox7 change to caricadatifattura and riempifattura, which in
' turn calls RiempicomboIVA and the customer and row loaders. All steps share objConnection: each
' opens it only when it is closed, and after a call that can close it the state is checked again
' before the next query. Missing ClientePreventivo and IntestazionePreventivi rows for the quote
' are inserted during the load, so the reads that follow find a row.
Imports MySql.Data.MySqlClient

Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of the selected quote, read from Preventivi.Giorno in riempifattura.
    ''' </summary>
    Dim GIORNO As Integer
    ''' <summary>
    ''' Fallback rate for row 0 of DataGridView2's VAT column, used by RiempicomboIVA when the
    ''' quote's IvaPreventivi row can't be read; FIVA2 to FIVA4 do the same for rows 1 to 3.
    ''' </summary>
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer

    ''' <summary>
    ''' ComboBox9 is the month filter, ComboBox7 lists quote numbers for the chosen year and month,
    ''' and ComboBox8 shows the quote's customer.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' TextBox15 to TextBox17 take the quote's ST, SIN and SIM values; TextBox18 to TextBox22,
    ''' TextBox5, TextBox7 and TextBox9 take customer fields; TextBox23 takes CampoA6 from Table01.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox

#Region "Funzioni Utili"

    ''' <summary>
    ''' Fills ComboBox7 with the Numero of each quote whose Anno and Mese equal ComboBox1 and
    ''' ComboBox9. The row count is read first and then sets how many rows the loop reads; a count
    ''' of zero disables the combo and shows a placeholder text instead.
    ''' </summary>
    Private Sub riempinumeri()
        ' Errors jump to ERR; the normal path also falls through to that label, so the handler
        ' acts only when Err.Number is non-zero.
        On Error GoTo ERR
        Dim objCommand As New MySqlCommand
        ' Opening an already open connection throws, so it is opened only when closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
        Dim objCommand1 As New MySqlCommand(strSQL, objConnection)
        objCommand1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Dim dr1 As MySqlDataReader
        dr1 = objCommand1.ExecuteReader
        ' count(*) returns exactly one row, so a single Read is enough.
        dr1.Read()
        Dim Righe As Integer
        Righe = dr1(0)
        dr1.Close()
        ' Cleared before refilling so a new month doesn't append to the previous month's numbers.
        ComboBox7.Items.Clear()
        If Righe <> 0 Then
            strSQL = "SELECT Numero FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
            Dim objCommand2 As New MySqlCommand(strSQL, objConnection)
            objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objCommand2.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim dr2 As MySqlDataReader
            dr2 = objCommand2.ExecuteReader
            For i As Integer = 0 To (Righe - 1)
                dr2.Read()
                ComboBox7.Items.Add(dr2(0))
            Next
            dr2.Close()
            ' Setting SelectedIndex to 0 raises ComboBox7_SelectedIndexChanged, which loads the
            ' first quote at once; with ComboBox9 disabled the user must pick a number.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna preventivo"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ERR:
        ' Shows the error number, then appends to Error.log in the startup folder a line with
        ' day/month/year, hour:minute, the error number, Err.Erl, the form name and the
        ' description; AppendAllText creates the file if it is missing.
        If Err.Number <> 0 Then
            ' An open reader blocks further commands on the connection, so it is closed before the
            ' connection itself.
            If dr1 IsNot Nothing AndAlso Not dr1.IsClosed Then dr1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ScriviErroriPath As String
            ScriviErroriPath = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(ScriviErroriPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
#End Region

#Region "Combo Preventivo"
    ''' <summary>
    ''' Discarding every key leaves the text limited to list items, which the queries compare with
    ''' stored values.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' A month change clears the shown quote and, unless the placeholder "Selezionare" is chosen,
    ''' rebuilds the number list.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' Clearing is needed only when a quote may already be displayed, that is when ComboBox7 is
        ' enabled.
        If ComboBox7.Enabled = True Then : cancellafattura() : End If
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Picking a number loads that quote, then enables the customer combo; controlloradiobutton
    ''' runs only after the load.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub
#End Region

#Region "Fattura"
    ''' <summary>
    ''' Loads the quote, then derives paging at 20 rows per page as Int(1 + rows/20 - 0.01); the
    ''' -0.01 keeps exact multiples from adding a page. For 20 rows, 1 + 1 - 0.01 = 1.99 gives 1
    ''' page; for 21 rows, 2.04 gives 2; for 0 rows, 0.99 gives 0.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - (0.01)))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the quote's four VAT rates, suffixed with "%", into column 1 of DataGridView2 rows 0
    ''' to 3 and passes them to riempiiva. On any exception, including a missing IvaPreventivi row
    ''' that makes Dar6(0) fail after Read returns false, it uses FIVA1 to FIVA4 instead and closes
    ''' the connection, which is why riempifattura checks the state afterwards. On success the
    ''' connection stays open.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim StrSql As Object
            StrSql = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=@IDF"
            Dim objCommand7 As New MySqlCommand(StrSql, objConnection)
            objCommand7.Parameters.AddWithValue("@IDF", IDF)
            Dim Dar6 As MySqlDataReader
            Dar6 = objCommand7.ExecuteReader
            Dar6.Read()
            DataGridView2.Rows(0).Cells(1).Value = Dar6(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = Dar6(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = Dar6(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = Dar6(3) & "%"
            riempiiva(Dar6(0), Dar6(1), Dar6(2), Dar6(3))
            Dar6.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the quote identified by ComboBox7 (Numero) and ComboBox1 (Anno). Its Preventivi ID,
    ''' read once, keys every later lookup: VAT rates, customer, header and the Table01 value.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo ERR
        ' Clears the previous quote so fields not set below don't keep old values.
        cancellafattura()
        Dim objCommand2 As MySqlCommand
        Dim objCommand1 As MySqlCommand
        Dim objCommand5 As MySqlCommand
        Dim objCommand6 As MySqlCommand
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        ComboBox1.Enabled = True
        Dim strSQL As String
        strSQL = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim dr1 As MySqlDataReader
        Dim ARTIVA As Object
        objCommand2 = New MySqlCommand(strSQL, objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        ' Only the first row read is used, here and in the ID lookup, if several quotes share
        ' Numero and Anno.
        dr1 = objCommand2.ExecuteReader
        dr1.Read()
        ComboBox4.Text = dr1(0)
        TextBox15.Text = dr1(1)
        TextBox16.Text = dr1(2)
        TextBox17.Text = dr1(3)
        ARTIVA = dr1(4).ToString
        dr1.Close()
        Dim IDPreventivo As Integer
        strSQL = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand6 = New MySqlCommand(strSQL, objConnection)
        objCommand6.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand6.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim dr6 As MySqlDataReader
        dr6 = objCommand6.ExecuteReader
        dr6.Read()
        IDPreventivo = dr6(0)
        dr6.Close()
        RiempicomboIVA(IDPreventivo)
        If ARTIVA <> "" Then
        End If
        ' RiempicomboIVA closes the connection when it falls back, so it may need reopening here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT Giorno FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand5 = New MySqlCommand(strSQL, objConnection)
        objCommand5.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand5.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim dr3 As MySqlDataReader
        dr3 = objCommand5.ExecuteReader
        dr3.Read()
        GIORNO = dr3(0)
        dr3.Close()
        Dim OK As Integer
        OK = 0
        Dim pp As Integer
        strSQL = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=@Fattura"
        Dim AaaFatture As New MySqlCommand(strSQL, objConnection)
        AaaFatture.Parameters.AddWithValue("@Fattura", IDPreventivo)
        Dim AaaFatture1 As MySqlDataReader
        AaaFatture1 = AaaFatture.ExecuteReader
        AaaFatture1.Read()
        pp = AaaFatture1(0)
        AaaFatture1.Close()
        ' No customer row yet: insert a placeholder with "Dati non corretti" names and
        ' Intestazione "R" so the customer reads below find a row.
        If pp <= 0 Then
            strSQL = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@Fattura,'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
            Dim cmd As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            cmd.Parameters.AddWithValue("@Fattura", IDPreventivo)
            Dim dre As MySqlDataAdapter = cmd.ExecuteScalar()
        End If
        Dim pp2 As Integer
        strSQL = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=@Fattura"
        Dim AaaFatture2 As New MySqlCommand(strSQL, objConnection)
        AaaFatture2.Parameters.AddWithValue("@Fattura", IDPreventivo)
        Dim AaaFatture3 As MySqlDataReader
        AaaFatture3 = AaaFatture2.ExecuteReader
        AaaFatture3.Read()
        pp2 = AaaFatture3(0)
        AaaFatture3.Close()
        ' No header row yet: copy the company data into a header for this quote. Only when
        ' DatiPreventivi holds exactly one row are its columns copied; with zero or several rows a
        ' header with empty fields is inserted.
        If pp2 <= 0 Then
            strSQL = "SELECT count(*) FROM DatiPreventivi"
            Dim ObjMulti6 As New MySqlCommand(strSQL, objConnection)
            Dim Dar2 As MySqlDataReader
            Dar2 = ObjMulti6.ExecuteReader
            Dar2.Read()
            Dim rT As Object
            rT = Dar2(0)
            Dar2.Close()
            If rT = 1 Then
                strSQL = "SELECT * FROM DatiPreventivi"
                Dim objCommand13 As New MySqlCommand(strSQL, objConnection)
                Dim dr7 As MySqlDataReader
                dr7 = objCommand13.ExecuteReader
                dr7.Read()
                Dim Nomeppr As String
                Dim viappr As String
                Dim Numeroppr As String
                Dim Capppr As String
                Dim Cittappr As String
                Dim Statoppr As String
                Dim Pivappr As String
                Dim CFppr As String
                Dim Regppr As String
                Dim Lppppr As String
                ' Columns are read by position from SELECT *, skipping column 0: 1 Nome, 2 Via, 3
                ' N, 4 CAP, 5 Citta, 6 Stato, 7 Piva, 8 CF, 9 Reg, 10 Logo, so reordering
                ' DatiPreventivi's columns shifts these values.
                Nomeppr = dr7(1).ToString
                viappr = dr7(2).ToString
                Numeroppr = dr7(3).ToString
                Capppr = dr7(4).ToString
                Cittappr = dr7(5).ToString
                Statoppr = dr7(6).ToString
                Pivappr = dr7(7).ToString
                CFppr = dr7(8).ToString
                Regppr = dr7(9).ToString
                Lppppr = dr7(10).ToString
                dr7.Close()
                strSQL = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
                Dim cmdppfPP As New MySqlCommand(strSQL, objConnection)
                cmdppfPP.Parameters.AddWithValue("@Fattura", IDPreventivo)
                cmdppfPP.Parameters.AddWithValue("@Nome", Nomeppr)
                cmdppfPP.Parameters.AddWithValue("@Via", viappr)
                cmdppfPP.Parameters.AddWithValue("@N", Numeroppr)
                cmdppfPP.Parameters.AddWithValue("@CAP", Capppr)
                cmdppfPP.Parameters.AddWithValue("@Citta", Cittappr)
                cmdppfPP.Parameters.AddWithValue("@Stato", Statoppr)
                cmdppfPP.Parameters.AddWithValue("@Piva", Pivappr)
                cmdppfPP.Parameters.AddWithValue("@CF", CFppr)
                cmdppfPP.Parameters.AddWithValue("@Reg", Regppr)
                cmdppfPP.Parameters.AddWithValue("@Logo", Lppppr)
                Dim dreppfPP As MySqlDataAdapter = cmdppfPP.ExecuteScalar()
            Else
                strSQL = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,'','','','','','','','','','')"
                Dim cmdppF As New MySqlCommand(strSQL, objConnection)
                cmdppF.Parameters.AddWithValue("@Fattura", IDPreventivo)
                Dim dreppf As MySqlDataAdapter = cmdppF.ExecuteScalar()
            End If
        End If
        strSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=@Fattura"
        objCommand1 = New MySqlCommand(strSQL, objConnection)
        objCommand1.Parameters.AddWithValue("@Fattura", IDPreventivo)
        Dim dr9 As MySqlDataReader
        dr9 = objCommand1.ExecuteReader
        dr9.Read()
        ' An empty RagSociale gives "Cognome Nome"; otherwise "RagSociale (Cognome Nome)", for
        ' example RagSociale "X", Cognome "A", Nome "B" gives "X (A B)".
        If dr9(0).ToString = "" Then
            ComboBox8.SelectedItem = dr9(1).ToString & " " & dr9(2).ToString
        Else
            ComboBox8.SelectedItem = dr9(0).ToString & " (" & dr9(1).ToString & " " & dr9(2).ToString & ")"
        End If
        dr9.Close()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'STRINGA X IL CLIENTE'
        strSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=@Fattura"
        ' Indexes follow the SELECT list: TextBox3 gets Città (6), TextBox4 Via (3), TextBox5 N
        ' (4), TextBox7 CAP (5), TextBox8 Piva (7), TextBox22 Provincia (10); Intestazione (11) is
        ' not shown.
        objCommand = New MySqlCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@Fattura", IDPreventivo)
        Dim dr5 As MySqlDataReader
        dr5 = objCommand.ExecuteReader
        dr5.Read()
        TextBox20.Text = dr5(0).ToString
        TextBox19.Text = dr5(1).ToString
        TextBox21.Text = dr5(2).ToString
        TextBox3.Text = dr5(6).ToString
        TextBox4.Text = dr5(3).ToString
        TextBox5.Text = dr5(4).ToString
        TextBox7.Text = dr5(5).ToString
        TextBox18.Text = dr5(9).ToString
        TextBox8.Text = dr5(7).ToString
        TextBox9.Text = dr5(8).ToString
        TextBox22.Text = dr5(10).ToString
        dr5.Close()
        OK = 1
        ' OK is set to 1 just above, so riempicampicliente runs on every load that reaches this
        ' point.
        If OK = 1 Then
            riempicampicliente()
        End If
        ' Fills the invoice rows; caricadatifattura counts DataGridView1's rows after this
        ' returns.
        riempirighefattura()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cv As Integer
        ' count(CampoA6) counts only non-null values, so TextBox23 changes only when some row with
        ' CampoA5 equal to the ID, passed as text, has a non-null CampoA6; it then takes CampoA6
        ' from the first row read.
        strSQL = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5=@CampoA5"
        Dim AaaFa As New MySqlCommand(strSQL, objConnection)
        AaaFa.Parameters.AddWithValue("@CampoA5", CStr(IDPreventivo))
        Dim AaaFa1 As MySqlDataReader
        AaaFa1 = AaaFa.ExecuteReader
        AaaFa1.Read()
        cv = AaaFa1(0)
        AaaFa1.Close()
        If cv > 0 Then
            strSQL = "SELECT CampoA6 FROM Table01 WHERE CampoA5=@CampoA5"
            Dim AaaFa4 As New MySqlCommand(strSQL, objConnection)
            AaaFa4.Parameters.AddWithValue("@CampoA5", CStr(IDPreventivo))
            Dim AaaFa5 As MySqlDataReader
            AaaFa5 = AaaFa4.ExecuteReader
            AaaFa5.Read()
            TextBox23.Text = AaaFa5(0).ToString
            AaaFa5.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ERR:
        ' Same reporting as in riempinumeri; here only the connection is closed before the
        ' message.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ScriviErroriPath As String
            ScriviErroriPath = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(ScriviErroriPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
#End Region

End Class
