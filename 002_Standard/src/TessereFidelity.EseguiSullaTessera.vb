' Applies a points operation to the current fidelity card from one button click and records it in
' the Operazioni table. ComboBox1 gives the category (PRODOTTI, SERVIZI, BONUS or SPECIAL),
' ComboBox2 the tier (GOLD, SILVER, IVORY or STAR) and ComboBox3 the action, and together they
' pick one of ten PuntiA columns. AUMENTA and SCALA compute the new total from the card's text
' boxes and a typed quantity, while SCARICA writes 0. After a confirmed operation
' caricadatifidelity is called and a single INSERT logs the action. The method shares
' objConnection and NUMEROCARTA with the rest of the class.
Partial Public Class TessereFidelity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The work runs in a fixed order: the criteria check, then at most one UPDATE of the card row,
    ''' then one INSERT into Operazioni on a reopened connection, but only when eseguito was set.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' PUNTI stays 0 unless TryParse succeeds. The SCARICA path never uses it.
        Dim PUNTI As Integer
        PUNTI = 0
        ' Set to True only after the user answers Yes to one of the two confirmations. It is the
        ' sole gate for the final INSERT, so the log follows confirmations, not rows actually
        ' changed.
        Dim eseguito As Boolean = False

        ' The connection is opened only if it is closed, so the updates below share it with
        ' whatever state it was left in.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If



        ' And binds tighter than Or in Visual Basic, so this reads as (SPECIAL with a tier other
        ' than STAR) or (STAR with a category other than SPECIAL). SPECIAL and STAR are therefore
        ' accepted only together, and every other tier is accepted with any category except
        ' SPECIAL.
        If ComboBox1.SelectedItem = "SPECIAL" And ComboBox2.SelectedItem <> "STAR" Or ComboBox2.SelectedItem = "STAR" And ComboBox1.SelectedItem <> "SPECIAL" Then
            ' 48 is MsgBoxStyle.Exclamation. This branch changes nothing and leaves eseguito
            ' False, so the INSERT is skipped. The connection is still closed, reopened and closed
            ' again below.
            MsgBox("Errore nella selezione dei criteri.", 48, Nothing)
        Else

            ' SCARICA does not ask for a quantity. It sets the chosen column to 0 directly, so the
            ' text boxes play no part on that path.
            If ComboBox3.SelectedItem <> "SCARICA" Then

                ' A cancelled InputBox returns an empty string, so TryParse fails and the
                ' invalid-quantity message is shown. Negative numbers parse, so AUMENTA with -5
                ' lowers the total and SCALA with -5 raises it.
                If (Integer.TryParse(InputBox("Quantità di punti da " & ComboBox3.SelectedItem.ToString, "OPERAZIONE", 0), PUNTI) = True) Then

                    ' An example prompt is "AUMENTA n°30 punti GOLD riferiti a PRODOTTI?".
                    ' Answering No skips the update, the reload and the log entry, because
                    ' eseguito is set only inside this block.
                    If MsgBox(ComboBox3.SelectedItem & " n°" & PUNTI & " punti " & ComboBox2.SelectedItem & " riferiti a " & ComboBox1.SelectedItem & "?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then

                        ' Column map: PRODOTTI uses PuntiA1 to PuntiA3, SERVIZI uses PuntiA4 to
                        ' PuntiA6 and BONUS uses PuntiA7 to PuntiA9, in GOLD, SILVER, IVORY order.
                        ' STAR uses PuntiA10. The source text boxes are TextBox2 to TextBox8, then
                        ' TextBox10 to TextBox12, skipping TextBox9. An action other than AUMENTA
                        ' or SCALA updates nothing, but the card is still reloaded.
                        Select Case ComboBox3.SelectedItem
                            ' The criteria are already checked here, so the three selections alone
                            ' decide which single UPDATE, if any, runs.
                            Case "AUMENTA"
                                ' A tier outside GOLD, SILVER, IVORY and STAR matches no case.
                                ' Nothing is written, yet eseguito still becomes True and the
                                ' operation is logged.
                                Select Case ComboBox2.SelectedItem
                                    Case "GOLD"
                                        Select Case ComboBox1.SelectedItem
                                            Case "PRODOTTI"
                                                ' In the next assignment + binds tighter than &, so
                                                ' Int(TextBox2.Text) + PUNTI is summed first and the
                                                ' result is appended as text. With 120 shown and
                                                ' PUNTI -5, the SQL gets PuntiA1=115, computed here
                                                ' and not in the query.
                                                Dim sqlstringupdate As String
                                                ' The new total is the value shown in the text box
                                                ' plus the requested quantity, not a value read back
                                                ' from the table. For example, TextBox2 showing 120
                                                ' with PUNTI 30 writes PuntiA1=150. The text boxes
                                                ' must hold the card's current totals before this
                                                ' runs. Int of non-numeric text raises an exception
                                                ' before any UPDATE is sent.
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA1=" & Int(TextBox2.Text) + PUNTI & ""
                                                ' Only the card code is sent as a parameter. The new
                                                ' total is already a literal number inside the SQL
                                                ' text.
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                ' Each branch builds its own command, and only one
                                                ' branch runs per click, so at most one column of
                                                ' one row changes.
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                ' OleDb binds parameters by position, not by name.
                                                ' This single value fills the one ? in the WHERE
                                                ' clause. Concatenating with "" turns NUMEROCARTA
                                                ' into a string.
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                ' ExecuteScalar still executes the UPDATE. An UPDATE
                                                ' returns no result set, so the value assigned is
                                                ' Nothing and the count of changed rows is never
                                                ' read. A NUMEROCARTA that matches no CODICE raises
                                                ' no error and changes nothing.
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "SERVIZI"
                                                Dim sqlstringupdate As String
                                                ' Int keeps only the whole part, rounding down. For
                                                ' example, a box value parsed as 40.8 with PUNTI 10
                                                ' writes PuntiA4=50.
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA4=" & Int(TextBox5.Text) + PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                ' Every UPDATE filters on NUMEROCARTA. It must name
                                                ' the same card whose totals the text boxes show, or
                                                ' a total computed from one card is written to
                                                ' another.
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            ' GOLD BONUS pairs TextBox8 with PuntiA7. For example,
                                            ' 5 shown plus PUNTI 10 writes PuntiA7=15.
                                            Case "BONUS"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA7=" & Int(TextBox8.Text) + PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                        End Select
                                    ' SILVER follows the GOLD pattern one column later in each
                                    ' group, reading TextBox3, TextBox6 and TextBox10.
                                    Case "SILVER"
                                        Select Case ComboBox1.SelectedItem
                                            Case "PRODOTTI"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA2=" & Int(TextBox3.Text) + PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            ' SILVER SERVIZI pairs TextBox6 with PuntiA5.
                                            Case "SERVIZI"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA5=" & Int(TextBox6.Text) + PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "BONUS"
                                                Dim sqlstringupdate As String
                                                ' TextBox10, not TextBox9, holds the SILVER BONUS
                                                ' total. For example, 15 shown plus PUNTI 5 writes
                                                ' PuntiA8=20.
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA8=" & Int(TextBox10.Text) + PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                        End Select
                                    ' IVORY pairs TextBox4, TextBox7 and TextBox11 with PuntiA3,
                                    ' PuntiA6 and PuntiA9.
                                    Case "IVORY"
                                        Select Case ComboBox1.SelectedItem
                                            Case "PRODOTTI"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA3=" & Int(TextBox4.Text) + PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "SERVIZI"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA6=" & Int(TextBox7.Text) + PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "BONUS"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA9=" & Int(TextBox11.Text) + PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                        End Select
                                    ' STAR has a single column and does not look at ComboBox1. The
                                    ' check above already limits it to SPECIAL.
                                    Case "STAR"
                                        Dim sqlstringupdate As String
                                        ' For example, 8 shown in TextBox12 plus PUNTI 2 writes
                                        ' PuntiA10=10.
                                        sqlstringupdate = "UPDATE TessereFidelity SET PuntiA10=" & Int(TextBox12.Text) + PUNTI & ""
                                        sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                        Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                        commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                        Dim dbAdapterup As OleDb.OleDbDataAdapter
                                        dbAdapterup = commandup.ExecuteScalar
                                End Select

                            ' SCALA reuses every tier, category, column and text box pairing of
                            ' AUMENTA, and only + becomes -. The subtraction happens in Visual
                            ' Basic, so a PUNTI of -5 turns 20 into 25 without a double minus ever
                            ' reaching the SQL.
                            Case "SCALA"
                                Select Case ComboBox2.SelectedItem
                                    Case "GOLD"
                                        Select Case ComboBox1.SelectedItem
                                            Case "PRODOTTI"
                                                Dim sqlstringupdate As String
                                                ' Subtraction uses the same text box as the matching
                                                ' AUMENTA branch, and nothing here clamps the
                                                ' result. For example, 20 shown minus 30 writes
                                                ' PuntiA1=-10.
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA1=" & Int(TextBox2.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "SERVIZI"
                                                Dim sqlstringupdate As String
                                                ' For example, TextBox5 showing 40 with PUNTI 15
                                                ' writes PuntiA4=25.
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA4=" & Int(TextBox5.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "BONUS"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA7=" & Int(TextBox8.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                        End Select
                                    Case "SILVER"
                                        Select Case ComboBox1.SelectedItem
                                            Case "PRODOTTI"
                                                Dim sqlstringupdate As String
                                                ' The result can fall below zero here as well. For
                                                ' example, TextBox3 showing 10 minus PUNTI 25 writes
                                                ' PuntiA2=-15.
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA2=" & Int(TextBox3.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "SERVIZI"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA5=" & Int(TextBox6.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "BONUS"
                                                Dim sqlstringupdate As String
                                                ' TextBox10 again stands for SILVER BONUS, matching
                                                ' the AUMENTA branch.
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA8=" & Int(TextBox10.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                        End Select
                                    Case "IVORY"
                                        Select Case ComboBox1.SelectedItem
                                            Case "PRODOTTI"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA3=" & Int(TextBox4.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "SERVIZI"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA6=" & Int(TextBox7.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                            Case "BONUS"
                                                Dim sqlstringupdate As String
                                                sqlstringupdate = "UPDATE TessereFidelity SET PuntiA9=" & Int(TextBox11.Text) - PUNTI & ""
                                                sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                                Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                                commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                                Dim dbAdapterup As OleDb.OleDbDataAdapter
                                                dbAdapterup = commandup.ExecuteScalar
                                        End Select
                                    ' STAR subtracts from TextBox12 just as AUMENTA adds to it.
                                    Case "STAR"
                                        Dim sqlstringupdate As String
                                        sqlstringupdate = "UPDATE TessereFidelity SET PuntiA10=" & Int(TextBox12.Text) - PUNTI & ""
                                        sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                        Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                        commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                        Dim dbAdapterup As OleDb.OleDbDataAdapter
                                        dbAdapterup = commandup.ExecuteScalar
                                End Select
                        End Select

                        ' The card is reloaded only after a confirmed operation. This keeps the
                        ' text boxes, which the next AUMENTA or SCALA adds to or subtracts from,
                        ' in step with the stored totals.
                        eseguito = True
                        Call caricadatifidelity()
                    End If
                Else
                    ' 16 is MsgBoxStyle.Critical. eseguito stays False, so nothing is updated,
                    ' reloaded or logged.
                    MsgBox("Quantità inserita non valida!", 16, Nothing)
                End If

            Else

                ' Zeroing has its own confirmation that names the card number. Answering No leaves
                ' the card untouched and skips the reload.
                If MsgBox("SCARICARE LA TESSERA " & NUMEROCARTA & " dei punti " & ComboBox2.SelectedItem & " riferiti a " & ComboBox1.SelectedItem & "?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then

                    ' As in the quantity path, the tier picks the column group first and the
                    ' category then picks the column within it.
                    Select Case ComboBox2.SelectedItem
                        Case "GOLD"
                            ' A category other than PRODOTTI, SERVIZI or BONUS matches no case
                            ' here and nothing is zeroed. The reload below still runs.
                            Select Case ComboBox1.SelectedItem
                                Case "PRODOTTI"
                                    Dim sqlstringupdate As String
                                    ' The 0 is a literal in the SQL, so this path works even when
                                    ' the text boxes hold non-numeric text, unlike AUMENTA and
                                    ' SCALA.
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA1=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                                ' Each GOLD category zeroes the same column that its AUMENTA and
                                ' SCALA branches write, here PuntiA4 for SERVIZI.
                                Case "SERVIZI"
                                    Dim sqlstringupdate As String
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA4=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                                Case "BONUS"
                                    Dim sqlstringupdate As String
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA7=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                            End Select
                        ' SILVER zeroes PuntiA2, PuntiA5 or PuntiA8, the columns its quantity
                        ' branches write.
                        Case "SILVER"
                            Select Case ComboBox1.SelectedItem
                                Case "PRODOTTI"
                                    Dim sqlstringupdate As String
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA2=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                                Case "SERVIZI"
                                    Dim sqlstringupdate As String
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA5=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                                Case "BONUS"
                                    Dim sqlstringupdate As String
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA8=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                            End Select
                        ' IVORY zeroes PuntiA3, PuntiA6 or PuntiA9.
                        Case "IVORY"
                            Select Case ComboBox1.SelectedItem
                                Case "PRODOTTI"
                                    Dim sqlstringupdate As String
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA3=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                                Case "SERVIZI"
                                    Dim sqlstringupdate As String
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA6=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                                Case "BONUS"
                                    Dim sqlstringupdate As String
                                    sqlstringupdate = "UPDATE TessereFidelity SET PuntiA9=0"
                                    sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                                    Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                                    commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                                    Dim dbAdapterup As OleDb.OleDbDataAdapter
                                    dbAdapterup = commandup.ExecuteScalar
                            End Select
                        ' STAR zeroes PuntiA10 with no category test.
                        Case "STAR"
                            Dim sqlstringupdate As String
                            sqlstringupdate = "UPDATE TessereFidelity SET PuntiA10=0"
                            sqlstringupdate = sqlstringupdate & " WHERE CODICE=?"
                            Dim commandup As New OleDb.OleDbCommand(sqlstringupdate, objConnection)
                            commandup.Parameters.AddWithValue("?", NUMEROCARTA & "")

                            Dim dbAdapterup As OleDb.OleDbDataAdapter
                            dbAdapterup = commandup.ExecuteScalar
                    End Select

                    ' Zeroing also sets eseguito, so the log text starts with SCARICA, for example
                    ' "SCARICA Punti(BONUS IVORY) Tessera: " followed by TextBox1.
                    eseguito = True
                    Call caricadatifidelity()

                End If
            End If
        End If

        '------------------INSERT operazione----------------------------


        If objConnection.State = ConnectionState.Open Then
            ' The connection is closed and reopened before logging, so the insert always starts on
            ' a freshly opened connection, whichever branch ran.
            objConnection.Close()
        End If


        ' After the Close above, this Open always runs, even when eseguito is False and no INSERT
        ' follows.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        If eseguito Then
        Dim conversione As String

        ' The user name is read from TextBox6 on the Principale form and stored in the Utente
        ' column.
        conversione = Principale.TextBox6.Text
        ' Doubling each single quote keeps a value such as l'ottico from ending the SQL literal
        ' early. It is sent as l''ottico and stored as l'ottico.
        conversione = conversione.Replace("'", "''")

        Dim sqlstring As String
        ' Ora is built from Hour and Minute without padding, so 9:05 is stored as "9:5". Data
        ' takes its text form from Now.Date under the current culture. Single quotes are doubled
        ' in each text part because the values are placed inside SQL string literals.
        sqlstring = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & ComboBox3.Text.Replace("'", "''")
        ' The logged text has the form "AUMENTA Punti(PRODOTTI GOLD) Tessera: " followed by
        ' TextBox1. The quantity is not part of it. The card here comes from TextBox1, while the
        ' updates filter on NUMEROCARTA.
        sqlstring = sqlstring & " Punti(" & ComboBox1.Text.Replace("'", "''") & " " & ComboBox2.Text.Replace("'", "''") & ") Tessera: " & TextBox1.Text.Replace("'", "''") & "','" & conversione & "');"
        ' This command binds no parameters, unlike the UPDATEs. The log also takes the combo
        ' boxes' Text, while the branches above test SelectedItem, and the two agree only when the
        ' displayed text is the selected item.
        Dim command As New System.Data.OleDb.OleDbCommand(sqlstring, objConnection)
        ' ExecuteScalar runs the INSERT and assigns Nothing, since no result set comes back. The
        ' UPDATE was a separate statement, so an error raised here leaves the card row already
        ' changed.
        Dim dbAdapter As OleDb.OleDbDataAdapter

        ' Only a confirmed operation is logged: not rejected criteria, an invalid quantity or a
        ' confirmation answered No.
        dbAdapter = command.ExecuteScalar
        End If


        ' The connection is left closed after every click, so the next click opens it again at the
        ' top.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

End Class
