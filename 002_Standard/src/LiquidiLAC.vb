''' <summary>
''' Loads and saves seven rows of Table09 for one customer in a Jet database. Each row is picked by
''' a fixed Codice string together with the customer id in CampoA1, and is shown in its own group of
''' two text boxes, a date picker and a note box. When the form is shown, every picker is set to
''' today and the seven loaders run in turn on one shared connection, which they open if needed and
''' leave open. Each of the seven button handlers writes back one group: it counts matching rows,
''' updates them if any exist or inserts a new row otherwise, and then closes the connection.
''' </summary>
Public Class LiquidiLAC
    ''' <summary>
    ''' Jet OLE DB connection shared by every loader and save handler. Its data source is the path
    ''' in Principale.TextBox5, read once when the form instance is constructed, so a path changed
    ''' later is not seen by this instance.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";" & _
                                               "Persist Security Info=False")

    ''' <summary>
    ''' Customer key compared with CampoA1 in every query. The text is converted to Integer at
    ''' construction, so text that isn't a whole number makes creating the form fail, and later
    ''' edits to SchedaCliente.TextBox35 do not reach a form that already exists.
    ''' </summary>
    Dim IDCliente As Integer = SchedaCliente.TextBox35.Text
    ''' <summary>
    ''' Nothing is prepared here; all loading is done in the Shown handler.
    ''' </summary>
    Private Sub LiquidiLAC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Runs once the form has appeared. It fills all seven groups, one loader after another, over
    ''' the same connection.
    ''' </summary>
    Private Sub LiquidiLAC_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The pickers are reset before any loading, so a group with no stored row, or with a
        ' stored date that can't be read, still ends up showing today.
        DateTimePicker1.Value = Date.Today
        DateTimePicker2.Value = Date.Today
        DateTimePicker3.Value = Date.Today
        DateTimePicker4.Value = Date.Today
        DateTimePicker5.Value = Date.Today
        DateTimePicker6.Value = Date.Today
        DateTimePicker7.Value = Date.Today


        '###########################################################################################
        '####################################### SOLUZIONE PER LAC
        '###########################################################################################
        CaricaSOLUZIONEPERLAC()
        '###########################################################################################
        '####################################### SOLUZIONE DISINFETTANTE
        '###########################################################################################
        CaricaSOLUZIONEDISINFETTANTE()
        '###########################################################################################
        '####################################### LIQUIDO CONSERVAZIONE
        '###########################################################################################
        CaricaLIQUIDOCONSERVAZIONE()
        '###########################################################################################
        '####################################### LIQUIDO DETERGENTE
        '###########################################################################################
        CaricaLIQUIDODETERGENTE()
        '###########################################################################################
        '####################################### LIQUIDO RISCIACQUANTE
        '###########################################################################################
        CaricaLIQUIDORISCIACQUANTE()
        '###########################################################################################
        '####################################### LACRIME ARTIFICIALI
        '###########################################################################################
        CaricaLACRIMEARTIFICIALI()
        '###########################################################################################
        '####################################### ENZIMI
        '###########################################################################################
        CaricaENZIMI()
    End Sub

    ''' <summary>
    ''' Fills TextBox2, TextBox3, DateTimePicker1 and TextBox4 from the Table09 row whose Codice is
    ''' "Liquido" for this customer. That is the same key Button32_Click writes, not the heading
    ''' text used in Shown. A count query runs first, so the row is read only when one exists;
    ''' otherwise the four controls are blanked.
    ''' </summary>
    Private Sub CaricaSOLUZIONEPERLAC()
        'SOLUZIONE PER LAC
        If objConnection.State = ConnectionState.Closed Then
            ' The connection is left open when this method returns, so the following loaders find
            ' it open and skip reopening.
            objConnection.Open()
        End If
        Dim Result As Integer
        Dim str As String
        Dim Funzione As String = "Liquido"
        ' IDCliente is placed inside quotes, so CampoA1 is compared as text; an id of 42 gives the
        ' condition CampoA1='42'.
        str = "SELECT count(*) FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(str, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        ' Count(*) yields exactly one row, so the result of Read is not checked. The reader is
        ' closed before the next command is created on the same connection, because the connection
        ' cannot run a second command while this reader is open.
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        ' If several rows match the key, only the first one the reader returns is shown.
        If Result > 0 Then
            str = "SELECT * FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
            Dim Comando As New OleDb.OleDbCommand(str, objConnection)
            Dim reader As OleDb.OleDbDataReader = Comando.ExecuteReader
            reader.Read()
            ' Fields are read by ordinal position: 3 and 4 go to the text boxes, 39 to the date,
            ' and 35 through 38 are joined into the note. A change in Table09's column order
            ' shifts what lands in each control.
            TextBox2.Text = reader(3).ToString
            TextBox3.Text = reader(4).ToString
            Try
                ' If field 39 can't be assigned as a date, for example when it is null, the catch
                ' shows today instead.
                DateTimePicker1.Value = reader(39)
            Catch ex As Exception
                DateTimePicker1.Value = Date.Today
            End Try

            Try
                ' The four note fields are joined in order, which rebuilds a note that the save
                ' handler split into 250-character pieces. Any failure while reading or joining
                ' leaves the note empty.
                TextBox4.Text = reader(35) & reader(36) & reader(37) & reader(38)
            Catch ex As Exception
                TextBox4.Text = ""
            End Try
            reader.Close()
        Else

            ' No row for this key, so the group shows empty text and today's date.
            TextBox2.Text = ""
            TextBox3.Text = ""
            DateTimePicker1.Value = Date.Today
            TextBox4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the "Liquido" loader, keyed on "SOLUZIONE DISINFETTANTE". It fills TextBox7,
    ''' TextBox8, DateTimePicker2 and note box TextBox5, the controls that Button1_Click saves from.
    ''' </summary>
    Private Sub CaricaSOLUZIONEDISINFETTANTE()
        'SOLUZIONE DISINFETTANTE
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Dim str As String
        Dim Funzione As String = "SOLUZIONE DISINFETTANTE"
        ' The count query and the row query below use the identical WHERE clause, so a positive
        ' count guarantees the later Read finds a row.
        str = "SELECT count(*) FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(str, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            str = "SELECT * FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
            Dim Comando As New OleDb.OleDbCommand(str, objConnection)
            Dim reader As OleDb.OleDbDataReader = Comando.ExecuteReader
            reader.Read()
            ' In this group the note box has a lower number than the two field boxes, so match
            ' controls to groups by key, not by numbering.
            TextBox7.Text = reader(3).ToString
            TextBox8.Text = reader(4).ToString
            Try
                ' A null or unreadable date falls back to today, the same value Shown already set.
                DateTimePicker2.Value = reader(39)
            Catch ex As Exception
                DateTimePicker2.Value = Date.Today
            End Try

            Try
                TextBox5.Text = reader(35) & reader(36) & reader(37) & reader(38)
            Catch ex As Exception
                TextBox5.Text = ""
            End Try
            reader.Close()
        Else

            TextBox7.Text = ""
            TextBox8.Text = ""
            DateTimePicker2.Value = Date.Today
            TextBox5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the "LIQUIDO CONSERVAZIONE" row into TextBox11, TextBox12, DateTimePicker3 and note
    ''' box TextBox9, the controls Button2_Click writes back.
    ''' </summary>
    Private Sub CaricaLIQUIDOCONSERVAZIONE()
        'LIQUIDO CONSERVAZIONE
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Dim str As String
        Dim Funzione As String = "LIQUIDO CONSERVAZIONE"
        str = "SELECT count(*) FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(str, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        ' A count of zero skips the row query entirely and clears the controls in the Else branch.
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            str = "SELECT * FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
            Dim Comando As New OleDb.OleDbCommand(str, objConnection)
            Dim reader As OleDb.OleDbDataReader = Comando.ExecuteReader
            reader.Read()
            TextBox11.Text = reader(3).ToString
            TextBox12.Text = reader(4).ToString
            Try
                DateTimePicker3.Value = reader(39)
            Catch ex As Exception
                DateTimePicker3.Value = Date.Today
            End Try

            Try
                ' Joining the four note columns restores a note of up to 1000 characters, the most
                ' the save handler keeps.
                TextBox9.Text = reader(35) & reader(36) & reader(37) & reader(38)
            Catch ex As Exception
                TextBox9.Text = ""
            End Try
            reader.Close()
        Else

            TextBox11.Text = ""
            TextBox12.Text = ""
            DateTimePicker3.Value = Date.Today
            TextBox9.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the "LIQUIDO DETERGENTE" row into TextBox15, TextBox16, DateTimePicker4 and note box
    ''' TextBox13, paired with Button3_Click.
    ''' </summary>
    Private Sub CaricaLIQUIDODETERGENTE()
        'LIQUIDO DETERGENTE
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Dim str As String
        Dim Funzione As String = "LIQUIDO DETERGENTE"
        str = "SELECT count(*) FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(str, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        ' The connection is still open from the earlier loaders in Shown; the check above only
        ' reopens it if a save has closed it in between.
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            str = "SELECT * FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
            Dim Comando As New OleDb.OleDbCommand(str, objConnection)
            Dim reader As OleDb.OleDbDataReader = Comando.ExecuteReader
            reader.Read()
            TextBox15.Text = reader(3).ToString
            TextBox16.Text = reader(4).ToString
            Try
                DateTimePicker4.Value = reader(39)
            Catch ex As Exception
                DateTimePicker4.Value = Date.Today
            End Try

            Try
                TextBox13.Text = reader(35) & reader(36) & reader(37) & reader(38)
            Catch ex As Exception
                TextBox13.Text = ""
            End Try
            reader.Close()
        Else

            TextBox15.Text = ""
            TextBox16.Text = ""
            DateTimePicker4.Value = Date.Today
            TextBox13.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the "LIQUIDO RISCIACQUANTE" row into TextBox19, TextBox20, DateTimePicker5 and note
    ''' box TextBox17, paired with Button4_Click.
    ''' </summary>
    Private Sub CaricaLIQUIDORISCIACQUANTE()
        'LIQUIDO RISCIACQUANTE
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Dim str As String
        Dim Funzione As String = "LIQUIDO RISCIACQUANTE"
        str = "SELECT count(*) FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(str, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            str = "SELECT * FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
            Dim Comando As New OleDb.OleDbCommand(str, objConnection)
            Dim reader As OleDb.OleDbDataReader = Comando.ExecuteReader
            reader.Read()
            TextBox19.Text = reader(3).ToString
            TextBox20.Text = reader(4).ToString
            Try
                ' Field 39 is the only value read into a picker; the two text fields come from
                ' positions 3 and 4.
                DateTimePicker5.Value = reader(39)
            Catch ex As Exception
                DateTimePicker5.Value = Date.Today
            End Try

            Try
                TextBox17.Text = reader(35) & reader(36) & reader(37) & reader(38)
            Catch ex As Exception
                TextBox17.Text = ""
            End Try
            reader.Close()
        Else

            TextBox19.Text = ""
            TextBox20.Text = ""
            DateTimePicker5.Value = Date.Today
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the "LACRIME ARTIFICIALI" row into TextBox23, TextBox24, DateTimePicker6 and note box
    ''' TextBox21, paired with Button5_Click.
    ''' </summary>
    Private Sub CaricaLACRIMEARTIFICIALI()
        'LACRIME ARTIFICIALI
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Dim str As String
        Dim Funzione As String = "LACRIME ARTIFICIALI"
        str = "SELECT count(*) FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(str, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            str = "SELECT * FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
            Dim Comando As New OleDb.OleDbCommand(str, objConnection)
            Dim reader As OleDb.OleDbDataReader = Comando.ExecuteReader
            reader.Read()
            TextBox23.Text = reader(3).ToString
            TextBox24.Text = reader(4).ToString
            Try
                ' On a failed date read only the picker is reset; the text boxes already filled
                ' above keep their values.
                DateTimePicker6.Value = reader(39)
            Catch ex As Exception
                DateTimePicker6.Value = Date.Today
            End Try

            Try
                TextBox21.Text = reader(35) & reader(36) & reader(37) & reader(38)
            Catch ex As Exception
                TextBox21.Text = ""
            End Try
            reader.Close()
        Else

            TextBox23.Text = ""
            TextBox24.Text = ""
            DateTimePicker6.Value = Date.Today
            TextBox21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the "ENZIMI" row into TextBox27, TextBox28, DateTimePicker7 and note box TextBox25,
    ''' paired with Button6_Click. It is the last loader Shown calls, and the connection stays open
    ''' after it until a save handler closes it.
    ''' </summary>
    Private Sub CaricaENZIMI()
        'ENZIMI
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Dim str As String
        Dim Funzione As String = "ENZIMI"
        str = "SELECT count(*) FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(str, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            str = "SELECT * FROM Table09 WHERE Codice='" & Funzione & "' AND CampoA1='" & IDCliente & "'"
            Dim Comando As New OleDb.OleDbCommand(str, objConnection)
            Dim reader As OleDb.OleDbDataReader = Comando.ExecuteReader
            reader.Read()
            TextBox27.Text = reader(3).ToString
            TextBox28.Text = reader(4).ToString
            Try
                DateTimePicker7.Value = reader(39)
            Catch ex As Exception
                DateTimePicker7.Value = Date.Today
            End Try

            Try
                TextBox25.Text = reader(35) & reader(36) & reader(37) & reader(38)
            Catch ex As Exception
                TextBox25.Text = ""
            End Try
            ' The reader is closed, but the connection is not.
            reader.Close()
        Else

            TextBox27.Text = ""
            TextBox28.Text = ""
            DateTimePicker7.Value = Date.Today
            TextBox25.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves the "Liquido" group (TextBox2, TextBox3, DateTimePicker1, TextBox4) for IDCliente. It
    ''' splits the note into up to four 250-character pieces, then counts rows with this key to
    ''' choose between UPDATE and INSERT, so repeated saves overwrite the same row instead of adding
    ''' new ones.
    ''' </summary>
    Private Sub Button32_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button32.Click
        Dim Sql As String = ""
        Dim Funzione As String = "Liquido"
        ' Four slots hold the note pieces; each starts as empty text, so slots past the end of a
        ' short note are written as empty strings.
        Dim NoteChk(3) As String
        NoteChk(0) = ""
        NoteChk(1) = ""
        NoteChk(2) = ""
        NoteChk(3) = ""
        Dim Campo1 As String = TextBox2.Text
        Dim Campo2 As String = TextBox3.Text
        ' The date is built as month/day/year for the #...# literal below, so the 5th of March
        ' becomes 3/5/ followed by the year. Only the date part of the picker is kept.
        Dim Campo3 As String = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
        Dim Note As String
        Dim i As Integer
        Note = TextBox4.Text
        ' While more than 250 characters remain, each pass takes the next 250; otherwise it takes
        ' the rest and stops. A 600-character note gives pieces of 250, 250 and 100; a note of
        ' exactly 250 gives one piece; an empty note gives one empty piece. The loop ends after
        ' four passes, so characters past 1000 are not saved.
        For i = 0 To 3
            If Note.Length - (250 * i) > 250 Then
                NoteChk(i) = Note.Substring(250 * i, 250)
            Else
                NoteChk(i) = Note.Substring(250 * i, (Note.Length - (250 * i)))
                Exit For
            End If
        Next
        ' A previous save may have closed the connection, so it is reopened here if needed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        ' This is the same key the loader uses, so the row found here is the one that was on
        ' screen.
        Sql = "SELECT Count(*) FROM Table09 WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(Sql, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            ' The date is written into the SQL text instead of being bound, so six placeholders
            ' remain. OleDb binds ? by position and ignores the names, so the AddWithValue calls
            ' must stay in the order CampoA2, CampoA3, Note1 to Note4. Every row matching the key
            ' is overwritten.
            Sql = "UPDATE Table09 SET CampoA2=?,CampoA3=?,Data01=#" & Campo3 & _
                  "#,Note1=?,Note2=?,Note3=?,Note4=? WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
            Dim sqlCmd2 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlCmd2.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlCmd2.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlCmd2.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlCmd2.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlCmd2.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlCmd2.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT As OleDb.OleDbDataAdapter
            sqlDT = sqlCmd2.ExecuteScalar

        Else
            ' No row exists yet. Codice and CampoA1 are written from the key, so the next count
            ' finds this row and later saves take the update branch.
            Sql = "INSERT INTO Table09 (CODICE,CampoA1,CampoA2,CampoA3,Data01,Note1,Note2,Note3,Note4)"
            Sql = Sql & " VALUES " & "('" & Funzione & "','" & CStr(IDCliente) & "',?,?,#" & Campo3 & "#,?,?,?,?)"
            Dim sqlcmd3 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlcmd3.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlcmd3.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlcmd3.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlcmd3.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlcmd3.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlcmd3.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT3 As OleDb.OleDbDataAdapter
            sqlDT3 = sqlcmd3.ExecuteScalar

        End If
        ' The connection is closed after each save; the next loader or save reopens it when it
        ' finds it closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The message shows the stored key, so this one reads "Dati Liquido salvati!".
        MsgBox("Dati " & Funzione & " salvati!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Saves the "SOLUZIONE DISINFETTANTE" group from TextBox7, TextBox8, DateTimePicker2 and note
    ''' box TextBox5. It follows the same split, count, and update-or-insert steps as
    ''' Button32_Click, into the same columns.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim Sql As String = ""
        Dim Funzione As String = "SOLUZIONE DISINFETTANTE"
        Dim NoteChk(3) As String
        NoteChk(0) = ""
        NoteChk(1) = ""
        NoteChk(2) = ""
        NoteChk(3) = ""
        Dim Campo1 As String = TextBox7.Text
        Dim Campo2 As String = TextBox8.Text
        Dim Campo3 As String = DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Year
        Dim Note As String
        Dim i As Integer
        Note = TextBox5.Text
        ' A note of exactly 1000 characters fills all four slots with 250 each; at 1001 the fourth
        ' pass still takes 250 and the last character is dropped.
        For i = 0 To 3
            If Note.Length - (250 * i) > 250 Then
                NoteChk(i) = Note.Substring(250 * i, 250)
            Else
                NoteChk(i) = Note.Substring(250 * i, (Note.Length - (250 * i)))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Sql = "SELECT Count(*) FROM Table09 WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(Sql, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            ' The picker's date goes into Data01 as a literal, and the six bound values follow the
            ' ? order.
            Sql = "UPDATE Table09 SET CampoA2=?,CampoA3=?,Data01=#" & Campo3 & _
                  "#,Note1=?,Note2=?,Note3=?,Note4=? WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
            Dim sqlCmd2 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlCmd2.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlCmd2.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlCmd2.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlCmd2.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlCmd2.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlCmd2.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT As OleDb.OleDbDataAdapter
            sqlDT = sqlCmd2.ExecuteScalar

        Else
            ' The new row takes the same key the count query looked for, so there is at most one
            ' insert per key from this form.
            Sql = "INSERT INTO Table09 (CODICE,CampoA1,CampoA2,CampoA3,Data01,Note1,Note2,Note3,Note4)"
            Sql = Sql & " VALUES " & "('" & Funzione & "','" & CStr(IDCliente) & "',?,?,#" & Campo3 & "#,?,?,?,?)"
            Dim sqlcmd3 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlcmd3.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlcmd3.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlcmd3.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlcmd3.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlcmd3.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlcmd3.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT3 As OleDb.OleDbDataAdapter
            sqlDT3 = sqlcmd3.ExecuteScalar

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Dati " & Funzione & " salvati!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Saves the "LIQUIDO CONSERVAZIONE" group from TextBox11, TextBox12, DateTimePicker3 and note
    ''' box TextBox9, which CaricaLIQUIDOCONSERVAZIONE fills.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim Sql As String = ""
        Dim Funzione As String = "LIQUIDO CONSERVAZIONE"
        Dim NoteChk(3) As String
        NoteChk(0) = ""
        NoteChk(1) = ""
        NoteChk(2) = ""
        NoteChk(3) = ""
        Dim Campo1 As String = TextBox11.Text
        Dim Campo2 As String = TextBox12.Text
        Dim Campo3 As String = DateTimePicker3.Value.Month & "/" & DateTimePicker3.Value.Day & "/" & DateTimePicker3.Value.Year
        Dim Note As String
        Dim i As Integer
        Note = TextBox9.Text
        ' A 251-character note gives a first piece of 250 and a second of 1; Note3 and Note4 stay
        ' empty.
        For i = 0 To 3
            If Note.Length - (250 * i) > 250 Then
                NoteChk(i) = Note.Substring(250 * i, 250)
            Else
                NoteChk(i) = Note.Substring(250 * i, (Note.Length - (250 * i)))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Sql = "SELECT Count(*) FROM Table09 WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(Sql, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        ' A positive count means the row exists, so its fields are replaced rather than a
        ' duplicate being added.
        If Result > 0 Then
            Sql = "UPDATE Table09 SET CampoA2=?,CampoA3=?,Data01=#" & Campo3 & _
                  "#,Note1=?,Note2=?,Note3=?,Note4=? WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
            Dim sqlCmd2 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlCmd2.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlCmd2.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlCmd2.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlCmd2.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlCmd2.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlCmd2.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT As OleDb.OleDbDataAdapter
            sqlDT = sqlCmd2.ExecuteScalar

        Else
            Sql = "INSERT INTO Table09 (CODICE,CampoA1,CampoA2,CampoA3,Data01,Note1,Note2,Note3,Note4)"
            Sql = Sql & " VALUES " & "('" & Funzione & "','" & CStr(IDCliente) & "',?,?,#" & Campo3 & "#,?,?,?,?)"
            Dim sqlcmd3 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlcmd3.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlcmd3.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlcmd3.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlcmd3.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlcmd3.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlcmd3.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT3 As OleDb.OleDbDataAdapter
            sqlDT3 = sqlcmd3.ExecuteScalar

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Dati " & Funzione & " salvati!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Saves the "LIQUIDO DETERGENTE" group from TextBox15, TextBox16, DateTimePicker4 and note box
    ''' TextBox13.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Dim Sql As String = ""
        Dim Funzione As String = "LIQUIDO DETERGENTE"
        Dim NoteChk(3) As String
        NoteChk(0) = ""
        NoteChk(1) = ""
        NoteChk(2) = ""
        NoteChk(3) = ""
        Dim Campo1 As String = TextBox15.Text
        Dim Campo2 As String = TextBox16.Text
        Dim Campo3 As String = DateTimePicker4.Value.Month & "/" & DateTimePicker4.Value.Day & "/" & DateTimePicker4.Value.Year
        Dim Note As String
        Dim i As Integer
        Note = TextBox13.Text
        ' A 750-character note gives three full pieces: on the third pass exactly 250 remain,
        ' which is not more than 250, so that pass takes the rest and stops. Note4 stays empty.
        For i = 0 To 3
            If Note.Length - (250 * i) > 250 Then
                NoteChk(i) = Note.Substring(250 * i, 250)
            Else
                NoteChk(i) = Note.Substring(250 * i, (Note.Length - (250 * i)))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Sql = "SELECT Count(*) FROM Table09 WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(Sql, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            Sql = "UPDATE Table09 SET CampoA2=?,CampoA3=?,Data01=#" & Campo3 & _
                  "#,Note1=?,Note2=?,Note3=?,Note4=? WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
            Dim sqlCmd2 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlCmd2.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlCmd2.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlCmd2.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlCmd2.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlCmd2.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlCmd2.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT As OleDb.OleDbDataAdapter
            sqlDT = sqlCmd2.ExecuteScalar

        Else
            ' The insert lists CODICE and CampoA1 first; their values are literals, so the ?
            ' markers bind only from CampoA2 onward.
            Sql = "INSERT INTO Table09 (CODICE,CampoA1,CampoA2,CampoA3,Data01,Note1,Note2,Note3,Note4)"
            Sql = Sql & " VALUES " & "('" & Funzione & "','" & CStr(IDCliente) & "',?,?,#" & Campo3 & "#,?,?,?,?)"
            Dim sqlcmd3 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlcmd3.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlcmd3.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlcmd3.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlcmd3.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlcmd3.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlcmd3.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT3 As OleDb.OleDbDataAdapter
            sqlDT3 = sqlcmd3.ExecuteScalar

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Dati " & Funzione & " salvati!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Saves the "LIQUIDO RISCIACQUANTE" group from TextBox19, TextBox20, DateTimePicker5 and note
    ''' box TextBox17.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Dim Sql As String = ""
        Dim Funzione As String = "LIQUIDO RISCIACQUANTE"
        Dim NoteChk(3) As String
        NoteChk(0) = ""
        NoteChk(1) = ""
        NoteChk(2) = ""
        NoteChk(3) = ""
        Dim Campo1 As String = TextBox19.Text
        Dim Campo2 As String = TextBox20.Text
        Dim Campo3 As String = DateTimePicker5.Value.Month & "/" & DateTimePicker5.Value.Day & "/" & DateTimePicker5.Value.Year
        Dim Note As String
        Dim i As Integer
        Note = TextBox17.Text
        ' A 300-character note splits into 250 and 50, and the loop exits on the second pass.
        For i = 0 To 3
            If Note.Length - (250 * i) > 250 Then
                NoteChk(i) = Note.Substring(250 * i, 250)
            Else
                NoteChk(i) = Note.Substring(250 * i, (Note.Length - (250 * i)))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Sql = "SELECT Count(*) FROM Table09 WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(Sql, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            Sql = "UPDATE Table09 SET CampoA2=?,CampoA3=?,Data01=#" & Campo3 & _
                  "#,Note1=?,Note2=?,Note3=?,Note4=? WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
            Dim sqlCmd2 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlCmd2.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlCmd2.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlCmd2.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlCmd2.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlCmd2.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlCmd2.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT As OleDb.OleDbDataAdapter
            sqlDT = sqlCmd2.ExecuteScalar

        Else
            Sql = "INSERT INTO Table09 (CODICE,CampoA1,CampoA2,CampoA3,Data01,Note1,Note2,Note3,Note4)"
            Sql = Sql & " VALUES " & "('" & Funzione & "','" & CStr(IDCliente) & "',?,?,#" & Campo3 & "#,?,?,?,?)"
            Dim sqlcmd3 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlcmd3.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlcmd3.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlcmd3.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlcmd3.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlcmd3.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlcmd3.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT3 As OleDb.OleDbDataAdapter
            sqlDT3 = sqlcmd3.ExecuteScalar

        End If
        ' Closing here means the connection is closed between saves; only the loaders leave it
        ' open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Dati " & Funzione & " salvati!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Saves the "LACRIME ARTIFICIALI" group from TextBox23, TextBox24, DateTimePicker6 and note
    ''' box TextBox21.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        Dim Sql As String = ""
        Dim Funzione As String = "LACRIME ARTIFICIALI"
        Dim NoteChk(3) As String
        NoteChk(0) = ""
        NoteChk(1) = ""
        NoteChk(2) = ""
        NoteChk(3) = ""
        Dim Campo1 As String = TextBox23.Text
        Dim Campo2 As String = TextBox24.Text
        ' The month comes before the day, so the 12th of January is written as 1/12/ followed by
        ' the year.
        Dim Campo3 As String = DateTimePicker6.Value.Month & "/" & DateTimePicker6.Value.Day & "/" & DateTimePicker6.Value.Year
        Dim Note As String
        Dim i As Integer
        Note = TextBox21.Text
        For i = 0 To 3
            If Note.Length - (250 * i) > 250 Then
                NoteChk(i) = Note.Substring(250 * i, 250)
            Else
                NoteChk(i) = Note.Substring(250 * i, (Note.Length - (250 * i)))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Sql = "SELECT Count(*) FROM Table09 WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(Sql, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        If Result > 0 Then
            ' The six parameters added below bind to the ? markers in order, around the literal
            ' Data01 value.
            Sql = "UPDATE Table09 SET CampoA2=?,CampoA3=?,Data01=#" & Campo3 & _
                  "#,Note1=?,Note2=?,Note3=?,Note4=? WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
            Dim sqlCmd2 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlCmd2.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlCmd2.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlCmd2.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlCmd2.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlCmd2.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlCmd2.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT As OleDb.OleDbDataAdapter
            sqlDT = sqlCmd2.ExecuteScalar

        Else
            Sql = "INSERT INTO Table09 (CODICE,CampoA1,CampoA2,CampoA3,Data01,Note1,Note2,Note3,Note4)"
            Sql = Sql & " VALUES " & "('" & Funzione & "','" & CStr(IDCliente) & "',?,?,#" & Campo3 & "#,?,?,?,?)"
            Dim sqlcmd3 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlcmd3.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlcmd3.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlcmd3.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlcmd3.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlcmd3.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlcmd3.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT3 As OleDb.OleDbDataAdapter
            sqlDT3 = sqlcmd3.ExecuteScalar

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Dati " & Funzione & " salvati!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Saves the "ENZIMI" group from TextBox27, TextBox28, DateTimePicker7 and note box TextBox25,
    ''' the last of the seven save handlers.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        Dim Sql As String = ""
        Dim Funzione As String = "ENZIMI"
        Dim NoteChk(3) As String
        NoteChk(0) = ""
        NoteChk(1) = ""
        NoteChk(2) = ""
        NoteChk(3) = ""
        Dim Campo1 As String = TextBox27.Text
        Dim Campo2 As String = TextBox28.Text
        Dim Campo3 As String = DateTimePicker7.Value.Month & "/" & DateTimePicker7.Value.Day & "/" & DateTimePicker7.Value.Year
        Dim Note As String
        Dim i As Integer
        Note = TextBox25.Text
        ' Each note piece is at most 250 characters; the loader joins them back in order Note1 to
        ' Note4.
        For i = 0 To 3
            If Note.Length - (250 * i) > 250 Then
                NoteChk(i) = Note.Substring(250 * i, 250)
            Else
                NoteChk(i) = Note.Substring(250 * i, (Note.Length - (250 * i)))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Result As Integer
        Sql = "SELECT Count(*) FROM Table09 WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
        Dim sqlCmd As New OleDb.OleDbCommand(Sql, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
        sqlReader.Read()
        Result = CInt(sqlReader(0))
        sqlReader.Close()
        ' Zero selects the INSERT branch; any positive count, even more than one, selects the
        ' UPDATE, which rewrites all those rows.
        If Result > 0 Then
            Sql = "UPDATE Table09 SET CampoA2=?,CampoA3=?,Data01=#" & Campo3 & _
                  "#,Note1=?,Note2=?,Note3=?,Note4=? WHERE CampoA1='" & IDCliente & "' AND CODICE='" & Funzione & "'"
            Dim sqlCmd2 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlCmd2.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlCmd2.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlCmd2.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlCmd2.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlCmd2.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlCmd2.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT As OleDb.OleDbDataAdapter
            sqlDT = sqlCmd2.ExecuteScalar

        Else
            Sql = "INSERT INTO Table09 (CODICE,CampoA1,CampoA2,CampoA3,Data01,Note1,Note2,Note3,Note4)"
            Sql = Sql & " VALUES " & "('" & Funzione & "','" & CStr(IDCliente) & "',?,?,#" & Campo3 & "#,?,?,?,?)"
            Dim sqlcmd3 As New OleDb.OleDbCommand(Sql, objConnection)
            sqlcmd3.Parameters.AddWithValue("@CampoA2", Campo1)
            sqlcmd3.Parameters.AddWithValue("@CampoA3", Campo2)
            sqlcmd3.Parameters.AddWithValue("@Note1", NoteChk(0))
            sqlcmd3.Parameters.AddWithValue("@Note2", NoteChk(1))
            sqlcmd3.Parameters.AddWithValue("@Note3", NoteChk(2))
            sqlcmd3.Parameters.AddWithValue("@Note4", NoteChk(3))
            Dim sqlDT3 As OleDb.OleDbDataAdapter
            sqlDT3 = sqlcmd3.ExecuteScalar

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The confirmation is shown only after the statement has run and the connection has been
        ' closed.
        MsgBox("Dati " & Funzione & " salvati!", MsgBoxStyle.Information)
    End Sub

End Class
