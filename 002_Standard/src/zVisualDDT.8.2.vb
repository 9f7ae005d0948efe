' Lists DDT records in DataGridView4, optionally for the year chosen in ComboBox10, loads the
' clicked record's customer fields into the text boxes, and copies the current DDT lines and
' customer data into the zInsFattura form to start an invoice. Data flows from ComboBox10 through
' riempiGRIGLIAfatture into the grid. A grid click then fills ComboBox1, ComboBox9 and ComboBox7,
' whose values key the DDT lookups, and Button2 sends everything through DaDDTaFattura into the
' other form. The database methods share objConnection and objConnectionbis, opening them on
' demand and closing them before returning. Methods using On Error GoTo show the error in a
' message box and append one line to Error.log in the application's startup folder.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.IO
Imports Microsoft.Office.Interop


Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the customer text boxes for the DDT named by ComboBox7 (number) and ComboBox1 (year).
    ''' It first resolves that pair to the DDT ID, then reads the first ClienteDDT row whose Fattura
    ''' equals that ID; if no such row exists the boxes keep their previous text. Columns are read
    ''' by ordinal, so a change in the ClienteDDT column order changes which box gets which value.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errorHandler

        Dim objCommand As MySqlCommand
        Dim objCommand2 As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim objReader2 As MySqlDataReader

        Dim strSQL As String

        Dim x2 As Integer

        Dim objCommand3 As New MySqlCommand
        ' objConnection is opened here only if it is closed and is closed again at the end, so
        ' callers need not manage it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand3.Connection = objConnection

        strSQL = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand2 = New MySqlCommand(strSQL, Me.objConnection)
        objCommand2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader2 = objCommand2.ExecuteReader()
        ' If no DDT matches the number and year, Read finds no row and reading objReader2(0)
        ' raises an error that jumps to errorHandler.
        objReader2.Read()
        Dim Packetbis2 As Integer = objReader2(0)
        ' Each reader is closed before the next command runs because a MySqlConnection allows only
        ' one open reader at a time.
        objReader2.Close()



        strSQL = "SELECT count(*) FROM ClienteDDT WHERE Fattura=@Fattura"
        objCommand = New MySqlCommand(strSQL, Me.objConnection)
        objCommand.Parameters.AddWithValue("@Fattura", Packetbis2)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' The count comes back as a value stored in a String and becomes an Integer through the
        ' implicit conversion into x2.
        Dim Packetbisbis As String = objReader(0)
        objReader.Close()

        x2 = Packetbisbis
        ' When several ClienteDDT rows share the same Fattura, only the first one returned is
        ' used.
        If x2 > 0 Then
            strSQL = "SELECT * FROM ClienteDDT WHERE Fattura=@Fattura"
            Dim objCommandbisbis As New MySqlCommand(strSQL, Me.objConnection)
            objCommandbisbis.Parameters.AddWithValue("@Fattura", Packetbis2)
            Dim objReaderbisbis As MySqlDataReader = objCommandbisbis.ExecuteReader()
            objReaderbisbis.Read()
            ' TextBox18 takes column 10 while TextBox8 and TextBox9 take columns 8 and 9, so the
            ' order of the boxes does not follow the column order.
            TextBox3.Text = objReaderbisbis(4).ToString
            TextBox4.Text = objReaderbisbis(5).ToString
            TextBox5.Text = objReaderbisbis(6).ToString
            TextBox7.Text = objReaderbisbis(7).ToString
            TextBox18.Text = objReaderbisbis(10).ToString
            TextBox8.Text = objReaderbisbis(8).ToString
            TextBox9.Text = objReaderbisbis(9).ToString

            objReaderbisbis.Close()


        End If




        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' On the normal path Err.Number is zero here, so the method skips this block and exits.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogPath As String = Application.StartupPath & "\Error.log"
            ' The log line holds day/month/year, then " Ora:" with hour and minute without zero
            ' padding (14:05 is written 14:5), the error number, Err.Erl, the form name and the
            ' description, ended by CRLF; AppendAllText creates the file if it is missing.
            File.AppendAllText(fileLogPath, _
                                               Date.Now.Day.ToString & "/" & _
                                               Date.Now.Month.ToString & "/" & _
                                               Date.Now.Year.ToString & _
                                               " Ora:" & Date.Now.Hour & ":" & _
                                               Date.Now.Minute & _
                                               " - Error Number: " & _
                                               Err.Number & _
                                               " Line:" & _
                                               Err.Erl & " in Form " & Me.Name.ToString & _
                                               " - Descrizione Tecnica: " & _
                                               Err.Description & _
                                               vbCrLf)


            Exit Sub
        End If

        Exit Sub

errorHandler:

        ' Every error exit closes objConnection, which also closes any reader still open on it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogPath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileLogPath, _
                                               Date.Now.Day.ToString & "/" & _
                                               Date.Now.Month.ToString & "/" & _
                                               Date.Now.Year.ToString & _
                                               " Ora:" & Date.Now.Hour & ":" & _
                                               Date.Now.Minute & _
                                               " - Error Number: " & _
                                               Err.Number & _
                                               " Line:" & _
                                               Err.Erl & " in Form " & Me.Name.ToString & _
                                               " - Descrizione Tecnica: " & _
                                               Err.Description & _
                                               vbCrLf)


            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Also enables Button3 and refreshes the customer data through riempidaticlienti. Button6 is
    ''' enabled only when DataGridView1 has rows and ComboBox4 is not empty; And evaluates both
    ''' sides, which is harmless because neither has side effects.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged

        Button3.Enabled = True


        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False

        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick


    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView4 with one row per DDT, newest year and number first. It counts first,
    ''' adds that many empty rows, then fills them from a reader on objConnectionbis while the
    ''' per-row ClienteDDT queries run on objConnection. The two connections are needed because the
    ''' outer reader stays open for the whole loop. Cell 4 of a row gets customer name text only
    ''' when a ClienteDDT row exists; otherwise it stays empty.
    ''' </summary>
    Public Sub riempiGRIGLIAfatture()
        On Error GoTo errorHandler

        Dim strSQL As String
        Dim x As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim packet As String
        Dim ip As Integer
        Dim objCommand2 As MySqlCommand
        Dim objReader2 As MySqlDataReader
        Dim appoggio As MySqlCommand
        Dim appoggioReader As MySqlDataReader
        Dim Packetbis As String
        Dim x2_ip As Integer
        DataGridView4.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        x = " WHERE ANNO=@Anno "

        ' When nothing is selected, SelectedItem is Nothing, which VB compares equal to "", so the
        ' WHERE clause is dropped and all years are listed. The @Anno parameter is still added,
        ' but the query no longer refers to it.
        If ComboBox10.SelectedItem = "" Then
            x = ""
        End If

        ' x starts and ends with a space, giving "SELECT Count(*) FROM DDT WHERE ANNO=@Anno " or,
        ' unfiltered, "SELECT Count(*) FROM DDT".
        strSQL = "SELECT Count(*) FROM DDT" & x & ""

        objCommand = New MySqlCommand(strSQL, Me.objConnection)
        objCommand.Parameters.AddWithValue("@Anno", ComboBox10.SelectedItem)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Packetbis = objReader(0)
        objReader.Close()
        x2_ip = CInt(Packetbis)
        ' A count of zero leaves the grid empty; the empty Then branch skips every further query.
        If x2_ip = 0 Then
        Else
            ' Rows.Add with an integer adds that many blank rows. For example, 12 DDTs give rows 0
            ' to 11, which the loop then fills by index.
            DataGridView4.Rows.Add(x2_ip)
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            ' Unfiltered, the string becomes "SELECT * FROM DDT ORDER BY ..." because "FROM DDT "
            ' already ends in a space.
            strSQL = "SELECT * FROM DDT " & x & "ORDER BY Anno DESC,Numero DESC"
            Dim objCommandbis As New MySqlCommand(strSQL, Me.objConnectionbis)
            objCommandbis.Parameters.AddWithValue("@Anno", ComboBox10.SelectedItem)
            Dim objReaderbis As MySqlDataReader = objCommandbis.ExecuteReader()
            ' Read is called once per counted row, matching the row indexes created above.
            For ip = 0 To x2_ip - 1
                objReaderbis.Read()
                ' Grid cells take DDT columns in reverse order 4, 3, 2, 1.
                ' DataGridView4_MouseClick later copies cell 0 into ComboBox1 and cell 3 into
                ' ComboBox7, which riempicampicliente uses as year and number.
                DataGridView4.Rows(ip).Cells(0).Value = objReaderbis(4).ToString
                DataGridView4.Rows(ip).Cells(1).Value = objReaderbis(3).ToString
                DataGridView4.Rows(ip).Cells(2).Value = objReaderbis(2).ToString
                DataGridView4.Rows(ip).Cells(3).Value = objReaderbis(1).ToString

                strSQL = "SELECT count(*) FROM ClienteDDT WHERE Fattura = @Fattura"
                objCommand2 = New MySqlCommand(strSQL, Me.objConnection)
                ' Column 0 of the DDT row is the key matched against ClienteDDT.Fattura, the same
                ' link used in riempicampicliente.
                objCommand2.Parameters.AddWithValue("@Fattura", objReaderbis(0))
                objReader2 = objCommand2.ExecuteReader()
                objReader2.Read()
                packet = objReader2(0)
                objReader2.Close()
                ' packet holds the count as a string; the comparison with 0 converts it to a
                ' number.
                If packet > 0 Then

                    strSQL = "SELECT * FROM ClienteDDT WHERE Fattura = @Fattura"
                    appoggio = New MySqlCommand(strSQL, Me.objConnection)
                    appoggio.Parameters.AddWithValue("@Fattura", objReaderbis(0))
                    appoggioReader = appoggio.ExecuteReader()
                    appoggioReader.Read()
                    ' Column 12 equal to "R", or columns 2 and 3 both empty, selects column 1
                    ' alone. Otherwise columns 2 and 3 are joined with a space, so "A" and "B"
                    ' give "A B". And evaluates every part, and ToString on a database null gives
                    ' "".
                    If appoggioReader(12).ToString = "R" Or (appoggioReader(2).ToString = "" And appoggioReader(3).ToString = "") Then
                        DataGridView4.Rows(ip).Cells(4).Value = appoggioReader(1).ToString

                    Else
                        DataGridView4.Rows(ip).Cells(4).Value = appoggioReader(2).ToString & " " & appoggioReader(3).ToString
                    End If
                    appoggioReader.Close()
                End If
            Next

            objReaderbis.Close()


            ' Both connections are closed once the loop is done; the check after End If then finds
            ' objConnection already closed.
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

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogPath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileLogPath, _
                                               Date.Now.Day.ToString & "/" & _
                                               Date.Now.Month.ToString & "/" & _
                                               Date.Now.Year.ToString & _
                                               " Ora:" & Date.Now.Hour & ":" & _
                                               Date.Now.Minute & _
                                               " - Error Number: " & _
                                               Err.Number & _
                                               " Line:" & _
                                               Err.Erl & " in Form " & Me.Name.ToString & _
                                               " - Descrizione Tecnica: " & _
                                               Err.Description & _
                                               vbCrLf)

            Exit Sub
        End If

        Exit Sub

