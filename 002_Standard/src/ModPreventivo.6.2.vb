Imports System.Data.OleDb
Imports System.IO
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form
    ' Principale definizione dichiarazione veriabli globali del form
    'Variabile che mi conta il numero totale di righe del datagridwiew

    'Variabile che mi conta il numero totale delle pagine che il prospetto dovrà contenere

    'Variabile che mi conta la percentuale dell'iva1

    'Variabile che mi conta la percentuale dell'iva2

    'Variabile che mi conta la percentuale dell'iva3

    'Variabile che mi conta la percentuale dell'iva4


    Private Sub riempimesi()

        On Error GoTo Err_Handler


        Dim objCommand As OleDbCommand  'DICHIARO IL COMANDO SQL

        objCommand = New OleDbCommand
        'Prima istruzione Dataset
        '------------------------------------------------------------------------------------------------------------------------
        'INZIO l'estrazione dei dati per fare il riepilogo generale mensile

        Dim objDSfatturemese As OleDbCommand
        Dim datatset As OleDbDataReader

        'Se il database non è aperto lo apro
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        objCommand.Connection = objConnection
        Dim NumFatturemese As Integer
        'Variabile che mi conta la quantità di fatture esistente per mese in modo da poter predisporre il ciclo di lettura
        Dim strSQLFattureMese As String
        'Contiene la stringa SQL che mi ricava le fatture inserite per mese

        strSQLFattureMese = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
        objDSfatturemese = New OleDbCommand(strSQLFattureMese, objConnection)
        ' OleDb binds parameters by position, so the "?" name is ignored. The value order must
        ' match the placeholders.
        objDSfatturemese.Parameters.AddWithValue("?", ComboBox1.Text)

        datatset = objDSfatturemese.ExecuteReader
        datatset.Read()
        ' count(*) always returns exactly one row, so the single Read needs no check.
        NumFatturemese = datatset(0)
        datatset.Close()

        ComboBox9.Items.Clear()

        ' With no months for the year, the month list is disabled and shows the empty-state text
        ' instead of being filled.
        If NumFatturemese = 0 Then
            ComboBox9.Text = "Nessun Preventivo"
            ComboBox9.Enabled = False
        Else
            strSQLFattureMese = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
            objDSfatturemese = New OleDbCommand(strSQLFattureMese, objConnection)
            objDSfatturemese.Parameters.AddWithValue("?", ComboBox1.Text)
            datatset = objDSfatturemese.ExecuteReader
            ' The loop trusts the count from the first query. If fewer rows come back, reading
            ' past the end raises an error and goes to Err_Handler.
            For I = 0 To NumFatturemese - 1
                datatset.Read()
                ComboBox9.Items.Add(datatset(0))
            Next
            datatset.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year().ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If


    Exit Sub
