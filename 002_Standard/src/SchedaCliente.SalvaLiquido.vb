' Saves the contact-lens solution fields of a client card to Table09 and records the change in the
' Operazioni history table. It also checks input in a set of amount and quantity boxes, and fills
' product fields from the Merce table when a valid barcode is typed. Saving counts the matching
' rows, then updates or inserts, on the shared objConnection, which is opened when closed and
' closed again between the data write and the history write. The barcode handlers run on every
' text change and call a lookup once the text has 12 or 13 characters and the matching check
' function returns 1. The lookups read Merce columns by position, and any runtime error in them is
' shown in a message and appended to Error.log in the startup folder.
Imports MySql.Data.MySqlClient

Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    '*****variabili generiche

    Private Sub salvaLiquido()

        ' Saves TextBox74 and TextBox75 for the current client (ID) under a liquid kind chosen
        ' from ComboBox16, then writes a history row and reports success. There is no error
        ' handler, so a failing statement raises to the caller and nothing after it runs.
        Dim SQLz As String
        Dim comando As Common.DbCommand
        Dim reader As Common.DbDataReader
        Dim Count As Integer
        ' Default kind, kept when ComboBox16 holds text that none of the cases below lists.
        Dim qCliente As String = "Liquido"

        ' Maps the combo text to the CODICE key. Only the first label is renamed: 'SOLUZIONE PER
        ' LAC ' must match exactly, trailing space included, to become 'Liquido'. The other five
        ' labels are stored as they read; for example 'ENZIMI' gives CODICE 'ENZIMI'.
        Select Case ComboBox16.Text
            Case "SOLUZIONE PER LAC "
                qCliente = "Liquido"
            Case "SOLUZIONE DISINFETTANTE"
                qCliente = ComboBox16.Text
            Case "LIQUIDO CONSERVAZIONE"
                qCliente = ComboBox16.Text
            Case "LIQUIDO DETERGENTE"
                qCliente = ComboBox16.Text
            Case "LIQUIDO RISCIACQUANTE"
                qCliente = ComboBox16.Text
            Case "ENZIMI"
                qCliente = ComboBox16.Text
        End Select


        ' The connection belongs to the form; it is opened only when closed, so an already open
        ' connection is reused.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' Counts rows for this client and kind to choose between update and insert, so saves
        ' through this method keep one row per CampoA1/CODICE pair.
        SQLz = "SELECT Count(*) FROM Table09 WHERE CampoA1=? AND CODICE=?"
        comando = NuovoComando(objConnection, SQLz)
        ' Values are added in the same order as the ? markers, which positional binding relies on;
        ' ID is stored as text.
        comando.Parameters.AddWithValue("@CampoA1", ID.ToString)
        comando.Parameters.AddWithValue("@CODICE", qCliente)
        reader = comando.ExecuteReader
        ' COUNT(*) always returns one row, so Read and Item(0) are valid even when nothing
        ' matches, giving 0.
        reader.Read()
        Count = reader.Item(0)
        ' The reader is closed before the next command runs on the same connection.
        reader.Close()


        ' Example: the first save for a client with 'ENZIMI' finds 0 rows and inserts; a later
        ' save with the same selection finds 1 and overwrites CampoA2 and CampoA3.
        If Count > 0 Then
            '**********UPDATE
            SQLz = "UPDATE Table09 SET CampoA2=?,CampoA3=? WHERE CampoA1=? AND CODICE=?"
            Dim comando3 = NuovoComando(objConnection, SQLz)
            comando3.Parameters.AddWithValue("@CampoA2", TextBox74.Text)
            comando3.Parameters.AddWithValue("@CampoA3", TextBox75.Text)
            ' The key values go last so they line up with the WHERE markers that follow the two
            ' SET markers.
            comando3.Parameters.AddWithValue("@CampoA1", ID.ToString)
            comando3.Parameters.AddWithValue("@CODICE", qCliente)
            Dim firstInt As OleDb.OleDbDataAdapter = comando3.ExecuteScalar()
        Else
            '*********INSERT
            SQLz = "INSERT INTO Table09 (CODICE,CampoA1,CampoA2,CampoA3)"
            SQLz = SQLz & " VALUES "
            SQLz = SQLz & "(?,?,?,?)"
            Dim comando7 = NuovoComando(objConnection, SQLz)
            comando7.Parameters.AddWithValue("@CODICE", qCliente)
            comando7.Parameters.AddWithValue("@CampoA1", ID.ToString)
            comando7.Parameters.AddWithValue("@CampoA2", TextBox74.Text)
            comando7.Parameters.AddWithValue("@CampoA3", TextBox75.Text)
            Dim secondInt As OleDb.OleDbDataAdapter = comando7.ExecuteScalar()
        End If

        ' Closes after the data write; the history write below reopens it, so the two writes use
        ' separate open/close cycles.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        '******testo operazione
        '*********STORICIZZAZIONE
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim testoOpe As String
        ' The user name comes from a text box on the Principale form, so that form must be
        ' available when saving.
        testoOpe = Principale.TextBox6.Text
        SQLz = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim comando9 = NuovoComando(objConnection, SQLz)
        ' Stores the date part only; the time goes in its own column.
        comando9.Parameters.AddWithValue("@Data", Now.Date)
        ' Hour and minute are joined without padding, so 9:05 is stored as '9:5'.
        comando9.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        ' The history text names the client by the contents of TextBox1 and TextBox2.
        comando9.Parameters.AddWithValue("@Testo", "Modificati i dati Liquido LAC del Cliente: " & Me.TextBox1.Text & " " & Me.TextBox2.Text)
        comando9.Parameters.AddWithValue("@Utente", testoOpe)
        Dim Int3 As OleDb.OleDbDataAdapter = comando9.ExecuteScalar()
        '********sTORICIZZAZIONE
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reached only when both writes succeed, because any exception earlier leaves the method.
        MsgBox("I dati del cliente sono stati salvati.")
    End Sub

    ''' <summary>
    ''' Blocks every keystroke except digits, backspace (code 8) and comma (code 44), the decimal
    ''' separator these amounts use; setting Handled stops the character from reaching the box.
    ''' Commas pass freely, so '1,2,3' can be typed, and the Leave handler catches that.
    ''' </summary>
    Private Sub TextBox55_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox55.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox55.
    ''' </summary>
    Private Sub TextBox59_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox59.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as TextBox55.
    ''' </summary>
    Private Sub TextBox62_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox62.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as TextBox55.
    ''' </summary>
    Private Sub TextBox65_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox65.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as TextBox55.
    ''' </summary>
    Private Sub TextBox66_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox66.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as TextBox55.
    ''' </summary>
    Private Sub TextBox70_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox70.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On leaving, an empty box becomes '0,00', and a value with more than one comma is reset to
    ''' '0,00' with a warning. Split returns one element more than the number of commas, so UBound
    ''' equals the comma count: '12,50' gives 1 and is kept, '1,2,3' gives 2 and is reset.
    ''' </summary>
    Private Sub TextBox55_Leave(sender As Object, e As System.EventArgs) Handles TextBox55.Leave
        If TextBox55.Text = "" Then
            TextBox55.Text = "0,00"
        End If
        Dim UltimoElem As Integer
        Dim arr() As String = Split(TextBox55.Text, ",")
        UltimoElem = UBound(arr)
        If UltimoElem > 1 Then
            TextBox55.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Same rule as TextBox55_Leave: empty becomes '0,00', and more than one comma resets the box.
    ''' </summary>
    Private Sub TextBox59_Leave(sender As Object, e As System.EventArgs) Handles TextBox59.Leave
        If TextBox59.Text = "" Then
            TextBox59.Text = "0,00"
        End If
        Dim UltimoElem As Integer
        Dim arr() As String = Split(TextBox59.Text, ",")
        UltimoElem = UBound(arr)
        If UltimoElem > 1 Then
            TextBox59.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Same empty-to-zero and single-comma rule as TextBox55_Leave.
    ''' </summary>
    Private Sub TextBox62_Leave(sender As Object, e As System.EventArgs) Handles TextBox62.Leave
        If TextBox62.Text = "" Then
            TextBox62.Text = "0,00"
        End If
        Dim UltimoElem As Integer
        Dim arr() As String = Split(TextBox62.Text, ",")
        UltimoElem = UBound(arr)
        If UltimoElem > 1 Then
            TextBox62.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Same empty-to-zero and single-comma rule as TextBox55_Leave.
    ''' </summary>
    Private Sub TextBox65_Leave(sender As Object, e As System.EventArgs) Handles TextBox65.Leave
        If TextBox65.Text = "" Then
            TextBox65.Text = "0,00"
        End If
        Dim UltimoElem As Integer
        Dim arr() As String = Split(TextBox65.Text, ",")
        UltimoElem = UBound(arr)
        If UltimoElem > 1 Then
            TextBox65.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Same empty-to-zero and single-comma rule as TextBox55_Leave.
    ''' </summary>
    Private Sub TextBox66_Leave(sender As Object, e As System.EventArgs) Handles TextBox66.Leave
        If TextBox66.Text = "" Then
            TextBox66.Text = "0,00"
        End If
        Dim UltimoElem As Integer
        Dim arr() As String = Split(TextBox66.Text, ",")
        UltimoElem = UBound(arr)
        If UltimoElem > 1 Then
            TextBox66.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Same empty-to-zero and single-comma rule as TextBox55_Leave.
    ''' </summary>
    Private Sub TextBox70_Leave(sender As Object, e As System.EventArgs) Handles TextBox70.Leave
        If TextBox70.Text = "" Then
            TextBox70.Text = "0,00"
        End If
        Dim UltimoElem As Integer
        Dim arr() As String = Split(TextBox70.Text, ",")
        UltimoElem = UBound(arr)
        If UltimoElem > 1 Then
            TextBox70.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the '0,00' placeholder on click so typing starts in an empty box; other values are
    ''' left alone, and Leave puts '0,00' back if the box stays empty.
    ''' </summary>
    Private Sub TextBox55_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox55.MouseClick
        If TextBox55.Text = "0,00" Then
            TextBox55.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox55.
    ''' </summary>
    Private Sub TextBox59_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox59.MouseClick
        If TextBox59.Text = "0,00" Then
            TextBox59.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox55.
    ''' </summary>
    Private Sub TextBox62_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox62.MouseClick
        If TextBox62.Text = "0,00" Then
            TextBox62.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox55.
    ''' </summary>
    Private Sub TextBox65_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox65.MouseClick
        If TextBox65.Text = "0,00" Then
            TextBox65.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox55.
    ''' </summary>
    Private Sub TextBox66_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox66.MouseClick
        If TextBox66.Text = "0,00" Then
            TextBox66.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox55.
    ''' </summary>
    Private Sub TextBox70_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox70.MouseClick
        If TextBox70.Text = "0,00" Then
            TextBox70.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' These quantity boxes share the digit, backspace and comma filter, but their Leave handlers
    ''' apply a different rule from the amount boxes.
    ''' </summary>
    Private Sub TextBox77_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox77.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox78_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox78.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox80_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox80.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox81_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox81.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox82_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox82.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox83_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox83.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any text that IsNumeric rejects, including an empty box, becomes '0' on leaving; these boxes
    ''' get no comma-count check and no '0,00' placeholder.
    ''' </summary>
    Private Sub TextBox77_Leave(sender As Object, e As System.EventArgs) Handles TextBox77.Leave
        If Not IsNumeric(TextBox77.Text) Then
            TextBox77.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Same non-numeric-to-'0' rule as TextBox77.
    ''' </summary>
    Private Sub TextBox78_Leave(sender As Object, e As System.EventArgs) Handles TextBox78.Leave
        If Not IsNumeric(TextBox78.Text) Then
            TextBox78.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Same non-numeric-to-'0' rule as TextBox77.
    ''' </summary>
    Private Sub TextBox80_Leave(sender As Object, e As System.EventArgs) Handles TextBox80.Leave
        If Not IsNumeric(TextBox80.Text) Then
            TextBox80.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Same non-numeric-to-'0' rule as TextBox77.
    ''' </summary>
    Private Sub TextBox81_Leave(sender As Object, e As System.EventArgs) Handles TextBox81.Leave
        If Not IsNumeric(TextBox81.Text) Then
            TextBox81.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Same non-numeric-to-'0' rule as TextBox77.
    ''' </summary>
    Private Sub TextBox82_Leave(sender As Object, e As System.EventArgs) Handles TextBox82.Leave
        If Not IsNumeric(TextBox82.Text) Then
            TextBox82.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Same non-numeric-to-'0' rule as TextBox77.
    ''' </summary>
    Private Sub TextBox83_Leave(sender As Object, e As System.EventArgs) Handles TextBox83.Leave
        If Not IsNumeric(TextBox83.Text) Then
            TextBox83.Text = "0"
        End If
    End Sub

    Private Sub TextBox77_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox77.TextChanged

    End Sub

    ''' <summary>
    ''' Any text change enables CheckBox19, and nothing here disables it again, even if the box is
    ''' cleared.
    ''' </summary>
    Private Sub TextBox76_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox76.TextChanged
        CheckBox19.Enabled = True
    End Sub

    ''' <summary>
    ''' Discards typed characters so the combo text can't be changed by typing; arrow keys and mouse
    ''' selection don't raise KeyPress, so they still work.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same typing block as ComboBox7.
    ''' </summary>
    Private Sub ComboBox8_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same typing block as ComboBox7.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same typing block as ComboBox7.
    ''' </summary>
    Private Sub ComboBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same typing block as ComboBox7.
    ''' </summary>
    Private Sub ComboBox11_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox11.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs on every change, so the lookup starts as soon as the text has 12 characters and
    ''' controllaseUPC returns 1, or 13 and controllaseEAN returns 1. A 13-digit code can therefore
    ''' trigger at 12 characters and again at 13. NuovaLACAperta is set after the lookup whether or
    ''' not the code was found.
    ''' </summary>
    Private Sub TextBox88_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox88.TextChanged
        If (TextBox88.Text.Length = 12 And controllaseUPC(TextBox88.Text) = 1) Or (TextBox88.Text.Length = 13 And controllaseEAN(TextBox88.Text) = 1) Then
            riempiLACDdamerce()
            NuovaLACAperta = 1
        End If
    End Sub
    ''' <summary>
    ''' Same trigger as TextBox88, but it fills the other set of lens fields through
    ''' riempiLACSdamerce.
    ''' </summary>
    Private Sub TextBox87_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox87.TextChanged
        If (TextBox87.Text.Length = 12 And controllaseUPC(TextBox87.Text) = 1) Or (TextBox87.Text.Length = 13 And controllaseEAN(TextBox87.Text) = 1) Then
            riempiLACSdamerce()
            NuovaLACAperta = 1
        End If
    End Sub

    ''' <summary>
    ''' Same trigger for the solution barcode; it sets NuovaLiquidoAperta instead.
    ''' </summary>
    Private Sub TextBox84_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox84.TextChanged
        If (TextBox84.Text.Length = 12 And controllaseUPC(TextBox84.Text) = 1) Or (TextBox84.Text.Length = 13 And controllaseEAN(TextBox84.Text) = 1) Then
            riempiSOLUZIONEdamerce()
            NuovaLiquidoAperta = 1
        End If
    End Sub
    ''' <summary>
    ''' Fills TextBox71, 72, 64, 63 and 85 from the Merce row whose CODBAR equals TextBox88 and
    ''' whose Campo10 is 'LAC' or 'LENTE'. It counts first and then reads the row; when several rows
    ''' match, only the first one read is used. The connection is opened if needed and left open.
    ''' </summary>
    Private Sub riempiLACDdamerce()
        ' Any runtime error jumps to errore, and the steps after the failing one do not run.
        On Error GoTo errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Count As Integer
        Dim sString As String
        Dim comando As Common.DbCommand
        Dim reader As Common.DbDataReader

        ' The count query and the row query use the same filter, so a count above zero means the
        ' Read below finds a row.
        sString = "SELECT count(*) FROM Merce WHERE CODBAR=? AND (Campo10='LAC' OR Campo10='LENTE')"
        comando = NuovoComando(objConnection, sString)
        comando.Parameters.AddWithValue("@CODBAR", TextBox88.Text)
        reader = comando.ExecuteReader
        reader.Read()
        Count = reader.Item(0)
        reader.Close()

        If Count > 0 Then
            sString = "SELECT * FROM Merce WHERE CODBAR=? AND (Campo10='LAC' OR Campo10='LENTE')"
            Dim comando3 = NuovoComando(objConnection, sString)
            comando3.Parameters.AddWithValue("@CODBAR", TextBox88.Text)
            Dim reader3 As Common.DbDataReader = comando3.ExecuteReader()
            reader3.Read()
            ' Columns are read by position (3, 17, 6, 10, 5), so this depends on the column order
            ' of Merce; ToString turns DBNull into an empty string.
            TextBox71.Text = reader3.Item(3).ToString
            TextBox72.Text = reader3.Item(17).ToString
            TextBox64.Text = reader3.Item(6).ToString
            TextBox63.Text = reader3.Item(10).ToString
            TextBox85.Text = reader3.Item(5).ToString
            reader3.Close()
        Else
            ' The not-found warning appears only when FineApertura is 1; otherwise a missing code
            ' is silent.
            If FineApertura = 1 Then
                MsgBox("LAC non presente.", MsgBoxStyle.Exclamation)
            End If

        End If

        ' Exit Sub keeps the normal path from falling into the error block.
        Exit Sub
