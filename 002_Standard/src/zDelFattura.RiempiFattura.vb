' Fills an invoice-lookup form from MySQL as a cascade. riempimesi lists the Mese values for the
' Anno in ComboBox1 and the Numerazione in ComboBox10. Choosing a Mese lists invoice numbers.
' Choosing a number loads the invoice header, IVA rates, client data, rows and payment text into
' the form's controls. Every query runs on the shared objConnection, which each routine opens when
' it is closed and closes when it finishes. After calling helpers, the caller checks the
' connection again and reopens it if needed. The On Error routines close the connection, show a
' message and append one line to Error.log in the application's startup folder.
Imports MySql.Data.MySqlClient
Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

#Region "DataBase"

#End Region
#Region "Sub Nuove"
    ''' <summary>
    ''' Holds the Giorno column of the most recently loaded invoice; riempifattura overwrites it on
    ''' every load.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' Rebuilds ComboBox9 from the distinct Mese values for the current Anno and Numerazione, or
    ''' disables it with "Nessuna fattura" when there are none.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo traperror
        Dim cmd As New MySqlCommand()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        ' Counting first lets the code choose between the empty branch and the fill branch, and
        ' the count also bounds the read loop below.
        Dim stre As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=@anno AND Numerazione=@numerazione) as T1"
        Dim cmde As New MySqlCommand(stre, objConnection)
        cmde.Parameters.AddWithValue("@anno", ComboBox1.Text)
        cmde.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        Dim sdre As MySqlDataReader = cmde.ExecuteReader
        sdre.Read()
        Dim nume As Integer = (sdre(0))
        sdre.Close()
        ComboBox9.Items.Clear()
        If nume <> 0 Then
            stre = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=@anno AND Numerazione=@numerazione) as T1"
            Dim cmdr As New MySqlCommand(stre, objConnection)
            cmdr.Parameters.AddWithValue("@anno", ComboBox1.Text)
            cmdr.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
            Dim sdr As MySqlDataReader = cmdr.ExecuteReader
            ' Reads exactly nume rows, so the list has one entry per distinct Mese that was
            ' counted.
            For conto = 0 To nume - 1
                sdr.Read()
                ComboBox9.Items.Add(sdr(0))
            Next
            sdr.Close()
            ' "Selezionare" is the placeholder that ComboBox9_SelectedIndexChanged checks for in
            ' order to ignore a selection.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