' An error skips the Close further up, so the connection may still be open on the next call. That
' is why the open is guarded by a state check.
Err_Handler:

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The date and time are not zero-padded, so 5 March at 9:05 is logged as "5/3/yyyy
            ' Ora:9:5".
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year().ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else

            Resume Next

        End If

    End Sub

    Private Sub riempinumeri()
        On Error GoTo Err_Handler


        Dim objCommand As OleDbCommand  'DICHIARO IL COMANDO SQL

        objCommand = New OleDbCommand
        'Prima istruzione Dataset
        '------------------------------------------------------------------------------------------------------------------------
        'INZIO l'estrazione dei dati per fare il riepilogo generale mensile

        Dim objDSPreventivimese As OleDbCommand
        Dim datatset As OleDbDataReader

        'Se il database non è aperto lo apro
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        objCommand.Connection = objConnection
        Dim NumPreventivimese As Integer
        'Variabile che mi conta la quantità di fatture esistente per mese in modo da poter predisporre il ciclo di lettura
        Dim strSQLPreventivimese As String
        'Contiene la stringa SQL che mi ricava le fatture inserite per mese

        strSQLPreventivimese = "SELECT count(*) FROM Preventivi WHERE Anno=? AND Mese=?"
        objDSPreventivimese = New OleDbCommand(strSQLPreventivimese, objConnection)
        ' Anno goes first and Mese second, matching the order of the placeholders.
        objDSPreventivimese.Parameters.AddWithValue("?", ComboBox1.Text)
        objDSPreventivimese.Parameters.AddWithValue("?", ComboBox9.Text)

        datatset = objDSPreventivimese.ExecuteReader
        datatset.Read()
        NumPreventivimese = datatset(0)
        datatset.Close()

        ComboBox7.Items.Clear()

        If NumPreventivimese = 0 Then
            ComboBox7.Text = "Nessun Preventivo"
            ComboBox7.Enabled = False
        Else
            strSQLPreventivimese = "SELECT Numero FROM Preventivi WHERE Anno=? AND Mese=?"
            objDSPreventivimese = New OleDbCommand(strSQLPreventivimese, objConnection)
            objDSPreventivimese.Parameters.AddWithValue("?", ComboBox1.Text)
            objDSPreventivimese.Parameters.AddWithValue("?", ComboBox9.Text)
            datatset = objDSPreventivimese.ExecuteReader
            For I = 0 To NumPreventivimese - 1
                datatset.Read()
                ComboBox7.Items.Add(datatset(0))
            Next

            datatset.Close()
            ' Selecting index 0 raises ComboBox7.SelectedIndexChanged, which loads the first quote
            ' of the month straight away.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If


            ComboBox7.Enabled = True

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If


        Exit Sub
Err_Handler:

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else

            Resume Next

        End If

    End Sub
    ''' <summary>
    ''' Typing is blocked, so the text can only come from the list or from the placeholders this
    ''' form sets.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged

        'apro il combo di selezione del mese
        'seleziono la data associata ad esempio aprile e l'anno; in questo modo mi apre tutte le fatture emesse in quel mese 

        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If

        ' Nothing is loaded while the placeholder text is showing.
        If Not ComboBox9.Text = "Selezionare" Then

            ComboBox7.Enabled = True


            riempinumeri()


            cancellafattura()
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()

        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub
    Private Sub caricadatifattura()

        riempifattura()
        ' This is read after riempifattura so that it counts the rows just loaded.
        NumeroRighe = DataGridView1.RowCount

        ' Twenty rows fit on a page, and Int rounds down. The 0.01 keeps an exact multiple from
        ' adding a page: 20 rows gives Int(1.99) = 1 page, 21 rows gives Int(2.04) = 2, and 0 rows
        ' gives Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))

        Button6.Enabled = True

    End Sub
    Private Sub RiempicomboIVA(ByVal IDF As Integer)


        Dim objCommand As OleDbCommand  'DICHIARO IL COMANDO SQL

        'Se il database non è aperto lo apro
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' A missing IvaPreventivi row makes Read return False, and reading DT(0) then throws. That
        ' error, like any failed query or read, lands in the Catch.
        Dim DT As OleDbDataReader = Nothing
        Try

            Dim stringaSQLIva As Object

            ' stringa SQL
            stringaSQLIva = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""

            objCommand = New OleDbCommand(stringaSQLIva, objConnection)

            DT = objCommand.ExecuteReader

            DT.Read()
            ' DataGridView2 needs at least four rows. The Catch writes the same four cells, so a
            ' shorter grid also fails there, outside any handler.
            DataGridView2.Rows(0).Cells(1).Value = DT(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = DT(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = DT(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = DT(3) & "%"
            riempiiva(DT(0), DT(1), DT(2), DT(3))
            DT.Close()

        Catch ex As Exception
            If DT IsNot Nothing AndAlso Not DT.IsClosed Then DT.Close()
            ' The fallback uses whatever FIVA1..FIVA4 hold at this moment.
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub
End Class