errore:
        ' Shows the error number, then appends one line to Error.log in the startup folder with
        ' day/month/year, unpadded hour:minute, Err.Number, Err.Erl and the description.
        ' AppendAllText creates the file if it does not exist.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim File As String = "" & Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(File, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Same steps as riempiLACDdamerce, driven by TextBox87, filling TextBox60, 61, 53, 52 and 86
    ''' from the same column positions.
    ''' </summary>
    Private Sub riempiLACSdamerce()
        On Error GoTo errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Count As Integer
        Dim sString As String
        Dim comando As Common.DbCommand
        Dim reader As Common.DbDataReader

        sString = "SELECT count(*) FROM Merce WHERE CODBAR=? AND (Campo10='LAC' OR Campo10='LENTE')"
        comando = NuovoComando(objConnection, sString)
        comando.Parameters.AddWithValue("@CODBAR", TextBox87.Text)
        reader = comando.ExecuteReader
        reader.Read()
        Count = reader.Item(0)
        reader.Close()

        ' A positive count guarantees the row query below returns at least one row.
        If Count > 0 Then
            sString = "SELECT * FROM Merce WHERE CODBAR=? AND (Campo10='LAC' OR Campo10='LENTE')"
            Dim comando3 = NuovoComando(objConnection, sString)
            comando3.Parameters.AddWithValue("@CODBAR", TextBox87.Text)
            Dim reader3 As Common.DbDataReader = comando3.ExecuteReader()
            reader3.Read()
            ' Same positional reads as the TextBox88 lookup, so any change to the Merce column
            ' order affects both.
            TextBox60.Text = reader3.Item(3).ToString
            TextBox61.Text = reader3.Item(17).ToString
            TextBox53.Text = reader3.Item(6).ToString
            TextBox52.Text = reader3.Item(10).ToString
            TextBox86.Text = reader3.Item(5).ToString
            reader3.Close()
        Else
            ' The warning again depends on FineApertura being 1.
            If FineApertura = 1 Then
                MsgBox("LAC non presente.", MsgBoxStyle.Exclamation)
            End If

        End If

        Exit Sub
