' Loads a stored order into the form: the year in ComboBox1 and the month in ComboBox9 give the
' list of order numbers in ComboBox7, and picking a number pulls the order header, its VAT rates,
' an optional extra record, the customer record and the rows, then works out the page count. A
' ComboBox9 change calls riempinumeri, and a ComboBox7 change calls caricadatifattura, which runs
' riempifattura. Every query uses the shared objConnection, opening it when it is closed and
' closing it at the end. Errors in the two loaders are shown to the user and appended to Error.log
' beside the executable.
Imports MySql.Data.MySqlClient

Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.File
Imports System.Windows.Forms.Form
Imports System.Data
Imports System.Math

Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of the last order loaded, taken from its Giorno column; riempifattura is the only code
    ''' here that sets it.
    ''' </summary>
    Dim GIORNO As Integer

    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Fills ComboBox7 with the order numbers for the selected year and month, or disables it with
    ''' a notice when there are none.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errorHandler

        Dim cmd2 As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd2.Connection = objConnection

        Dim sSQL2 As String = "SELECT count(*) FROM Ordinazioni WHERE Anno=@Anno AND Mese=@Mese"
        Dim cmd As MySqlCommand = New MySqlCommand(sSQL2, objConnection)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        ' The count comes first so the loop below knows how many rows to read, and each reader is
        ' closed before the next command because a MySqlConnection allows only one open reader.
        Dim drMagazzSel As MySqlDataReader = cmd.ExecuteReader()
        drMagazzSel.Read()
        Dim NNF As Integer = drMagazzSel.Item(0)
        drMagazzSel.Close()


        ' Cleared before refilling so numbers from a previous month never remain.
        ComboBox7.Items.Clear()

        If NNF <> 0 Then

            Dim sSQL As String = "SELECT Numero FROM Ordinazioni WHERE Anno=@Anno AND Mese=@Mese"
            Dim cmd3 As MySqlCommand = New MySqlCommand(sSQL, objConnection)
            cmd3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            cmd3.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim drMagazz As MySqlDataReader = cmd3.ExecuteReader()
            Dim ii As Integer

            For ii = 0 To NNF - 1
                drMagazz.Read()
                ComboBox7.Items.Add(drMagazz.Item(0))
            Next

            drMagazz.Close()

            ' Items.Clear left the index at -1, so setting it to 0 raises ComboBox7's
            ' SelectedIndexChanged and loads the first order at once; otherwise the placeholder
            ' text leaves nothing loaded.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If

            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna ordinazione"
            ComboBox7.Enabled = False
        End If

        ' riempifattura, reached through the selection above, closes the connection itself, so
        ' this check finds it already closed in that case.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

' Shows the error number and form name, then appends a line with day/month/year, hour:minute,
' number, Err.Erl and description to Error.log.
errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & (Chr(13) & Chr(10)))

        Else
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Marking every key as handled blocks typing, so the month can only come from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' An order already shown is cleared first; the list is refilled only when the month is not the
    ''' "Selezionare" placeholder.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged

        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If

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
    ''' Choosing an order number loads it and then enables the customer combo ComboBox8.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Loads the selected order, then records its row count and the number of 20-row pages.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()

        NumeroRighe = DataGridView1.RowCount
        ' Subtracting 0.01 keeps exact multiples on their own page: 20 rows give Int(1 + 1 - 0.01)
        ' = 1, 21 rows give Int(1 + 1.05 - 0.01) = 2, and 0 rows give Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))

        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the order's four VAT rates with a % sign in the first four rows of DataGridView2 and
    ''' passes them to riempiiva; the connection is left open for the caller.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim sSQL2
            sSQL2 = "SELECT iva1,iva2,iva3,iva4 FROM IvaOrdinazioni WHERE IDfattura=" & IDF & ""
            Dim cmd As MySqlCommand = New MySqlCommand(sSQL2, objConnection)
            Dim drIVA As MySqlDataReader = cmd.ExecuteReader()
            drIVA.Read()
            DataGridView2.Rows(0).Cells(1).Value = drIVA.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = drIVA.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = drIVA.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = drIVA.Item(3) & "%"
            riempiiva(drIVA.Item(0), drIVA.Item(1), drIVA.Item(2), drIVA.Item(3))
            drIVA.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"

            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try


    End Sub

    ''' <summary>
    ''' Loads one order by number and year (the month is not part of the key), clearing the form
    ''' first and filling header, VAT, extra fields, customer, rows and TextBox23 in that order.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errorHandler

        cancellafattura()

        Dim cmd2 As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd2.Connection = objConnection

        ComboBox1.Enabled = True

        ' Columns are read by position: 0 Pagamento, 1 to 3 ST, SIN and SIM, 4 ARTIVA, 5 Validita
        ' and 6 Confermato.
        Dim sSQL As String = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cmd As MySqlCommand = New MySqlCommand(sSQL, objConnection)
        cmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim drFATTURA As MySqlDataReader = cmd.ExecuteReader()

        drFATTURA.Read()

        ComboBox4.Text = drFATTURA.Item(0).ToString
        TextBox15.Text = drFATTURA.Item(1).ToString
        TextBox16.Text = drFATTURA.Item(2).ToString
        TextBox17.Text = drFATTURA.Item(3).ToString

        TextBox23.Text = drFATTURA.Item(5).ToString

        ' Only the exact text "SI" checks the box; any other value, including an empty one,
        ' unchecks it.
        If drFATTURA.Item(6).ToString = "SI" Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If
        Dim ARTIVA
        ARTIVA = drFATTURA.Item(4).ToString

        drFATTURA.Close()

        ' The order's ID is looked up with the same key, and it is the link to the IVA, Table03,
        ' ClienteOrdinazione and Table01 rows below.
        sSQL = "SELECT ID FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"

        Dim cmd4 As MySqlCommand = New MySqlCommand(sSQL, objConnection)
        cmd4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd4.Parameters.AddWithValue("@Anno", ComboBox1.Text)

        Dim drOrd As MySqlDataReader = cmd4.ExecuteReader()

        drOrd.Read()

        Dim IDF As Integer = drOrd.Item(0)

        drOrd.Close()

        RiempicomboIVA(IDF)


        ' When ARTIVA is not empty, ComboBox6 and TextBox13 are shown and filled from the Table03
        ' row whose Codice is the ID as text.
        If ARTIVA <> "" Then
            Dim sSQL8
            sSQL8 = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & IDF & "'"
            Dim cmd8 As MySqlCommand = New MySqlCommand(sSQL8, objConnection)
            Dim drwq As MySqlDataReader = cmd8.ExecuteReader()
            drwq.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = drwq.Item(1).ToString
            ComboBox6.Text = drwq.Item(0).ToString
            drwq.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The day is read separately and kept in GIORNO for use outside this method.
        sSQL = "SELECT Giorno FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"

        Dim cmd3 As MySqlCommand = New MySqlCommand(sSQL, objConnection)
        cmd3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd3.Parameters.AddWithValue("@Anno", ComboBox1.Text)

        Dim drgiorno As MySqlDataReader = cmd3.ExecuteReader()

        drgiorno.Read()

        GIORNO = drgiorno.Item(0)

        drgiorno.Close()

        Dim trovacliente As Integer = 0

        Dim NNFCO As Integer

        ' The customer row count decides whether to read the existing row or create one.
        sSQL = "SELECT count(*) FROM ClienteOrdinazione WHERE Fattura = " & IDF & ""

        Dim cmd5 As MySqlCommand = New MySqlCommand(sSQL, objConnection)

        Dim drRQ As MySqlDataReader = cmd5.ExecuteReader()

        drRQ.Read()

        NNFCO = drRQ.Item(0)

        drRQ.Close()

        If NNFCO > 0 Then

            sSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & IDF & ""

            Dim cmd6 As MySqlCommand = New MySqlCommand(sSQL, objConnection)

            Dim drW As MySqlDataReader = cmd6.ExecuteReader()

            drW.Read()

            ' With an empty RagSociale the item text is "Cognome Nome", otherwise "RagSociale
            ' (Cognome Nome)"; it has to equal an entry in ComboBox8 for it to be selected.
            If drW.Item(0).ToString = "" Then
                ComboBox8.SelectedItem = drW.Item(1).ToString & " " & drW.Item(2).ToString
            Else
                ComboBox8.SelectedItem = drW.Item(0).ToString & " (" & drW.Item(1).ToString & " " & drW.Item(2).ToString & ")"
            End If
            drW.Close()

        Else
            Dim da3 As MySqlDataAdapter
            ' When no customer row exists, a row with RagSociale "Nessun Dato", Intestazione "R"
            ' and empty fields is inserted, so the read that follows finds one.
            sSQL = "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & IDF & ",'Nessun Dato','','','','','','','','','','','R')"
            Dim comm3 As MySqlCommand = New MySqlCommand(sSQL, objConnection)
            da3 = comm3.ExecuteScalar
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & IDF & ""

        Dim cmd2F As MySqlCommand = New MySqlCommand(sSQL, objConnection)

        Dim drF As MySqlDataReader = cmd2F.ExecuteReader()
        drF.Read()

        ' Fields are not mapped in column order: index 6 Città goes to TextBox3, 3 Via to
        ' TextBox4, 9 Stato to TextBox18 and 10 Provincia to TextBox22.
        TextBox20.Text = drF.Item(0).ToString
        TextBox19.Text = drF.Item(1).ToString
        TextBox21.Text = drF.Item(2).ToString

        TextBox3.Text = drF.Item(6).ToString
        TextBox4.Text = drF.Item(3).ToString
        TextBox5.Text = drF.Item(4).ToString
        TextBox7.Text = drF.Item(5).ToString

        TextBox18.Text = drF.Item(9).ToString
        TextBox8.Text = drF.Item(7).ToString
        TextBox9.Text = drF.Item(8).ToString
        TextBox22.Text = drF.Item(10).ToString

        drF.Close()

        ' The flag is set just before the test, so riempicampicliente runs each time this point is
        ' reached.
        trovacliente = 1

        If trovacliente = 1 Then
            riempicampicliente()
        End If

        ' Rows are filled last, and caricadatifattura counts DataGridView1 rows only after this
        ' method returns.
        riempirighefattura()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' When Table01 has rows with CampoA3 equal to the ID as text, the CampoA4 of the first one
        ' replaces the Validita value placed in TextBox23 earlier.
        Dim sSQLAP As String = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & IDF & "'"

        Dim cmdAP As MySqlCommand = New MySqlCommand(sSQLAP, objConnection)
        Dim drAP As MySqlDataReader = cmdAP.ExecuteReader()
        drAP.Read()
        Dim valAP As Integer = drAP.Item(0)
        drAP.Close()

        If valAP > 0 Then
            Dim sSQL8
            sSQL8 = "SELECT CampoA4 FROM Table01 WHERE CampoA3='" & IDF & "'"
            Dim cmd8 As MySqlCommand = New MySqlCommand(sSQL8, objConnection)
            Dim drwq As MySqlDataReader = cmd8.ExecuteReader()
            drwq.Read()
            TextBox23.Text = drwq.Item(0).ToString
            drwq.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

' Unlike riempinumeri's handler, this one closes the connection before reporting the error and
' logging it in the same format.
errorHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & (Chr(13) & Chr(10)))

        Else
        End If
        Exit Sub
    End Sub

End Class
