' Lists fiscal receipts from RicevuteFiscali in DataGridView4, filtered by a year chosen in
' ComboBox10, and fills the receipt's customer fields and amount cells elsewhere on the form.
' filtroanno loads the distinct years and selects the newest. That selection raises
' ComboBox10_SelectedIndexChanged, which rebuilds the grid through riempiGRIGLIAfatture. Clicking
' a grid row copies its year, number and customer code into ComboBox1, ComboBox9 and ComboBox7,
' which starts caricadatifattura. The grid build keeps its main reader open on objConnectionbis
' while it runs per-row customer lookups on objConnection, because a MySqlConnection allows only
' one open reader at a time. Errors show a message box and append a dated line to Error.log.
Imports System
Imports System.Data
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports MySql.Data
Imports System.ServiceModel
Imports System.Web
Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is read from Principale's text boxes once, when this form instance is
    ''' created, so later edits there do not reach this connection. It exists only so that
    ''' riempiGRIGLIAfatture can keep a reader open here while issuing other queries on
    ''' objConnection.
    ''' </summary>
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals in place. It covers cells 4, 5, 7 and 8 of
    ''' DataGridView1 row riga, columns 0, 2 and 3 of rows 0–3 in DataGridView2, and the first two
    ''' cells of DataGridView3 row 0. Each value is handled by the same split-and-append rule.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        'immaginando di mettere 3,5 si mettera'3,50 
        Dim variabiletemp As Object = ""
        Dim variabile As String
        'variabile= una cella qualsiasi nell colonna  dove voglio vedere solo numeri e 2 decimali e non virgola e poi decimali
        variabile = DataGridView1.Rows(riga).Cells(4).Value
        ' Exactly one comma: "3,5" has its comma at index 1, which is Length-2, so "0" is appended
        ' to give "3,50". "3," gets "00" to give "3,00". "3,55" is left unchanged.
        If UBound(Split(variabile, ",")) = 1 Then
            If variabile.LastIndexOf(",") = variabile.Length - 2 Then ' e' la penultima , ha solo un decimale
                variabiletemp = "0"
            ElseIf variabile.LastIndexOf(",") = variabile.Length - 1 Then ' e' 'ultima. Virgola senza decimali
                variabiletemp = "00"
            Else
                variabiletemp = ""
            End If
        Else
            ' Any comma count other than one lands here, so "3" becomes "3,00".
            variabiletemp = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = variabile & variabiletemp


        variabile = DataGridView1.Rows(riga).Cells(5).Value
        variabiletemp = ""
        If UBound(Split(variabile, ",")) = 1 Then
            If variabile.LastIndexOf(",") = variabile.Length - 2 Then ' e' la penultima , ha solo un decimale
                variabiletemp = "0"
            ElseIf variabile.LastIndexOf(",") = variabile.Length - 1 Then ' e' 'ultima. Virgola senza decimali
                variabiletemp = "00"
            Else
                variabiletemp = ""
            End If
        Else
            variabiletemp = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = variabile & variabiletemp


        variabile = DataGridView1.Rows(riga).Cells(7).Value
        variabiletemp = ""
        If UBound(Split(variabile, ",")) = 1 Then
            If variabile.LastIndexOf(",") = variabile.Length - 2 Then ' e' la penultima , ha solo un decimale
                variabiletemp = "0"
            ElseIf variabile.LastIndexOf(",") = variabile.Length - 1 Then ' e' 'ultima. Virgola senza decimali
                variabiletemp = "00"
            Else
                variabiletemp = ""
            End If
        Else
            variabiletemp = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = variabile & variabiletemp

        variabile = DataGridView1.Rows(riga).Cells(8).Value
        variabiletemp = ""
        If UBound(Split(variabile, ",")) = 1 Then
            If variabile.LastIndexOf(",") = variabile.Length - 2 Then ' e' la penultima , ha solo un decimale
                variabiletemp = "0"
            ElseIf variabile.LastIndexOf(",") = variabile.Length - 1 Then ' e' 'ultima. Virgola senza decimali
                variabiletemp = "00"
            Else
                variabiletemp = ""
            End If
        Else
            variabiletemp = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = variabile & variabiletemp

        '_______________________DATAGRIDVIEW2

        variabile = ""

        ' Column 1 is skipped. The grid must have at least four rows and four columns, or the
        ' indexing raises an error.
        For i As Integer = 0 To 3
            For j As Integer = 0 To 3
                If Not j = 1 Then
                    variabile = DataGridView2.Rows(i).Cells(j).Value
                    variabiletemp = ""
                    If UBound(Split(variabile, ",")) = 1 Then
                        If variabile.LastIndexOf(",") = variabile.Length - 2 Then ' e' la penultima , ha solo un decimale
                            variabiletemp = "0"
                        ElseIf variabile.LastIndexOf(",") = variabile.Length - 1 Then ' e' 'ultima. Virgola senza decimali
                            variabiletemp = "00"
                        Else
                            variabiletemp = ""
                        End If
                    Else
                        variabiletemp = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = variabile & variabiletemp

                End If
            Next

        Next

        variabile = ""
        For j As Integer = 0 To 1
            variabile = DataGridView3.Rows(0).Cells(j).Value
            variabiletemp = ""
            If UBound(Split(variabile, ",")) = 1 Then
                If variabile.LastIndexOf(",") = variabile.Length - 2 Then ' e' la penultima , ha solo un decimale
                    variabiletemp = "0"
                ElseIf variabile.LastIndexOf(",") = variabile.Length - 1 Then ' e' 'ultima. Virgola senza decimali
                    variabiletemp = "00"
                Else
                    variabiletemp = ""
                End If
            Else
                variabiletemp = ",00"
            End If
            DataGridView3.Rows(0).Cells(j).Value = variabile & variabiletemp
        Next


    End Sub

    Private Sub riempicampicliente()
        On Error GoTo Errori

        Dim objCommand2 As MySqlCommand
        objCommand2 = New MySqlCommand()
        Dim str1 As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand2.Connection = objConnection


        ' The receipt ID is found from the number in ComboBox7 and the year in ComboBox1.
        ' ClienteRicevutaFiscale.Fattura stores this ID, not the number.
        str1 = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@numero AND Anno=@anno)"


        Dim cmd As New MySqlCommand(str1, objConnection)
        cmd.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim dataReader As MySqlDataReader = cmd.ExecuteReader()
        Dim numfatt As Integer

        ' If no receipt matches, Read returns False and Item(0) raises an error, which jumps to
        ' Errori. The same happens below when the receipt has no customer row.
        dataReader.Read()
        numfatt = dataReader.Item(0)
        dataReader.Close()

        Dim objCommand As MySqlCommand
        Dim dataReader1 As MySqlDataReader

        str1 = "SELECT * FROM ClienteRicevutaFiscale WHERE Fattura=" & numfatt & ""

        objCommand = New MySqlCommand(str1, objConnection)

        dataReader1 = objCommand.ExecuteReader()
        dataReader1.Read()

        ' Fields are taken by column position, so these indexes depend on the column order of
        ' ClienteRicevutaFiscale. Column 10 goes to TextBox18, ahead of columns 8 and 9.
        TextBox3.Text = (dataReader1.Item(4)).ToString()
        TextBox4.Text = (dataReader1.Item(5)).ToString()
        TextBox5.Text = (dataReader1.Item(6)).ToString()
        TextBox7.Text = (dataReader1.Item(7)).ToString()
        TextBox18.Text = (dataReader1.Item(10)).ToString()
        TextBox8.Text = (dataReader1.Item(8)).ToString()
        TextBox9.Text = (dataReader1.Item(9)).ToString()


        dataReader1.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