errore:
        ' Same message and Error.log line as riempiLACDdamerce.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim File As String = "" & Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(File, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub


    ''' <summary>
    ''' Looks up the barcode in TextBox84 in Merce and copies the solution's description and type into
    ''' TextBox74 and TextBox75, from the positions the lens lookups read.
    ''' </summary>
    Private Sub riempiSOLUZIONEdamerce()
        ' Unlike the lens lookups, this runs one query with no Campo10 filter, uses the result of
        ' Read to detect a missing code, and closes the connection afterwards.
        On Error GoTo errore
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim comando = NuovoComando(objConnection, "SELECT * FROM Merce WHERE CODBAR=?")
        comando.Parameters.AddWithValue("@CODBAR", TextBox84.Text)
        Dim reader As Common.DbDataReader = comando.ExecuteReader()
        ' Read returns False when no row matches, and the not-found warning again depends on
        ' FineApertura being 1.
        If reader.Read() Then
            TextBox74.Text = reader.Item(3).ToString
            ' Item(3) and Item(5) are the positions the lens lookups put into their first and last
            ' fields.
            TextBox75.Text = reader.Item(5).ToString
        ElseIf FineApertura = 1 Then
            MsgBox("Soluzione non presente.", MsgBoxStyle.Exclamation)
        End If
        reader.Close()
        ' Closed here on success; salvaLiquido reopens it when it needs it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
errore:
        ' Unlike the lens lookups, this handler logs without first checking Err.Number.
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
End Class
