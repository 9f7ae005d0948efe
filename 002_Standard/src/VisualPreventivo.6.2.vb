' Lets a user pick a saved quote by year, month and number and loads it into the form's documents
' tab. Picking a month in ComboBox9 runs riempinumeri, which fills ComboBox7 with that period's
' quote numbers. Picking a number runs caricadatifattura, which goes through riempifattura to read
' the quote's payment fields, VAT rates, day, customer data, rows and a Table01 value into the
' controls. Every routine shares objConnection, opening it only when closed. Errors show a message
' box and add a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Net.Mail
Imports System.Drawing.BufferedGraphicsContext
Imports System.Drawing.BufferedGraphics
Imports System.Math.Abs
Imports System.Math.Asin
Imports System.Math.Pow
Imports System.Math.Sqrt
Imports System.Int32
Imports System.String
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form


#Region "Tab Documenti"


    ''' <summary>
    ''' Fills ComboBox7 with the quote numbers for the year in ComboBox1 and the month in ComboBox9,
    ''' or disables it when that period has none.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo ErrorHandler

        Dim comm2 As System.Data.OleDb.OleDbCommand
        Dim numerodifatture As Integer
        Dim sSql2 As String
        Dim objDataReader2 As System.Data.OleDb.OleDbDataReader
        Dim comm3 As New OleDb.OleDbCommand
        Dim sSql3 As String
        Dim objDataReader3 As System.Data.OleDb.OleDbDataReader
        Dim i As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        comm3.Connection = objConnection

        ' The count is read first so the loop below knows how many rows to read, and so the empty
        ' case can be told apart.
        sSql2 = "SELECT count(*) FROM Preventivi WHERE Anno=? AND Mese=?"
        comm2 = New System.Data.OleDb.OleDbCommand(sSql2, objConnection)
        ' CInt raises an error when the combo text is not numeric, such as the "Selezionare"
        ' placeholder, and that sends control straight to ErrorHandler.
        comm2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        comm2.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
        objDataReader2 = comm2.ExecuteReader()

        objDataReader2.Read()
        numerodifatture = objDataReader2(0)
        objDataReader2.Close()

        ComboBox7.Items.Clear()

        If numerodifatture <> 0 Then

            sSql3 = "SELECT Numero FROM Preventivi WHERE Anno=? AND Mese=?"
            Dim comm4 As New System.Data.OleDb.OleDbCommand(sSql3, objConnection)
            comm4.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            comm4.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
            Dim objDataReader4 As System.Data.OleDb.OleDbDataReader = comm4.ExecuteReader()

            ' Reads exactly the counted number of rows, so the second query must return the same
            ' rows as the count query.
            For i = 0 To numerodifatture - 1
                objDataReader4.Read()
                ComboBox7.Items.Add((objDataReader4(0)))

            Next
            objDataReader4.Close()

            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun Preventivo"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A run with no error also falls through to this label with Err.Number at 0, so the block below
' runs only after a real error.
ErrorHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each log line records day/month/year, hour:minute, the error number, Err.Erl and the
            ' description.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' The placeholder text is skipped so that no lookup is tried with a non-numeric month.
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            Call riempinumeri()
            Call cancellafattura()
        End If
    End Sub


    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Clearing Items in riempinumeri sets SelectedIndex to -1, and this guard stops a load
        ' from running then.
        If ComboBox7.SelectedIndex <> -1 Then Call caricadatifattura()

    End Sub

    ''' <summary>
    ''' Loads the chosen quote and works out how many printed pages its rows need, at 20 rows per
    ''' page.
    ''' </summary>
    Private Sub caricadatifattura()
        Call riempifattura()

        ' Int truncates 1 + rows/20 - 0.01, so 20 rows give Int(1.99) = 1, 21 rows give Int(2.04)
        ' = 2, 40 rows give Int(2.99) = 2, and 0 rows give Int(0.99) = 0.
        NumeroRighe = DataGridView1.RowCount

        ' Imposta il numero delle pagine
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the quote's four VAT rates with a percent sign in column 1 of DataGridView2 and passes
    ''' them to riempiiva. It falls back to FIVA1 to FIVA4 when the read fails for any reason.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)

        ' The connection is left open on return, and riempifattura goes on using it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objDataReader5 As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            Dim comm5 As System.Data.OleDb.OleDbCommand
            Dim sSql4
            sSql4 = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            comm5 = New System.Data.OleDb.OleDbCommand(sSql4, objConnection)
            objDataReader5 = comm5.ExecuteReader()
            ' When no IvaPreventivi row matches, Read returns False and the field access below
            ' throws, so the Catch branch supplies the fallback rates.
            objDataReader5.Read()

            DataGridView2.Rows(0).Cells(1).Value = objDataReader5(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objDataReader5(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objDataReader5(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objDataReader5(3) & "%"

            Call riempiiva(objDataReader5(0), objDataReader5(1), objDataReader5(2), objDataReader5(3))
            objDataReader5.Close()

        Catch ex As Exception
            ' The reader is closed before the fallback so that the connection can run the caller's
            ' next command. DataGridView2 needs at least four rows here as well.
            If objDataReader5 IsNot Nothing AndAlso Not objDataReader5.IsClosed Then objDataReader5.Close()

            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"

            Call riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

        End Try

    End Sub

    ''' <summary>
    ''' Loads every part of the quote picked by number (ComboBox7) and year (ComboBox1). Because of
    ''' On Error, the first failing step skips all the remaining steps and goes to ErrorHandler.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo ErrorHandler

        Call cancellafattura()

        Dim comm As New OleDb.OleDbCommand
        Dim sSql As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        comm.Connection = objConnection

        ' The month is not part of the filter, so Numero and Anno alone pick the quote. This query
        ' reads the payment fields into ComboBox4 and TextBox15 to TextBox17.
        sSql = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim comm5 As New OleDb.OleDbCommand(sSql, objConnection)
        comm5.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comm5.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim objDataReader5 As System.Data.OleDb.OleDbDataReader = comm5.ExecuteReader()
        objDataReader5.Read()

        ComboBox4.Text = objDataReader5(0)
        TextBox15.Text = objDataReader5(1)
        TextBox16.Text = objDataReader5(2)
        TextBox17.Text = objDataReader5(3)
        Dim tr
        tr = objDataReader5(4).ToString
        objDataReader5.Close()


        'Prende L'ID della fattura da passare.
        sSql = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        ' The ID found here keys the IvaPreventivi, ClientePreventivo and Table01 lookups below.
        Dim comm3 As New OleDb.OleDbCommand(sSql, objConnection)
        comm3.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comm3.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim objDataReader3 As System.Data.OleDb.OleDbDataReader = comm3.ExecuteReader()
        objDataReader3.Read()
        Dim IDFAT As Integer = objDataReader3(0)
        objDataReader3.Close()
        Call RiempicomboIVA(IDFAT)

        If tr <> "" Then
        End If

        ' This check only reopens the connection when it has been closed. RiempicomboIVA normally
        ' leaves it open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Ricava il giorno della data! per i documenti di trasporto
        sSql = "SELECT Giorno FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim comm10 As New OleDb.OleDbCommand(sSql, objConnection)
        comm10.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comm10.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim objDataReader10 As System.Data.OleDb.OleDbDataReader = comm10.ExecuteReader()
        objDataReader10.Read()
        ' GIORNO keeps the quote's day for the transport documents, as the comment above says.
        GIORNO = objDataReader10(0)
        objDataReader10.Close()


        'Ricerca il cliente
        Dim CLI As Integer = 0

        'ricerca di un cliente diverso dalla fattura!
        sSql = "SELECT RagSociale,Cognome,Nome FROM ClientePreventivo WHERE Fattura=" & IDFAT & ""
        Dim comm13 As New OleDb.OleDbCommand(sSql, objConnection)
        Dim objDataReader13 As System.Data.OleDb.OleDbDataReader = comm13.ExecuteReader()
        objDataReader13.Read()
        ' The item text is built the way ComboBox8 lists customers. RagSociale A, Cognome B and
        ' Nome C give "A (B C)". An empty RagSociale gives "B C". An empty Cognome gives just "A".
        If objDataReader13(0).ToString <> "" And objDataReader13(1).ToString <> "" Then
            ComboBox8.SelectedItem = objDataReader13(0).ToString & " (" & objDataReader13(1).ToString & " " & objDataReader13(2).ToString & ")"

        ElseIf objDataReader13(0).ToString = "" And objDataReader13(1).ToString <> "" Then
            ComboBox8.SelectedItem = objDataReader13(1).ToString & " " & objDataReader13(2).ToString
        Else
            ComboBox8.SelectedItem = objDataReader13(0).ToString
        End If


        'Ricerca il cliente diverso dalla fattura!
        'Riempe i campi cliente diversi dalla fattura

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Columns go to the fields by position: 3 Via to TextBox5, 4 N to TextBox4, 5 CAP to
        ' TextBox3, 6 Città to TextBox7, 7 Piva to TextBox18, 8 CF to TextBox8, 9 Stato to
        ' TextBox9 and 10 Provincia to TextBox22. Intestazione is selected but not read.
        sSql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & IDFAT & ""
        Dim comm14 As New OleDb.OleDbCommand(sSql, objConnection)
        Dim objDataReader14 As System.Data.OleDb.OleDbDataReader = comm14.ExecuteReader()
        objDataReader14.Read()

        TextBox20.Text = objDataReader14(0).ToString
        TextBox19.Text = objDataReader14(1).ToString
        TextBox21.Text = objDataReader14(2).ToString
        TextBox3.Text = objDataReader14(5).ToString
        TextBox4.Text = objDataReader14(4).ToString
        TextBox5.Text = objDataReader14(3).ToString
        TextBox7.Text = objDataReader14(6).ToString
        TextBox18.Text = objDataReader14(7).ToString
        TextBox8.Text = objDataReader14(8).ToString
        TextBox9.Text = objDataReader14(9).ToString
        TextBox22.Text = objDataReader14(10).ToString
        objDataReader14.Close()
        ' This line is reached only when both customer reads succeeded, because any failure above
        ' has already jumped to ErrorHandler.
        CLI = 1 'Segnala che l'abbiamo trovato!
        objDataReader13.Close()

        If CLI = 1 Then
            Call riempicampicliente()
        End If

        ' Rows are loaded only after the customer fields are filled.
        Call riempirighefattura()

        'Trova ed Inserisce la riga interessi

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' CampoA5 is compared as text, so the ID is wrapped in quotes. The count decides whether a
        ' value exists to be read.
        sSql = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & IDFAT & "'"
        Dim comm7 As New OleDb.OleDbCommand(sSql, objConnection)
        Dim objDataReader7 As System.Data.OleDb.OleDbDataReader = comm7.ExecuteReader()
        objDataReader7.Read()
        Dim nume As Integer = objDataReader7(0)
        objDataReader7.Close()

        ' When there are several matches, only the first CampoA6 read goes into TextBox23.
        If nume > 0 Then
            sSql = "SELECT CampoA6 FROM Table01 WHERE CampoA5='" & IDFAT & "'"
            Dim comm8 As New OleDb.OleDbCommand(sSql, objConnection)
            Dim objDataReader8 As System.Data.OleDb.OleDbDataReader = comm8.ExecuteReader()
            objDataReader8.Read()

            TextBox23.Text = objDataReader8(0).ToString

            objDataReader8.Close()

        End If


        ' On success the connection is closed here, so the next load opens it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:
        ' The same handling as in riempinumeri: close the connection, warn the user, append to
        ' Error.log and leave the sub.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub


#End Region

End Class