traperror:
        ' Closes the connection before reporting, so a failed query does not leave it open for the
        ' next routine.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim path As String = Application.StartupPath & "\Error.log"
        ' The log line has the form day/month/year Ora:hour:minute, then Err.Number, Err.Erl, the
        ' form name and Err.Description. Minutes are not zero-padded, so 9:05 is written as 9:5.
        IO.File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox7 with every Numero in Fatture that matches the current Anno, Mese (the
    ''' text of ComboBox9) and Numerazione.
    ''' </summary>
    Private Sub riempinumeri()
        Dim stre As String
        On Error GoTo traperror

        Dim cmd As New MySqlCommand()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        stre = "SELECT count(*) FROM Fatture WHERE Anno=@anno AND Mese=@mese AND Numerazione=@numerazione"
        Dim cmde As New MySqlCommand(stre, objConnection)
        cmde.Parameters.AddWithValue("@anno", ComboBox1.Text)
        cmde.Parameters.AddWithValue("@mese", ComboBox9.Text)
        cmde.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        Dim sdre As MySqlDataReader = cmde.ExecuteReader
        sdre.Read()
        Dim nume As Integer = (sdre(0))
        sdre.Close()
        ComboBox7.Items.Clear()
        If nume <> 0 Then
            stre = "SELECT Numero FROM Fatture WHERE Anno=@anno AND Mese=@mese AND Numerazione=@numerazione"
            Dim cmdr As New MySqlCommand(stre, objConnection)
            cmdr.Parameters.AddWithValue("@anno", ComboBox1.Text)
            cmdr.Parameters.AddWithValue("@mese", ComboBox9.Text)
            cmdr.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
            Dim sdr As MySqlDataReader = cmdr.ExecuteReader
            For conto = 0 To nume - 1
                sdr.Read()
                ComboBox7.Items.Add(sdr(0))
            Next
            sdr.Close()
            ' After Items.Clear the index is -1. Setting SelectedIndex to 0 therefore raises
            ' ComboBox7_SelectedIndexChanged, which loads the first invoice at once.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ' With no matching invoices, the combo is disabled and shows the placeholder, so no
            ' invoice load is triggered.
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
traperror:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim path As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
#End Region
#Region "Combo Generali"
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        ' Marks every key press as handled, so the text can change only by choosing from the list.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Clears the shown invoice and repopulates the invoice numbers for the chosen Mese. The
    ''' placeholder text exits early, after the form has already been cleared if ComboBox7 was
    ''' enabled.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If
        If ComboBox9.Text = "Selezionare" Then Exit Sub
        ComboBox7.Enabled = True
        ' Clears again after enabling ComboBox7, so the form is empty even when ComboBox7 started
        ' disabled.
        cancellafattura()
        riempinumeri()
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        ' Blocks typing, as for ComboBox9, so only listed invoice numbers can be selected.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Any change of invoice number reloads the whole invoice and then enables ComboBox8.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub
#End Region
    ''' <summary>
    ''' Loads the selected invoice, then derives the paging values from the row count of
    ''' DataGridView1 at twenty rows per page.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Subtracting 0.01 stops exact multiples from gaining an extra page. For example, 20 rows
        ' give Int(1 + 0.99) = 1, 21 rows give Int(1 + 1.04) = 2, and 0 rows give Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub

#Region "Iva"
    ''' <summary>
    ''' Writes the four IVA rates stored for invoice IDF, each with a "%" suffix, into column 1 of
    ''' the first four rows of DataGridView2, then passes the same values to riempiiva.
    ''' DataGridView2 must already have at least four rows.
    ''' </summary>
    Private Sub RiempicomboIVA(IDF As Integer)
        ' Leaves the connection open on return; riempifattura closes it at the end of its own
        ' work.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sdre As MySqlDataReader = Nothing
        Try
            Dim stre
            stre = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=@id"
            Dim cmde As New MySqlCommand(stre, objConnection)
            cmde.Parameters.AddWithValue("@id", IDF)
            sdre = cmde.ExecuteReader
            sdre.Read()

            DataGridView2.Rows(0).Cells(1).Value = sdre(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = sdre(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = sdre(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = sdre(3) & "%"
            riempiiva(sdre(0), sdre(1), sdre(2), sdre(3))
            sdre.Close()

        Catch ex As Exception
            If sdre IsNot Nothing AndAlso Not sdre.IsClosed Then
                sdre.Close()
            End If
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
#End Region
#Region "Fatture"

    ''' <summary>
    ''' Loads every part of the invoice identified by ComboBox7 (Numero), ComboBox1 (Anno) and
    ''' ComboBox10 (Numerazione). If no row matches, the first read throws and the error routine
    ''' below handles it.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo traperror
        cancellafattura()

        Dim strcon As String
        Dim cmdf As New MySqlCommand()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmdf.Connection = objConnection
        ComboBox1.Enabled = True
        strcon = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,IPC,MarchioCE FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        Dim cmdca As New MySqlCommand(strcon, objConnection)
        cmdca.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmdca.Parameters.AddWithValue("@anno", ComboBox1.Text)
        cmdca.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        Dim sdrca As MySqlDataReader = cmdca.ExecuteReader
        sdrca.Read()
        ComboBox4.Text = sdrca(0)
        TextBox15.Text = sdrca(1)
        TextBox16.Text = sdrca(2)
        TextBox17.Text = sdrca(3)
        Dim tipom As Object
        tipom = sdrca(4).ToString
        ' IPC equal to 1 ticks CheckBox4; any other value leaves it clear.
        If sdrca(5) = 1 Then
            CheckBox4.Checked = 1
        Else
            CheckBox4.Checked = 0
        End If
        ' Only the exact text "SI" in MarchioCE ticks CheckBox5.
        If sdrca(6).ToString = "SI" Then
            CheckBox5.Checked = 1
        Else
            CheckBox5.Checked = 0
        End If
        sdrca.Close()
        ' The ID found here is the key for IvaFatture, Table03, ClienteFattura and Table01 in the
        ' rest of the method.
        strcon = "SELECT ID FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        Dim cmdi As New MySqlCommand(strcon, objConnection)
        cmdi.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmdi.Parameters.AddWithValue("@anno", ComboBox1.Text)
        cmdi.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        Dim sdri As MySqlDataReader = cmdi.ExecuteReader
        sdri.Read()
        Dim IDf As Integer = sdri(0)
        sdri.Close()
        RiempicomboIVA(IDf)
        'Riempi Voci

        If tipom <> "" Then
            strcon = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice=@codice"
            Dim cmdt As New MySqlCommand(strcon, objConnection)
            cmdt.Parameters.AddWithValue("@codice", IDf.ToString)
            Dim sdrt As MySqlDataReader = cmdt.ExecuteReader
            If sdrt.Read() Then
                ComboBox6.Visible = True
                TextBox13.Visible = True
                TextBox13.Text = sdrt(1).ToString
                ComboBox6.Text = sdrt(0).ToString
            End If
            sdrt.Close()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strga As String = "SELECT Giorno FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione=@numerazione)"
        Dim cmdga As New MySqlCommand(strga, objConnection)
        cmdga.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmdga.Parameters.AddWithValue("@anno", ComboBox1.Text)
        cmdga.Parameters.AddWithValue("@numerazione", ComboBox10.Text)
        Dim sdrga As MySqlDataReader = cmdga.ExecuteReader
        sdrga.Read()
        GIORNO = sdrga(0)
        sdrga.Close()
        Dim conta As Integer = 0
        strcon = "SELECT count(*) FROM ClienteFattura WHERE Fattura = @id"
        Dim cmdc As New MySqlCommand(strcon, objConnection)
        cmdc.Parameters.AddWithValue("@id", IDf)
        Dim sdrc As MySqlDataReader = cmdc.ExecuteReader
        sdrc.Read()
        Dim numpag As Integer = sdrc(0)
        sdrc.Close()
        ' When a client row exists, ComboBox8 is matched by label. An empty RagSociale gives
        ' "Cognome Nome"; otherwise the label is "RagSociale (Cognome Nome)", for example "Acme
        ' (Rossi Mario)". The label must equal a list item exactly.
        If numpag > 0 Then
            strcon = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=@id"
            Dim cmdcr As New MySqlCommand(strcon, objConnection)
            cmdcr.Parameters.AddWithValue("@id", IDf)
            Dim sdrcr As MySqlDataReader = cmdcr.ExecuteReader
            sdrcr.Read()
            If sdrcr(0).ToString = "" Then
                ComboBox8.SelectedItem = sdrcr(1).ToString & " " & sdrcr(2).ToString
            Else
                ComboBox8.SelectedItem = sdrcr(0).ToString & " (" & sdrcr(1).ToString & " " & sdrcr(2).ToString & ")"
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            sdrcr.Close()
        Else
            ' When there is no client row, a placeholder with RagSociale 'Nessun Dato' and
            ' Intestazione 'R' is inserted, so the SELECT below always finds a row for this ID.
            strcon = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@id,'Nessun Dato','','','','','','','','','','','R')"
            Dim iva1 As New MySqlCommand(strcon, objConnection)
            iva1.Parameters.AddWithValue("@id", IDf)
            Dim Fiva As MySqlDataAdapter = iva1.ExecuteScalar
        End If
        strcon = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=@id"

        Dim cmdr As New MySqlCommand(strcon, objConnection)
        cmdr.Parameters.AddWithValue("@id", IDf)
        Dim sdrr As MySqlDataReader = cmdr.ExecuteReader
        ' Reader columns go to text boxes by index rather than in query order. For example, Città
        ' (6) goes to TextBox3 and Stato (9) goes to TextBox18; keep both lists in step if the
        ' query changes.
        sdrr.Read()
        TextBox20.Text = sdrr(0).ToString
        TextBox19.Text = sdrr(1).ToString
        TextBox21.Text = sdrr(2).ToString
        TextBox3.Text = sdrr(6).ToString
        TextBox4.Text = sdrr(3).ToString
        TextBox5.Text = sdrr(4).ToString
        TextBox7.Text = sdrr(5).ToString
        TextBox18.Text = sdrr(9).ToString
        TextBox8.Text = sdrr(7).ToString
        TextBox9.Text = sdrr(8).ToString
        TextBox22.Text = sdrr(10).ToString
        sdrr.Close()
        conta = 1
        If conta = 1 Then
            riempicampicliente()
        End If

        riempirighefattura()

        ' Reopens the connection in case riempicampicliente or riempirighefattura left it closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim numPagamenti As Integer
        strcon = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1=@codice"

        Dim cmdpa1 As New MySqlCommand(strcon, objConnection)
        cmdpa1.Parameters.AddWithValue("@codice", IDf.ToString)
        Dim sdrpa1 As MySqlDataReader = cmdpa1.ExecuteReader 'recupera il numero di pagamenti
        sdrpa1.Read()
        numPagamenti = sdrpa1(0)
        sdrpa1.Close()
        ' Only the first CampoA2 found for this ID is shown, even when the count is greater than
        ' one.
        If numPagamenti > 0 Then
            strcon = "SELECT CampoA2 FROM Table01 WHERE CampoA1=@codice"
            Dim cmdpa As New MySqlCommand(strcon, objConnection)
            cmdpa.Parameters.AddWithValue("@codice", IDf.ToString)
            Dim sdrpa As MySqlDataReader = cmdpa.ExecuteReader
            sdrpa.Read()
            TextBox23.Text = sdrpa(0).ToString
            sdrpa.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
traperror:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim path As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
#End Region
End Class