' Shared error path: it closes the connection, marks riempifatturaRiuscita as False, shows the
' error number and appends date, time, number and description to Error.log in the startup folder.
Errori:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            riempifatturaRiuscita = False
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim my_file_data As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(my_file_data, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 is enabled only when DataGridView1 has rows and ComboBox4 is not empty.
        If Not DataGridView1.RowCount() = 0 And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' The years are counted first so that the loop below reads exactly that many rows from the
    ''' second query.
    ''' </summary>
    Private Sub filtroanno()
        'questa function riempie la combo dell'anno con gli year 
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim contaanno As Integer
        Dim str As Object
        Str = "SELECT count(*) FROM (SELECT distinct(Anno) FROM RicevuteFiscali) as T1"

        'oggetto che mi serve per eseguire il comando 
        Dim cmd As New MySqlCommand(Str, objConnection)
        Dim dataReader As MySqlDataReader = cmd.ExecuteReader()
        dataReader.Read()
        contaanno = dataReader.Item(0)
        dataReader.Close()
        If Not contaanno = 0 Then
            Str = "SELECT distinct(Anno) FROM RicevuteFiscali ORDER BY ANNO DESC"

            'oggetto che mi serve per eseguire il comando 
            Dim objCommand As New MySqlCommand(Str, objConnection)
            'dtm la lega col contenuto della select 
            Dim dtm As MySqlDataReader = objCommand.ExecuteReader()

            For i = 0 To contaanno - 1
                dtm.Read()
                ComboBox10.Items.Add((dtm.Item(0)).ToString())
            Next
            dtm.Close()
            ' Because the years are sorted DESC, index 0 is the newest year. Setting it raises
            ' ComboBox10_SelectedIndexChanged, which rebuilds the grid and closes objConnection
            ' before control returns here. The state check below allows for this.
            ComboBox10.SelectedIndex = 0


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView4 for the selected year. It counts matching receipts, adds that many
    ''' blank rows, then fills each row from the ordered receipt query and a per-row customer
    ''' lookup.
    ''' </summary>
    Private Sub riempiGRIGLIAfatture()
        On Error GoTo Errori

        DataGridView4.Rows.Clear()
        Dim contafatt As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim filtroanno As String = " WHERE ANNO=@anno "

        ' An empty selection drops the WHERE clause, so every year is counted and listed. The
        ' @anno parameter is still added but the text no longer refers to it.
        If ComboBox10.SelectedItem = "" Then filtroanno = ""

        Dim str As Object

        str = "SELECT Count(*) FROM RicevuteFiscali" & filtroanno

        'oggetto che mi serve per eseguire il comando 
        Dim cmd As New MySqlCommand(str, objConnection)
        cmd.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)

        'dtm la lega col contenuto della select 
        Dim dataReader As MySqlDataReader = cmd.ExecuteReader()
        ' apro datareader e prendo il primo  elemento
        dataReader.Read()
        contafatt = dataReader.Item(0)
        dataReader.Close()

        If Not contafatt = 0 Then
            ' With an Integer argument, Rows.Add adds that many empty rows. The loop then fills
            ' them by index.
            DataGridView4.Rows.Add(contafatt)

            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If

            ' filtroanno ends with a space, so "ORDER BY" joins correctly whether or not the
            ' filter is present. The newest year comes first, and within a year the highest number
            ' comes first.
            Str = "SELECT * FROM RicevuteFiscali " & filtroanno & "ORDER BY Anno DESC,Numero DESC"
            ''' PER FATTURE VENDITA prendere ORDER BY Anno DESC, Numero DESC
            'oggetto che mi serve per eseguire il comando 
            Dim objCommand As New MySqlCommand(Str, objConnectionbis)
            objCommand.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)
            'dtm la lega col contenuto della select 
            Dim dtm As MySqlDataReader = objCommand.ExecuteReader()

            ' The loop reads exactly contafatt rows, so it relies on this query returning as many
            ' rows as the count above.
            For i = 0 To contafatt - 1
                dtm.Read()
                DataGridView4.Rows(i).Cells(0).Value = (dtm.Item(4)).ToString() 'anno
                DataGridView4.Rows(i).Cells(1).Value = (dtm.Item(3)).ToString() 'numero
                DataGridView4.Rows(i).Cells(2).Value = (dtm.Item(2)).ToString() 'data
                DataGridView4.Rows(i).Cells(3).Value = (dtm.Item(1)).ToString() 'codice utne
                Dim objCommand2 As MySqlCommand
                Dim dataReader2 As MySqlDataReader
                ' dtm.Item(0) is the receipt ID, and ClienteRicevutaFiscale.Fattura holds that ID,
                ' not the receipt number. A receipt without a customer row keeps its customer cell
                ' empty.
                Str = "SELECT * FROM ClienteRicevutaFiscale WHERE Fattura = " & dtm.Item(0) & ""
                ' This runs on objConnection while dtm still holds objConnectionbis open. On a
                ' single connection, the second reader would be refused.
                objCommand2 = New MySqlCommand(Str, objConnection)

                dataReader2 = objCommand2.ExecuteReader()
                If dataReader2.Read() Then

                ' When column 12 is "R", or both name parts in columns 2 and 3 are empty, the grid
                ' shows column 1. Otherwise it shows column 2 and column 3 joined by a space.
                If (dataReader2.Item(12)).ToString() = "R" Or ((dataReader2.Item(2)).ToString() = "" And (dataReader2.Item(3)).ToString() = "") Then
                    DataGridView4.Rows(i).Cells(4).Value = (dataReader2.Item(1)).ToString() ' ragione sociale      
                Else
                    DataGridView4.Rows(i).Cells(4).Value = (dataReader2.Item(2)).ToString() & " " & (dataReader2.Item(3)).ToString() 'Cognome e Nome
                End If
                End If
                dataReader2.Close()

            Next
            dtm.Close()
            ' Both connections are closed inside the branch. The check after it also closes
            ' objConnection when the count was zero and the branch was skipped.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Errori:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim my_file_data As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(my_file_data, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub DataGridView4_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo Errori

        ' The handler acts only on the left button and only when the grid has rows. Otherwise
        ' CurrentRow could be missing.
        If e.Button = Windows.Forms.MouseButtons.Left And Not DataGridView4.Rows.Count() = 0 Then

            ' Year and number are set before ComboBox7, because changing ComboBox7's text raises
            ' TextChanged, which runs caricadatifattura at once. That first run therefore already
            ' sees the new year and number, and caricadatifattura then runs a second time from the
            ' explicit call below.
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value '  anno
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value ' numero
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value ' CODICET
            caricadatifattura()
        End If
        Exit Sub
Errori:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim my_file_data As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(my_file_data, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' This fires on every text change, whether typed or assigned from a grid click.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' A year change clears the grid and reloads it for the new selection.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub

End Class
