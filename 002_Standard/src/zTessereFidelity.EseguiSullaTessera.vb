' Button1 turns the three combo box choices into one change of one points column in the
' TessereFidelity row whose CODICE equals NUMEROCARTA. AUMENTA and SCALA ask for an integer and
' compute the new total from the value shown in the form's text boxes. SCARICA writes zero without
' asking. Each change needs a Yes confirmation and is followed by caricadatifidelity to refresh
' the boxes and by one row in Operazioni. objConnection is opened on entry if closed, closed and
' reopened before the log insert, and closed again on exit.
Partial Public Class zTessereFidelity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the operation chosen in ComboBox3 (AUMENTA adds, SCALA subtracts, SCARICA resets to
    ''' zero) to one points column of card NUMEROCARTA, then writes a row to Operazioni. Category
    ''' comes from ComboBox1 and tier from ComboBox2.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' query is assigned afresh in every branch before its WHERE clause is appended, and it is
        ' reassigned once more for the log insert, so no branch depends on what an earlier branch
        ' left in it.
        Dim query As String
        ' comand and adattatore are shared by all AUMENTA and SCALA branches; the SCARICA branches
        ' declare their own numbered locals inside each Case instead.
        Dim comand As MySql.Data.MySqlClient.MySqlCommand
        Dim adattatore As MySql.Data.MySqlClient.MySqlDataAdapter
        ' puntiff stays 0 until TryParse writes the parsed quantity into it; the SCARICA path
        ' never reads it.
        Dim puntiff As Integer = 0
        ' eseguito is the only gate for the Operazioni insert, and it becomes True only after a
        ' Yes answer in one of the two confirmation dialogs.
        Dim eseguito As Boolean = False

        ' objConnection is shared and may already be open; it is closed again at the end of this
        ' handler.
        If objConnection.State = ConnectionState.Closed Then
            ' Only the Closed state triggers Open; any other state is left as found, and the rest
            ' of the handler assumes the connection can run commands.
            objConnection.Open()
        End If

        ' SPECIAL and STAR only go together. SPECIAL with GOLD, or STAR with PRODOTTI, is refused
        ' here. Because of this, the STAR branches below never look at ComboBox1.
        If ((ComboBox1.SelectedItem = "SPECIAL" And ComboBox2.SelectedItem <> "STAR") Or (ComboBox2.SelectedItem = "STAR" And ComboBox1.SelectedItem <> "SPECIAL")) Then
            ' After this message nothing is written and eseguito stays False, so no log row is
            ' added, although the connection is still closed, reopened and closed below.
            MsgBox("Errore nella selezione dei criteri.", MsgBoxStyle.Exclamation)

        ElseIf ComboBox3.SelectedItem <> "SCARICA" Then

            ' A non-integer entry, or Cancel (which returns an empty string), fails TryParse and
            ' shows the message below. Negative numbers are accepted, so AUMENTA with -5 lowers
            ' the total.
            If Integer.TryParse(InputBox("Quantità di punti da " & ComboBox3.SelectedItem.ToString, "OPERAZIONE", "0"), puntiff) Then

                ' Answering No skips both the update and the display refresh.
                If MsgBox(ComboBox3.SelectedItem & " n°" & puntiff & " punti " & ComboBox2.SelectedItem & " riferiti a " & ComboBox1.SelectedItem & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' Column map: PRODOTTI is PuntiA1/A2/A3, SERVIZI is PuntiA4/A5/A6 and BONUS is
                    ' PuntiA7/A8/A9, for GOLD/SILVER/IVORY. STAR is PuntiA10. The matching text
                    ' boxes are TextBox2 to TextBox8, then TextBox10, TextBox11 and TextBox12.
                    ' TextBox9 is not used.
                    Select Case ComboBox3.SelectedItem
                        ' Quantities here are added to the displayed value, e.g. SILVER SERVIZI
                        ' with TextBox6 at 40 and 15 entered writes PuntiA5=55.
                        Case "AUMENTA"
                            'AUMENTA
                            Select Case ComboBox2.SelectedItem
                                ' A tier or category not listed in these Select blocks matches no
                                ' case, so nothing is updated.
                                Case "GOLD"
                                    ' ComboBox1 picks the column only within GOLD, SILVER and
                                    ' IVORY; each tier's inner Select sees the same three category
                                    ' names.
                                    Select Case ComboBox1.SelectedItem
                                        Case "PRODOTTI"

                                            ' The new total is computed from the displayed value,
                                            ' not from the database row. So the text box must show
                                            ' the card's current points, e.g. TextBox2 at 120 plus
                                            ' 30 stores PuntiA1=150. Int fails on an empty or
                                            ' non-numeric box.
                                            query = "UPDATE TessereFidelity SET PuntiA1=" & Int(TextBox2.Text) + puntiff & ""
                                            ' Only the card code is sent as a parameter. The
                                            ' computed total is written into the SQL text as a
                                            ' number.
                                            query += " WHERE CODICE=@codice"

                                            ' A new command is built on objConnection for each
                                            ' branch, so no parameter from a previous click is
                                            ' carried over into this one.
                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            ' AddWithValue takes its parameter type from the
                                            ' runtime value of NUMEROCARTA, so the CODICE
                                            ' comparison runs on whatever type that value holds.
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            ' ExecuteScalar runs the UPDATE and its return value
                                            ' is not read later; if no row has CODICE equal to
                                            ' NUMEROCARTA, no column changes, while the refresh
                                            ' and the log still run.
                                            adattatore = comand.ExecuteScalar()
                                        ' Same pattern as PRODOTTI, but for the GOLD services
                                        ' column PuntiA4 and its box TextBox5.
                                        Case "SERVIZI"

                                            ' E.g. TextBox5 showing 0 with 25 entered writes
                                            ' PuntiA4=25.
                                            query = "UPDATE TessereFidelity SET PuntiA4=" & Int(TextBox5.Text) + puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        ' GOLD BONUS reads TextBox8 and writes PuntiA7.
                                        Case "BONUS"

                                            query = "UPDATE TessereFidelity SET PuntiA7=" & Int(TextBox8.Text) + puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                    End Select

                                ' SILVER uses the middle column of each category group: PuntiA2,
                                ' PuntiA5 and PuntiA8.
                                Case "SILVER"
                                    Select Case ComboBox1.SelectedItem
                                        Case "PRODOTTI"

                                            ' E.g. TextBox3 at 7 with 3 entered writes PuntiA2=10.
                                            query = "UPDATE TessereFidelity SET PuntiA2=" & Int(TextBox3.Text) + puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "SERVIZI"

                                            query = "UPDATE TessereFidelity SET PuntiA5=" & Int(TextBox6.Text) + puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "BONUS"

                                            ' E.g. TextBox10 at 200 with 50 entered writes
                                            ' PuntiA8=250.
                                            query = "UPDATE TessereFidelity SET PuntiA8=" & Int(TextBox10.Text) + puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                    End Select

                                ' IVORY uses the last column of each category group: PuntiA3,
                                ' PuntiA6 and PuntiA9.
                                Case "IVORY"
                                    Select Case ComboBox1.SelectedItem
                                        Case "PRODOTTI"

                                            ' E.g. TextBox4 at 0 with 12 entered writes
                                            ' PuntiA3=12.
                                            query = "UPDATE TessereFidelity SET PuntiA3=" & Int(TextBox4.Text) + puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "SERVIZI"

                                            query = "UPDATE TessereFidelity SET PuntiA6=" & Int(TextBox7.Text) + puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "BONUS"

                                            ' E.g. TextBox11 at 5 with 5 entered writes
                                            ' PuntiA9=10.
                                            query = "UPDATE TessereFidelity SET PuntiA9=" & Int(TextBox11.Text) + puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                    End Select

                                ' STAR has a single column whatever the category, since only
                                ' SPECIAL can reach this branch.
                                Case "STAR"

                                    ' E.g. TextBox12 at 8 with 2 entered writes PuntiA10=10.
                                    query = "UPDATE TessereFidelity SET PuntiA10=" & Int(TextBox12.Text) + puntiff & ""
                                    query += " WHERE CODICE=@codice"

                                    comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                    comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                    adattatore = comand.ExecuteScalar()

                            End Select

                        ' SCALA mirrors AUMENTA with subtraction. No lower bound is applied, e.g.
                        ' 10 shown minus 25 stores -15.
                        Case "SCALA"
                            ' SCALA keeps the same tier and category to column and text box map as
                            ' AUMENTA; only the sign of puntiff changes.
                            Select Case ComboBox2.SelectedItem
                                Case "GOLD"
                                    Select Case ComboBox1.SelectedItem
                                        Case "PRODOTTI"

                                            ' E.g. TextBox2 at 120 with 30 entered writes
                                            ' PuntiA1=90. A negative entry such as -30 writes 150,
                                            ' so SCALA with a negative quantity raises the total.
                                            query = "UPDATE TessereFidelity SET PuntiA1=" & Int(TextBox2.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "SERVIZI"

                                            ' Like all SCALA branches, this reads the displayed
                                            ' value and not the database row, so TextBox5 must
                                            ' match PuntiA4 before subtracting.
                                            query = "UPDATE TessereFidelity SET PuntiA4=" & Int(TextBox5.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "BONUS"

                                            ' E.g. TextBox8 at 50 with 50 entered writes
                                            ' PuntiA7=0.
                                            query = "UPDATE TessereFidelity SET PuntiA7=" & Int(TextBox8.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                    End Select

                                Case "SILVER"
                                    Select Case ComboBox1.SelectedItem
                                        Case "PRODOTTI"

                                            ' E.g. TextBox3 at 10 with 4 entered writes PuntiA2=6.
                                            query = "UPDATE TessereFidelity SET PuntiA2=" & Int(TextBox3.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "SERVIZI"

                                            query = "UPDATE TessereFidelity SET PuntiA5=" & Int(TextBox6.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "BONUS"

                                            ' SILVER BONUS subtracts from TextBox10 into PuntiA8,
                                            ' the same box and column AUMENTA uses.
                                            query = "UPDATE TessereFidelity SET PuntiA8=" & Int(TextBox10.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                    End Select

                                Case "IVORY"
                                    Select Case ComboBox1.SelectedItem
                                        Case "PRODOTTI"

                                            ' E.g. TextBox4 at 3 with 3 entered writes PuntiA3=0.
                                            query = "UPDATE TessereFidelity SET PuntiA3=" & Int(TextBox4.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "SERVIZI"

                                            query = "UPDATE TessereFidelity SET PuntiA6=" & Int(TextBox7.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                        Case "BONUS"
                                            ' E.g. TextBox11 at 20 with 7 entered writes
                                            ' PuntiA9=13.
                                            query = "UPDATE TessereFidelity SET PuntiA9=" & Int(TextBox11.Text) - puntiff & ""
                                            query += " WHERE CODICE=@codice"

                                            comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                            comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                            adattatore = comand.ExecuteScalar()
                                    End Select

                                Case "STAR"

                                    ' E.g. TextBox12 at 15 with 5 entered writes PuntiA10=10.
                                    query = "UPDATE TessereFidelity SET PuntiA10=" & Int(TextBox12.Text) - puntiff & ""
                                    query += " WHERE CODICE=@codice"

                                    comand = New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                    comand.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                    adattatore = comand.ExecuteScalar()

                            End Select
                    End Select

                    ' Reloads the card so the text boxes match the updated row; the next operation
                    ' computes from them.
                    eseguito = True
                    ' caricadatifidelity runs while objConnection is still open. It also runs when
                    ' the tier or category matched no Case, in which case nothing changed.
                    caricadatifidelity()

                End If

            Else

                ' Nothing is written and eseguito stays False, so a rejected quantity leaves no
                ' log row.
                MsgBox("Quantità inserita non valida!", MsgBoxStyle.Critical)

            End If

        Else ' else dello scrica

            ' SCARICA asks for no quantity and writes 0 to the selected column, whatever its
            ' current value.
            If MsgBox("SCARICARE LA TESSERA " & NUMEROCARTA & " dei punti " & ComboBox2.SelectedItem & " riferiti a " & ComboBox1.SelectedItem & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


                ' Same tier and category to column map as the AUMENTA and SCALA branches.
                Select Case ComboBox2.SelectedItem
                    ' SCARICA keeps the same mapping: GOLD is PuntiA1, PuntiA4 and PuntiA7 for
                    ' PRODOTTI, SERVIZI and BONUS.
                    Case "GOLD"
                        Select Case ComboBox1.SelectedItem
                            Case "PRODOTTI"
                                ' The statement is fixed text with no text box value in it, so an
                                ' empty or non-numeric box does not stop a reset the way it stops
                                ' AUMENTA and SCALA.
                                query = "UPDATE TessereFidelity SET PuntiA1=0"
                                query += " WHERE CODICE=@codice"
                                ' Each reset branch declares its own command local, scoped to its
                                ' Case block, so the names comand35 to Comand44 never clash.
                                Dim comand35 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand35.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore35 As MySql.Data.MySqlClient.MySqlDataAdapter
                                ' ExecuteScalar runs the UPDATE; no result is read from it.
                                adattatore35 = comand35.ExecuteScalar()

                            Case "SERVIZI"
                                query = "UPDATE TessereFidelity SET PuntiA4=0"
                                query += " WHERE CODICE=@codice"
                                Dim comand36 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand36.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore36 As MySql.Data.MySqlClient.MySqlDataAdapter
                                adattatore36 = comand36.ExecuteScalar()

                            Case "BONUS"
                                query = "UPDATE TessereFidelity SET PuntiA7=0"
                                query += " WHERE CODICE=@codice"
                                Dim comand37 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand37.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore37 As MySql.Data.MySqlClient.MySqlDataAdapter
                                adattatore37 = comand37.ExecuteScalar()

                        End Select

                    ' SILVER resets PuntiA2, PuntiA5 or PuntiA8.
                    Case "SILVER"
                        Select Case ComboBox1.SelectedItem
                            Case "PRODOTTI"
                                query = "UPDATE TessereFidelity SET PuntiA2=0"
                                query += " WHERE CODICE=@codice"
                                Dim comand38 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand38.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore38 As MySql.Data.MySqlClient.MySqlDataAdapter
                                adattatore38 = comand38.ExecuteScalar()

                            Case "SERVIZI"
                                query = "UPDATE TessereFidelity SET PuntiA5=0"
                                query += " WHERE CODICE=@codice"
                                Dim comand39 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand39.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore39 As MySql.Data.MySqlClient.MySqlDataAdapter
                                adattatore39 = comand39.ExecuteScalar()

                            Case "BONUS"
                                query = "UPDATE TessereFidelity SET PuntiA8=0"
                                query += " WHERE CODICE=@codice"
                                Dim comand40 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand40.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore40 As MySql.Data.MySqlClient.MySqlDataAdapter
                                adattatore40 = comand40.ExecuteScalar()

                        End Select

                    ' IVORY resets PuntiA3, PuntiA6 or PuntiA9.
                    Case "IVORY"
                        Select Case ComboBox1.SelectedItem
                            Case "PRODOTTI"
                                query = "UPDATE TessereFidelity SET PuntiA3=0"
                                query += " WHERE CODICE=@codice"
                                Dim comand41 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand41.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore41 As MySql.Data.MySqlClient.MySqlDataAdapter
                                adattatore41 = comand41.ExecuteScalar()

                            Case "SERVIZI"
                                query = "UPDATE TessereFidelity SET PuntiA6=0"
                                query += " WHERE CODICE=@codice"
                                Dim comand42 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand42.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore42 As MySql.Data.MySqlClient.MySqlDataAdapter
                                adattatore42 = comand42.ExecuteScalar()

                            Case "BONUS"
                                query = "UPDATE TessereFidelity SET PuntiA9=0"
                                query += " WHERE CODICE=@codice"
                                Dim comand43 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                                comand43.Parameters.AddWithValue("@codice", NUMEROCARTA)
                                Dim adattatore43 As MySql.Data.MySqlClient.MySqlDataAdapter
                                adattatore43 = comand43.ExecuteScalar()
                        End Select

                    ' As with the other operations, STAR resets PuntiA10 regardless of ComboBox1.
                    Case "STAR"
                        ' The only SCARICA case that ignores ComboBox1; the criteria check has
                        ' already required SPECIAL.
                        query = "UPDATE TessereFidelity SET PuntiA10=0"
                        query += " WHERE CODICE=@codice"
                        Dim Comand44 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
                        Comand44.Parameters.AddWithValue("@codice", NUMEROCARTA)
                        Dim Adattatore44 As MySql.Data.MySqlClient.MySqlDataAdapter
                        Adattatore44 = Comand44.ExecuteScalar()

                End Select

                ' Refreshes the display so it shows the zeroed column.
                eseguito = True
                ' Like the other paths, eseguito is set after Yes whether or not a Case matched,
                ' so the log row follows the confirmation rather than an actual UPDATE.
                caricadatifidelity()
            End If


        End If

        ' The connection is closed here and opened again on the next line, so the log insert runs
        ' on an open connection.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' After the close above this always finds the connection Closed, so the insert that
        ' follows starts on a freshly opened connection.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The user name in the log is taken from the main form's TextBox6.
        If eseguito Then
        ' parola is read only when a change was confirmed, so Principale.TextBox6 is not touched
        ' on refused or cancelled operations.
        Dim parola As String = Principale.TextBox6.Text

        ' The log insert comes after the If/ElseIf/Else block and is not inside any of its
        ' branches.
        query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
        ' The log insert runs as a separate statement after the UPDATE, with no transaction around
        ' the two, so the points change stays in place if this insert fails.
        Dim comand2 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
        ' Principale.DataMySql receives today's date with no time part and the format flag "D";
        ' its text is used both for Data and as the first part of Ora.
        comand2.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
        ' The time is the date text followed by hour, minute and second without zero padding, e.g.
        ' 9:05:07 is sent as "9:5:7".
        comand2.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' Built from the combo box texts and the card box, e.g. "AUMENTA Punti(PRODOTTI GOLD)
        ' Tessera: " followed by TextBox1.
        comand2.Parameters.AddWithValue("@testo", ComboBox3.Text & " Punti(" & ComboBox1.Text & " " & ComboBox2.Text & ") Tessera: " & TextBox1.Text)
        ' @utente takes the parola value read above; every other value in the row is also sent as
        ' a parameter rather than placed in the SQL text.
        comand2.Parameters.AddWithValue("@utente", parola)
        Dim adattatore2 As MySql.Data.MySqlClient.MySqlDataAdapter
        ' ExecuteScalar runs the INSERT and its return value is not used. This is the last command
        ' of the handler before the final close.
        adattatore2 = comand2.ExecuteScalar()
        End If

        ' Leaves the shared connection closed, matching the open at the start of the handler.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub


End Class
