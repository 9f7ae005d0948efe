' Lets the user pick a month and then a quote number, and loads that quote from MySQL into the
' form. Changing ComboBox9 clears the form and calls riempinumeri, which fills ComboBox7.
' Selecting index 0 there raises ComboBox7_SelectedIndexChanged, which runs caricadatifattura,
' then riempifattura, then RiempicomboIVA. The quote's ID from Preventivi links its VAT rates,
' client row, company header row and a Table01 value; missing client or header rows are inserted
' before they are read. All queries share objConnection, which is opened on demand and closed at
' the end of each loader, and errors are shown and appended to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO


Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fallback VAT rates that RiempicomboIVA puts into DataGridView2 and passes to riempiiva
    ''' whenever the IvaPreventivi row for the quote can't be read.
    ''' </summary>
    Private FIVA1 As Integer
    Private FIVA2 As Integer
    Private FIVA3 As Integer
    Private FIVA4 As Integer

    ''' <summary>
    ''' Rebuilds ComboBox7 for the year in ComboBox1 and month in ComboBox9 in two steps: a count,
    ''' then a read of exactly that many Numero values. With ComboBox9 enabled the first number is
    ''' selected, which raises ComboBox7_SelectedIndexChanged and loads that quote; otherwise the
    ''' list waits on the 'Selezionare' prompt. With zero quotes ComboBox7 is disabled and shows
    ''' 'Nessun Preventivo'.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errhand
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        Dim sql As String = "SELECT count(*) FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
        Dim objcmd As New MySqlCommand(sql, objConnection)
        objcmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objcmd.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Dim Reader3 As MySqlDataReader
        Reader3 = objcmd.ExecuteReader
        Reader3.Read()
        Dim Quanti As Integer = CInt(Reader3.Item(0))
        ' The count reader must be closed before the next ExecuteReader, since a MySQL connection
        ' allows only one open reader at a time.
        Reader3.Close()
        Dim Datareaderx As MySqlDataReader
        Dim mycmdx As MySqlCommand
        ComboBox7.Items.Clear()

        If Quanti <> 0 Then

            Dim sqlx As String = "SELECT Numero FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
            mycmdx = New MySqlCommand(sqlx, objConnection)
            mycmdx.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            mycmdx.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Datareaderx = mycmdx.ExecuteReader()
            Dim SR2 As Integer = 0
            ' The count drives the loop: with Quanti = 3, rows 0, 1 and 2 are read and their
            ' Numero values are added in the order the server returns them.
            For SR2 = 0 To Quanti - 1 Step 1
                Datareaderx.Read()
                ComboBox7.Items.Add(Datareaderx.Item(0))
            Next
            Datareaderx.Close()
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun Preventivo"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' The label is also reached by falling through after a successful run, so Err.Number <> 0
' separates the error case. The log fields are not zero-padded, so 09:07 is written as Ora:9:7.
errhand:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(logFileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Swallowing every key makes ComboBox9 selection-only, so its text changes only through the
    ''' list or through code.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The current quote is cleared before the number list is refilled, as refilling selects
    ''' and loads the first quote.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If
        ' The 'Selezionare' prompt only clears the shown quote; any real month re-enables
        ' ComboBox7 and rebuilds its list.
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    ''' <summary>
    ''' Typing is blocked here too, so the Numero that riempifattura looks up can't be entered
    ''' freely.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each new quote number reloads the whole quote, then enables ComboBox8, whose selection
    ''' riempifattura has just set from the client row.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' NumeroRighe keeps the grid's row count once the quote's lines are loaded, and NumPagine
    ''' turns it into a count of 20-row pages.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()

        NumeroRighe = DataGridView1.RowCount


        ' Subtracting 0.01 keeps exact multiples from gaining a page: 20 rows give Int(1 + 1 -
        ' 0.01) = 1, 21 rows give Int(1 + 1.05 - 0.01) = 2, and an empty grid gives Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))

        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the four VAT rates stored for quote IDF in rows 0 to 3, column 1, of DataGridView2
    ''' with a '%' suffix, and passes the same values to riempiiva. Any exception switches to FIVA1
    ''' to FIVA4, including a missing row, where Read returns False and Reader(0) then fails.
    ''' DataGridView2 must already have at least four rows. The connection is opened if needed and
    ''' left open for the caller.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Reader As MySqlDataReader = Nothing
        Try
            Dim Sqlx As Object
            Sqlx = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            Dim objcmd As New MySqlCommand(Sqlx, objConnection)
            Reader = objcmd.ExecuteReader
            Reader.Read()
            DataGridView2.Rows(0).Cells(1).Value = Reader(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = Reader(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = Reader(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = Reader(3) & "%"
            riempiiva(Reader(0), Reader(1), Reader(2), Reader(3))
            Reader.Close()

        Catch ex As Exception
            ' The reader is closed before the fallback because an open reader would make the
            ' caller's next command on the same connection fail.
            If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then
                Reader.Close()
            End If
            DataGridView2.Rows(0).Cells(1).Value = CStr(FIVA1) & "%"
            DataGridView2.Rows(1).Cells(1).Value = CStr(FIVA2) & "%"
            DataGridView2.Rows(2).Cells(1).Value = CStr(FIVA3) & "%"
            DataGridView2.Rows(3).Cells(1).Value = CStr(FIVA4) & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the quote chosen in ComboBox7 for the year in ComboBox1, keyed on Numero and Anno
    ''' only, so the month plays no part here. It reads the header fields, then resolves the quote's
    ''' ID (IDF). IDF then drives the VAT rates, the client row, the company header row and the
    ''' Table01 lookup. Each reader is closed before the next command runs.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errhand
        cancellafattura()
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        ComboBox1.Enabled = True

        Dim sql As String = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim mycmd3 As MySqlCommand = New MySqlCommand(sql, objConnection)
        mycmd3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        mycmd3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim DR As MySqlDataReader = mycmd3.ExecuteReader()
        Dim ElemIva As Object

        ' Read is not checked: when no quote matches, Item(0) raises an error and control jumps to
        ' errhand.
        DR.Read()
        ComboBox4.Text = DR.Item(0).ToString
        TextBox15.Text = DR.Item(1).ToString
        TextBox16.Text = DR.Item(2).ToString
        TextBox17.Text = DR.Item(3).ToString
        ElemIva = DR.Item(4).ToString
        DR.Close()

        Dim sqlx1 As String = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim mycmdx1 As MySqlCommand = New MySqlCommand(sqlx1, objConnection)
        mycmdx1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        mycmdx1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim Datareaderx1 As MySqlDataReader = mycmdx1.ExecuteReader()
        Datareaderx1.Read()
        Dim IDF As Integer = CInt(Datareaderx1.Item(0))
        Datareaderx1.Close()

        RiempicomboIVA(IDF)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Giorno is read twice, once as text for TextBox1 and once as the raw value stored in
        ' GIORNO.
        Dim sqlG As String = "SELECT Giorno FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim mycmdG As MySqlCommand = New MySqlCommand(sqlG, objConnection)
        mycmdG.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        mycmdG.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim mydrG As MySqlDataReader
        mydrG = mycmdG.ExecuteReader()
        mydrG.Read()
        TextBox1.Text = mydrG.Item(0).ToString
        mydrG.Close()
        Dim sql1 As String = "SELECT Giorno FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim mycmd As MySqlCommand = New MySqlCommand(sql1, objConnection)
        mycmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        mycmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim dr1 As MySqlDataReader
        dr1 = mycmd.ExecuteReader()
        dr1.Read()
        GIORNO = dr1.Item(0)
        dr1.Close()
        Dim sql2 As String
        Dim sql0 As String
        Dim mydrA As MySqlDataReader
        Dim mycmdA As MySqlCommand
        Dim rs3 As Integer = 0
        Dim Conta As Integer
        Dim mycmdB As MySqlCommand
        Dim mydrB As MySqlDataReader
        Dim mydrB0 As MySqlDataReader
        Dim mycmdB0 As MySqlCommand
        Dim mycmdDPp0 As MySqlCommand
        Dim mycmdENI As MySqlCommand
        Dim ContIntestazione As Integer
        sql2 = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=" & IDF & ""
        mycmdB = New MySqlCommand(sql2, objConnection)
        mydrB = mycmdB.ExecuteReader
        mydrB.Read()
        Conta = CInt(mydrB.Item(0))
        mydrB.Close()
        ' A missing client row is replaced by a placeholder marked 'Dati non corretti' with
        ' Intestazione 'R', so both ClientePreventivo reads below find a row.
        If Conta <= 0 Then
            sql0 = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & IDF & ",'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
            mycmdB0 = New MySqlCommand(sql0, objConnection)
            Dim dataadapter0 As MySqlDataAdapter = mycmdB0.ExecuteScalar
        End If

        sql2 = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=" & IDF & ""
        mycmdA = New MySqlCommand(sql2, objConnection)
        mydrA = mycmdA.ExecuteReader
        mydrA.Read()
        ContIntestazione = CInt(mydrA.Item(0))
        mydrA.Close()
        ' With no header row for this quote, the company data in DatiPreventivi is copied only
        ' when that table holds exactly one row; with none or several, an empty header row is
        ' inserted instead.
        If ContIntestazione <= 0 Then
            sql2 = "SELECT count(*) FROM DatiPreventivi"
            mycmdENI = New MySqlCommand(sql2, objConnection)
            Dim mydrENI As MySqlDataReader
            mydrENI = mycmdENI.ExecuteReader
            mydrENI.Read()
            Dim CONTAP As Object
            CONTAP = mydrENI.Item(0)
            mydrENI.Close()
            If CONTAP = 1 Then
                sql2 = "SELECT * FROM DatiPreventivi"
                mycmdDPp0 = New MySqlCommand(sql2, objConnection)
                Dim mydrDPp0 As MySqlDataReader
                mydrDPp0 = mycmdDPp0.ExecuteReader
                mydrDPp0.Read()
                ' Columns are taken by position from SELECT *, skipping column 0, so table columns
                ' 1 to 10 must stay in the order that feeds @Nome through @Logo.
                Dim DPNome As String = mydrDPp0.Item(1).ToString
                Dim DPVia As String = mydrDPp0.Item(2).ToString
                Dim DPNumero As String = mydrDPp0.Item(3).ToString
                Dim DPCap As String = mydrDPp0.Item(4).ToString
                Dim DPCitta As String = mydrDPp0.Item(5).ToString
                Dim DPStato As String = mydrDPp0.Item(6).ToString
                Dim DPPiva As String = mydrDPp0.Item(7).ToString
                Dim DPCF As String = mydrDPp0.Item(8).ToString
                Dim DPReg As String = mydrDPp0.Item(9).ToString
                Dim DPLogo As String = mydrDPp0.Item(10).ToString


                mydrDPp0.Close()
                sql0 = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & IDF & ",@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
                mycmdB0 = New MySqlCommand(sql0, objConnection)
                mycmdB0.Parameters.AddWithValue("@Nome", DPNome)
                mycmdB0.Parameters.AddWithValue("@Via", DPVia)
                mycmdB0.Parameters.AddWithValue("@N", DPNumero)
                mycmdB0.Parameters.AddWithValue("@CAP", DPCap)
                mycmdB0.Parameters.AddWithValue("@Citta", DPCitta)
                mycmdB0.Parameters.AddWithValue("@Stato", DPStato)
                mycmdB0.Parameters.AddWithValue("@Piva", DPPiva)
                mycmdB0.Parameters.AddWithValue("@CF", DPCF)
                mycmdB0.Parameters.AddWithValue("@Reg", DPReg)
                mycmdB0.Parameters.AddWithValue("@Logo", DPLogo)

                Dim dataadapter0 As MySqlDataAdapter = mycmdB0.ExecuteScalar

            Else
                sql0 = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & IDF & ",'','','','','','','','','','')"
                mycmdB0 = New MySqlCommand(sql0, objConnection)
                Dim dataadapter0 As MySqlDataAdapter = mycmdB0.ExecuteScalar
            End If
        End If


        ' Only the ComboBox8 selection comes from this read; a second read of the same row fills
        ' the detail text boxes.
        sql2 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & IDF & ""
        mycmdB0 = New MySqlCommand(sql2, objConnection)
        mydrB0 = mycmdB0.ExecuteReader
        mydrB0.Read()
        ' The text must match the ComboBox8 entry exactly: "RagSociale (Cognome Nome)" when both
        ' RagSociale and Cognome are set, "Cognome Nome" when only Cognome is set, otherwise
        ' RagSociale alone.
        If mydrB0.Item(0).ToString <> "" And mydrB0.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = mydrB0.Item(0).ToString & " (" & mydrB0.Item(1).ToString & " " & mydrB0.Item(2).ToString & ")"
        ElseIf mydrB0.Item(0).ToString = "" And mydrB0.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = mydrB0.Item(1).ToString & " " & mydrB0.Item(2).ToString

        Else
            ComboBox8.SelectedItem = mydrB0.Item(0).ToString
        End If
        mydrB0.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Columns map by position: Città (6) goes to TextBox3, Via (3) to TextBox4, Stato (9) to
        ' TextBox18 and Provincia (10) to TextBox22. Intestazione (11) is read but not shown.
        sql2 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & IDF & ""
        mycmd = New MySqlCommand(sql2, objConnection)
        dr1 = mycmd.ExecuteReader
        dr1.Read()
        TextBox20.Text = dr1.Item(0).ToString
        TextBox19.Text = dr1.Item(1).ToString
        TextBox21.Text = dr1.Item(2).ToString
        TextBox3.Text = dr1.Item(6).ToString
        TextBox4.Text = dr1.Item(3).ToString
        TextBox5.Text = dr1.Item(4).ToString
        TextBox7.Text = dr1.Item(5).ToString
        TextBox18.Text = dr1.Item(9).ToString
        TextBox8.Text = dr1.Item(7).ToString
        TextBox9.Text = dr1.Item(8).ToString
        TextBox22.Text = dr1.Item(10).ToString
        dr1.Close()


        ' rs3 is set to 1 right before the test, so riempicampicliente runs on every load, before
        ' riempirighefattura.
        rs3 = 1
        If rs3 = 1 Then
            riempicampicliente()
        End If
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'IMPORTAZIONE EPC

        Dim Conta3 As Integer

        ' Table01 is matched on CampoA5 against IDF written as a quoted string, and count(CampoA6)
        ' counts only non-NULL CampoA6 values. When the count is above zero, the first row
        ' returned supplies TextBox23; otherwise TextBox23 keeps its current text.
        sql2 = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & IDF & "'"
        Dim Mycountxx As New MySqlCommand(sql2, objConnection)
        Dim ReaderCountxx As MySqlDataReader
        ReaderCountxx = Mycountxx.ExecuteReader
        ReaderCountxx.Read()
        Conta3 = CInt(ReaderCountxx.Item(0))
        ReaderCountxx.Close()

        If Conta3 > 0 Then
            sql2 = "SELECT CampoA6 FROM Table01 WHERE CampoA5='" & IDF & "'"
            Dim mycountxx1 As New MySqlCommand(sql2, objConnection)
            Dim ReaderCountxx1 As MySqlDataReader
            ReaderCountxx1 = mycountxx1.ExecuteReader
            ReaderCountxx1.Read()
            TextBox23.Text = ReaderCountxx1.Item(0).ToString
            ReaderCountxx1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        'FINE IMPORTAZIONE EP
errhand:
        ' The error path closes the connection before reporting, which also drops any reader left
        ' open by the failed step. Methods that open the connection only when it is Closed then
        ' start cleanly on the next load.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(logFileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
