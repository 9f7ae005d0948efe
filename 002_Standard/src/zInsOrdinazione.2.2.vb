' Windows Forms code that builds an order: it fills the form's combo boxes from MySQL tables and
' from the main form, proposes the next order number for the current year, and appends price-list
' rows to the order grid. Every database routine works through the shared objConnection and opens
' it only when it is closed. riempiartiva, riempicodici and riempicomboclienti close the
' connection when they finish, while NumeroClienti and numerofattura leave it open. The routines
' that list rows run a count(*) query first and then call Read exactly that many times on a second
' query over the same table.
Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one grid row built from the row currently selected in SfogliaListini.DataGridView1.
    ''' Cell 2 comes from that row's column 9, cell 3 from column 1 prefixed with a label, and cell
    ''' 4 from column 10. Every later statement addresses Rows.Count - 1, so each one writes to the
    ''' row just added.
    ''' </summary>
    Private Sub CaricaDaListino()
        DataGridView1.Rows.Add(1)
        Dim strcodfor As String = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = "1"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(9).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Codice Barre: " & SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(1).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(10).Value
        ' Cell 6 is used below as a percentage rate. ComboBox3 is set to the same rate so the
        ' combo matches the new row.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = "20"
        ComboBox3.Text = "20"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        ' Cell 5 is quantity times unit price. The string cell values are converted implicitly
        ' when they take part in the arithmetic.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' The rate is added to the unit price, cell 7 is subtracted per unit, the result is
        ' rounded to two decimals with midpoint away from zero, and then it is multiplied by the
        ' quantity. Example: price 10, rate 20, cell 7 at 0 and quantity 1 gives 10 + 2 - 0 =
        ' 12.00.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
    End Sub

    ''' <summary>
    ''' Returns the number of rows in Fornitori. It opens the connection if needed and leaves it
    ''' open afterwards.
    ''' </summary>
    Function NumeroClienti()
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim strQuery As Object
        Dim Numero As Integer = 0
        ' Connessione al Database
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Imposto l'oggetto Command
        strQuery = "SELECT Count(*) FROM Fornitori"
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(strQuery, objConnection)

        objReader = objCommand.ExecuteReader
        objReader.Read()
        Numero = CInt(objReader(0))
        objReader.Close()
        Return Numero
    End Function

    ''' <summary>
    ''' Adds each ARTIVA value to ComboBox6 without clearing it first, so each call appends the full
    ''' list again.
    ''' </summary>
    Private Sub riempiartiva()

        Dim objCommand1, objCommand2 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader1, objreader2 As MySql.Data.MySqlClient.MySqlDataReader
        Dim strQuery As Object
        Dim Name As String
        Dim count1 As Integer
        ' Connessione al Database
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The count sets how many times the loop below calls Read on the second query.
        strQuery = "SELECT count(*) FROM ARTIVA "

        objCommand2 = New MySql.Data.MySqlClient.MySqlCommand(strQuery, objConnection)
        objreader2 = objCommand2.ExecuteReader
        objreader2.Read()
        count1 = CInt(objreader2(0))
        objreader2.Close()

        strQuery = "SELECT ARTIVA FROM ARTIVA "

        objCommand1 = New MySql.Data.MySqlClient.MySqlCommand(strQuery, objConnection)
        objReader1 = objCommand1.ExecuteReader
        If count1 > 0 Then
            For n As Integer = 0 To count1 - 1
                objReader1.Read()
                Name = objReader1(0).ToString
                ComboBox6.Items.Add(Name)
            Next
            objReader1.Close()
        End If

        ' Chiudo Reader e Connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Puts the next order number for the current calendar year into TextBox1. The number is one
    ''' more than the highest numero stored for that year, or 1 when the year has no orders yet.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo errorhandler
        Dim objCommand1 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader1 As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim NumeroFatture As Integer
        ' Var is untyped so that it can hold the boxed count(*) value and be compared with 0
        ' directly.
        Dim Var
        Dim Anno As Integer
        Anno = DateTime.Now.Date.Year

        ' Connessione al Database
        objCommand1 = New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand1.Connection = objConnection
        Dim sql As String
        ' Imposto l'oggetto Command
        sql = "SELECT count(*) FROM Ordinazioni WHERE Anno=@Anno"
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Anno", Anno)

        objReader1 = objCommand.ExecuteReader
        objReader1.Read()
        Var = objReader1(0)
        objReader1.Close()

        ' The count decides whether max(numero) is read. With no rows for the year, max would
        ' return a null, and CInt cannot convert it. Example: orders numbered 1 to 41 this year
        ' give 42, and an empty year gives 0 + 1 = 1.
        If Var = 0 Then
            NumeroFatture = CInt(Var)
        Else
            sql = "SELECT max(numero) FROM Ordinazioni WHERE Anno=@Anno"

            objCommand1 = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            objCommand1.Parameters.AddWithValue("@Anno", Anno)

            objReader1 = objCommand1.ExecuteReader
            objReader1.Read()
            NumeroFatture = CInt(objReader1(0))
            objReader1.Close()
        End If

        ' The integer result is converted implicitly to text for the box.
        TextBox1.Text = NumeroFatture + 1


        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(directory, DateTime.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub
' Any runtime error in the routine jumps here. The handler shows a message box, then appends one
' line to Error.log in the application's startup folder, holding the date, hour:minute, error
' number, Erl, the form name and the error description. It then clears Err so that no error is
' left pending for the caller.
errorhandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(directory, DateTime.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox5 from Materiale.CodInterno. It clears the combo first, so calling it again
    ''' replaces the list rather than duplicating it.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errorhandler
        Dim objCommand1, objCommand2 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader1, objreader2 As MySql.Data.MySqlClient.MySqlDataReader
        Dim strQuery As String
        Dim count1 As Integer

        ComboBox5.Items.Clear()

        ' Connessione al Database
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strQuery = "SELECT count(*) FROM Materiale"

        objCommand2 = New MySql.Data.MySqlClient.MySqlCommand(strQuery, objConnection)
        objreader2 = objCommand2.ExecuteReader
        objreader2.Read()
        count1 = CInt(objreader2(0))
        objreader2.Close()

        'Imposto l'oggetto Command
        If count1 > 0 Then
            strQuery = "SELECT CodInterno FROM Materiale"
            objCommand1 = New MySql.Data.MySqlClient.MySqlCommand(strQuery, objConnection)
            objReader1 = objCommand1.ExecuteReader

            For n As Integer = 0 To count1 - 1
                objReader1.Read()
                ComboBox5.Items.Add(objReader1(0))
            Next
            objReader1.Close()
        End If

        ' Chiudo Reader e Connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(directory, DateTime.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub
' This handler has the same message and log format as the one in numerofattura. It does not close
' the reader or the connection, so after an error the connection stays in whatever state the
' failing step left it.
errorhandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(directory, DateTime.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Adds the four rate values shown on Principale to ComboBox3 in IVA1 to IVA4 order. The combo
    ''' is not cleared first.
    ''' </summary>
    Private Sub riempiiva()

        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)


    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox1 with one entry per Fornitori row, sorted by RagioneSociale, Cognome and
    ''' Nome. For each entry it stores that row's ID in CLIENTE at the same index, so a combo
    ''' SelectedIndex can be turned back into an ID through CLIENTE.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errorhandler
        Dim objCommand1, objCommand2 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader1, objreader2 As MySql.Data.MySqlClient.MySqlDataReader
        Dim strQuery As String
        Dim count1 As Integer

        ComboBox1.Items.Clear()

        ' Connessione al Database
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strQuery = "SELECT count(*) FROM Fornitori"

        objCommand2 = New MySql.Data.MySqlClient.MySqlCommand(strQuery, objConnection)
        objreader2 = objCommand2.ExecuteReader
        objreader2.Read()
        count1 = CInt(objreader2(0))
        objreader2.Close()

        'Imposto l'oggetto Command
        If count1 > 0 Then
            strQuery = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            objCommand1 = New MySql.Data.MySqlClient.MySqlCommand(strQuery, objConnection)
            objReader1 = objCommand1.ExecuteReader

            For n As Integer = 0 To count1 - 1
                objReader1.Read()
                ' The label depends on RagioneSociale. When it is non-empty the entry reads
                ' "RagioneSociale (Cognome Nome)", for example "Rossi Srl (Rossi Mario)";
                ' otherwise it reads just "Cognome Nome".
                If objReader1(1).ToString <> "" Then
                    ComboBox1.Items.Add(objReader1(1) & " (" & objReader1(2) & " " & objReader1(3) & ")")
                Else
                    ComboBox1.Items.Add(objReader1(2) & " " & objReader1(3))
                End If

                ' CLIENTE must have at least count1 slots, or this assignment raises an error and
                ' control moves to the handler.
                CLIENTE(n) = CInt(objReader1(0))
            Next
            objReader1.Close()
        End If

        ' Chiudo Reader e Connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(directory, DateTime.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub
errorhandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(directory, DateTime.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
        ' Unlike the other handlers in this class, this one also closes whichever readers are
        ' still open and then the connection. A later call therefore does not find an open reader
        ' on objConnection.
        If objreader2 IsNot Nothing AndAlso Not objreader2.IsClosed Then objreader2.Close()
        If objReader1 IsNot Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub


End Class