errorHandler:


        ' This handler closes both connections, and only after logging, because an error can occur
        ' while objConnectionbis is open with its reader.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogPath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileLogPath, _
                                               Date.Now.Day.ToString & "/" & _
                                               Date.Now.Month.ToString & "/" & _
                                               Date.Now.Year.ToString & _
                                               " Ora:" & Date.Now.Hour & ":" & _
                                               Date.Now.Minute & _
                                               " - Error Number: " & _
                                               Err.Number & _
                                               " Line:" & _
                                               Err.Erl & " in Form " & Me.Name.ToString & _
                                               " - Descrizione Tecnica: " & _
                                               Err.Description & _
                                               vbCrLf)

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' A left click on a non-empty grid copies the current row's cells 0, 1 and 3 into ComboBox1,
    ''' ComboBox9 and ComboBox7. It then loads the DDT and shows Button2 for the conversion to an
    ''' invoice. The row used is CurrentRow, the one the grid made current on that click, not a row
    ''' computed from the mouse position.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo errorHandler

        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then


            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ' ComboBox7 is set last because its TextChanged handler calls caricadatifattura, which
            ' then finds the new ComboBox1 and ComboBox9 values already in place.
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value


            ' This explicit call loads the DDT even when ComboBox7 kept the same text and raised
            ' no TextChanged; when the text did change, the load runs twice.
            caricadatifattura()
            Button2.Visible = True
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogPath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileLogPath, _
                                               Date.Now.Day.ToString & "/" & _
                                               Date.Now.Month.ToString & "/" & _
                                               Date.Now.Year.ToString & _
                                               " Ora:" & Date.Now.Hour & ":" & _
                                               Date.Now.Minute & _
                                               " - Error Number: " & _
                                               Err.Number & _
                                               " Line:" & _
                                               Err.Erl & " in Form " & Me.Name.ToString & _
                                               " - Descrizione Tecnica: " & _
                                               Err.Description & _
                                               vbCrLf)

            Exit Sub
        End If

        Exit Sub

errorHandler:


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogPath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileLogPath, _
                                               Date.Now.Day.ToString & "/" & _
                                               Date.Now.Month.ToString & "/" & _
                                               Date.Now.Year.ToString & _
                                               " Ora:" & Date.Now.Hour & ":" & _
                                               Date.Now.Minute & _
                                               " - Error Number: " & _
                                               Err.Number & _
                                               " Line:" & _
                                               Err.Erl & " in Form " & Me.Name.ToString & _
                                               " - Descrizione Tecnica: " & _
                                               Err.Description & _
                                               vbCrLf)

            Exit Sub
        End If
    End Sub

    Private Sub DataGridView4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseDown


    End Sub

    ''' <summary>
    ''' Any change to ComboBox7's text, typed or set in code, reloads the DDT data.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged

        caricadatifattura()

    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        DaDDTaFattura()
    End Sub

    ''' <summary>
    ''' Opens zInsFattura as an MDI child of Principale and copies into it the header boxes, the
    ''' customer boxes and every line of DataGridView1, then builds its summary grids from those
    ''' lines. The target grids are appended to, not cleared, so a second call on the same open form
    ''' adds rows and adds to the existing totals.
    ''' </summary>
    Private Sub DaDDTaFattura()
        zInsFattura.MdiParent = Principale

        zInsFattura.Show()

        zInsFattura.TextBox20.Text = TextBox20.Text
        zInsFattura.TextBox19.Text = TextBox19.Text
        zInsFattura.TextBox21.Text = TextBox21.Text

        zInsFattura.TextBox3.Text = TextBox3.Text
        zInsFattura.TextBox4.Text = TextBox4.Text
        zInsFattura.TextBox5.Text = TextBox5.Text
        zInsFattura.TextBox7.Text = TextBox7.Text
        zInsFattura.TextBox18.Text = TextBox18.Text
        zInsFattura.TextBox8.Text = TextBox8.Text
        zInsFattura.TextBox9.Text = TextBox9.Text

        zInsFattura.TextBox22.Text = TextBox22.Text

        Dim ip As Integer
        Dim x2 As Integer = DataGridView1.RowCount

        ' Rows.Add with a count of 0 throws, hence the guard. DataGridView2 always gets four rows,
        ' one per FIVA1 to FIVA4, and DataGridView3 gets one total row.
        If x2 > 0 Then zInsFattura.DataGridView1.Rows.Add(x2)
        zInsFattura.DataGridView2.Rows.Add(4)
        zInsFattura.DataGridView3.Rows.Add(1)


        ' Each line copies cells 0 to 8 unchanged and repeats cell 4 in cell 9.
        For ip = 0 To x2 - 1
            For jp = 0 To 8

                zInsFattura.DataGridView1.Rows(ip).Cells(jp).Value = DataGridView1.Rows(ip).Cells(jp).Value
            Next
            zInsFattura.DataGridView1.Rows(ip).Cells(9).Value = DataGridView1.Rows(ip).Cells(4).Value


            Dim i As Integer
            Dim ip_pos As Integer = 0
            ' The summary row is chosen from zInsFattura.ComboBox3, which is the same for every
            ' line, not from the line itself. A value matching none of FIVA1 to FIVA4 keeps ip_pos
            ' at 0, and if two constants are equal the first matching Case wins.
            Select Case zInsFattura.ComboBox3.Text
                Case FIVA1
                    ip_pos = 0
                    i = FIVA1
                Case FIVA2
                    ip_pos = 1
                    i = FIVA2
                Case FIVA3
                    ip_pos = 2
                    i = FIVA3
                Case FIVA4
                    ip_pos = 3
                    i = FIVA4
                Case Else
            End Select

            ' Row ip_pos gathers cells 5, 7 and 8 of each line into its cells 0, 2 and 3.
            ' Multiplying by 1 forces a numeric result, because adding two string cell values
            ' would concatenate them. For example, cell 7 values "10" and "5" on two lines give
            ' 15, not "105". Here the * 1 applies to the sum; in the next line and in the
            ' DataGridView3 totals it applies to the line value before adding.
            zInsFattura.DataGridView2.Rows(ip_pos).Cells(0).Value = (zInsFattura.DataGridView2.Rows(ip_pos).Cells(0).Value + zInsFattura.DataGridView1.Rows(ip).Cells(5).Value) * 1
            zInsFattura.DataGridView2.Rows(ip_pos).Cells(2).Value = zInsFattura.DataGridView2.Rows(ip_pos).Cells(2).Value + zInsFattura.DataGridView1.Rows(ip).Cells(7).Value * 1
            zInsFattura.DataGridView2.Rows(ip_pos).Cells(3).Value = (zInsFattura.DataGridView2.Rows(ip_pos).Cells(3).Value + zInsFattura.DataGridView1.Rows(ip).Cells(8).Value) * 1

            ' DataGridView3 row 0 holds grand totals of cells 7 and 8 across all lines, whichever
            ' summary row each line went to.
            zInsFattura.DataGridView3.Rows(0).Cells(0).Value = zInsFattura.DataGridView3.Rows(0).Cells(0).Value + zInsFattura.DataGridView1.Rows(ip).Cells(7).Value * 1
            zInsFattura.DataGridView3.Rows(0).Cells(1).Value = zInsFattura.DataGridView3.Rows(0).Cells(1).Value + zInsFattura.DataGridView1.Rows(ip).Cells(8).Value * 1


        Next
        ' Chr(13) breaks the message into three lines.
        MsgBox("Dati trasportati da DDT a FATTURA." & Chr(13) & "Modificare manualmente, se necessario, le singole righe" & Chr(13) & "ed inserire i dati relativi alla fatturazione.", MsgBoxStyle.Information)

    End Sub

    Private Sub Label36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label36.Click

    End Sub

    ''' <summary>
    ''' Changing the year reloads DataGridView4; riempiGRIGLIAfatture clears the grid itself as
    ''' well.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub


End Class
