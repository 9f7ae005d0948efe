' Two Table20 and Anagrafica reports are built into grids on this form, and a supplier list is
' loaded into ComboBox1. SituazioneMerce groups Table20 by CampoA11 and then CampoA6, sums
' quantities and values per pair into DataGridView2, and writes grand totals to three text boxes.
' SituazioneAnagrafica sorts Anagrafica birth dates into decade age bands, split three ways on
' SESSO, and shows counts and percentages in DataGridView1. Nested loops keep one MySqlDataReader
' open while running further queries, and the MySQL connector allows one open reader per
' connection, so each nesting level uses its own connection field. ComboBox1 is filled by
' riempiCombo, and changing its selection runs SituazioneMerce3 and then SituazioneMerce4.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zMarketing
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' These connection strings are built by field initializers, so the Principale text boxes are
    ''' read once, when this form instance is constructed; later edits in Principale do not reach
    ''' these connections. Each method opens the connections it needs and closes them again.
    ''' </summary>
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim objConnectiontris As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim objConnectionquod As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim objConnectioncin As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Dim objConnection2 As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")


    ''' <summary>
    ''' Rebuilds DataGridView2 and ComboBox2 from scratch on each call, with one grid row per
    ''' distinct CampoA11/CampoA6 pair in sorted order; TextBox1-3 receive the grand totals.
    ''' </summary>
    Private Sub SituazioneMerce()
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        Dim m As Integer = 0

        Dim objCommand3 As MySqlCommand
        Dim objReader3 As MySqlDataReader

        Dim objCommand4 As MySqlCommand
        Dim objReader4 As MySqlDataReader

        Dim totV1 As Integer = 0
        Dim totV2 As Double = 0
        Dim totV3 As Double = 0

        DataGridView2.Rows.Clear()
        ComboBox2.Items.Clear()

        ' Opens every connection up front; objConnection and objConnection2 are closed again
        ' before the loops, while bis, tris, quod and cin are closed in the Finally block.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If

        If objConnectiontris.State = ConnectionState.Closed Then
            objConnectiontris.Open()
        End If


        If objConnectionquod.State = ConnectionState.Closed Then
            objConnectionquod.Open()
        End If

        If objConnectioncin.State = ConnectionState.Closed Then
            objConnectioncin.Open()
        End If

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        Dim strSQL As Object = "SELECT Count(*) FROM Table20"

        objCommand = New MySqlCommand(strSQL, objConnection2)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        Dim righeTot As Integer = objReader.Item(0)
        objReader.Close()


        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count of distinct CampoA11 values is the outer loop's bound, so the reader below is
        ' read exactly num1 times; the loop relies on this count matching the rows the ordered
        ' query returns.
        strSQL = "SELECT Count(*) FROM (SELECT Distinct(CampoA11) FROM Table20) as T1"

        objCommand3 = New MySqlCommand(strSQL, objConnection)
        objReader3 = objCommand3.ExecuteReader
        objReader3.Read()


        Dim num1 As Integer = objReader3.Item(0)
        objReader3.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The Finally block closes the bis, tris, quod and cin connections whether or not a query
        ' or conversion inside the loops throws.
        Try
        If num1 > 0 Then

            strSQL = "SELECT CampoA11 FROM (SELECT Distinct(CampoA11) FROM Table20) as T1 ORDER BY CampoA11"

            ' This outer reader stays open on objConnectionbis for the whole loop, which is why
            ' the per-group queries run on objConnection, objConnectionquod and objConnectiontris.
            Dim objCommandbis As MySqlCommand = New MySqlCommand(strSQL, objConnectionbis)
            Dim objReaderbis As MySqlDataReader = objCommandbis.ExecuteReader
            For i = 0 To num1 - 1
                objReaderbis.Read()

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                ' Counts the distinct CampoA6 values within the current CampoA11; the count bounds
                ' the inner loop, and a group with zero adds no rows.
                strSQL = "SELECT Count(*) FROM (SELECT Distinct(CampoA6) FROM Table20 WHERE CampoA11=@CampoA11) as T1"
                Dim objCommand1 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
                objCommand1.Parameters.AddWithValue("@CampoA11", objReaderbis.Item(0).ToString)
                Dim objReader1 As MySqlDataReader = objCommand1.ExecuteReader
                objReader1.Read()
                Dim num2 As Integer = objReader1.Item(0)
                objReader1.Close()

                If num2 > 0 Then
                    strSQL = "SELECT CampoA6 FROM (SELECT Distinct(CampoA6) FROM Table20 WHERE CampoA11=@CampoA11) as T1 ORDER BY CampoA6"
                    ' The inner reader holds objConnectionquod open across the inner loop, while
                    ' each row's sums run on objConnectiontris.
                    Dim objCommandquod As MySqlCommand = New MySqlCommand(strSQL, objConnectionquod)
                    objCommandquod.Parameters.AddWithValue("@CampoA11", objReaderbis.Item(0).ToString)
                    Dim objReaderquod As MySqlDataReader = objCommandquod.ExecuteReader
                    For j = 0 To num2 - 1

                        objReaderquod.Read()
                        ' ComboBox2 gets every CampoA6 in grid order, so a CampoA6 that appears
                        ' under several CampoA11 values is added once per group.
                        ComboBox2.Items.Add(objReaderquod.Item(0))
                        ' Returns three sums for the pair: CampoV1 times CampoN1, CampoV2 times
                        ' CampoN1, and CampoN1 alone, read back as items 0, 1 and 2.
                        strSQL = "SELECT SUM(CampoV1*CampoN1),SUM(CampoV2*CampoN1),SUM(CampoN1) FROM Table20 WHERE CampoA11=@CampoA11 AND CampoA6=@CampoA6"

                        objCommand4 = New MySqlCommand(strSQL, objConnectiontris)
                        objCommand4.Parameters.AddWithValue("@CampoA11", objReaderbis.Item(0).ToString)
                        objCommand4.Parameters.AddWithValue("@CampoA6", objReaderquod.Item(0).ToString)
                        objReader4 = objCommand4.ExecuteReader
                        objReader4.Read()

                        ' m is the running grid row index across all groups, not per group; column
                        ' 0 shows it, starting at 0.
                        DataGridView2.Rows.Add(1)
                        DataGridView2.Item(0, m).Value = m
                        DataGridView2.Item(1, m).Value = objReaderbis.Item(0).ToString
                        ' A blank or space-only key is displayed as a placeholder word instead of
                        ' an empty cell.
                        If DataGridView2.Item(1, m).Value.ToString.TrimEnd(" ") = "" Then
                            DataGridView2.Item(1, m).Value = "Indefinito"
                        End If
                        DataGridView2.Item(2, m).Value = objReaderquod.Item(0).ToString
                        If DataGridView2.Item(2, m).Value.ToString.TrimEnd(" ") = "" Then
                            DataGridView2.Item(2, m).Value = "Indefinita"
                        End If
                        ' Column 3 is SUM(CampoN1) rounded to two places; adding it to the Integer
                        ' totV1 converts the sum back to a whole number, e.g. 2.5 stored into
                        ' totV1 becomes 2 under VB's round-half-to-even rule.
                        DataGridView2.Item(3, m).Value = Math.Round((objReader4.Item(2)), 2)
                        totV1 = totV1 + DataGridView2.Item(3, m).Value

                        ' Column 4 is SUM(CampoV1*CampoN1). The padding below turns the cell into
                        ' a string; when no decimal comma is present it appends ",00", so 12
                        ' becomes "12,00".
                        DataGridView2.Item(4, m).Value = Math.Round(objReader4.Item(0), 2)
                        If DataGridView2.Item(4, m).Value.ToString.Contains(",") Then
                            If DataGridView2.Item(4, m).Value.ToString(DataGridView2.Item(4, m).Value.ToString.Length - 2) = "," Then
                                DataGridView2.Item(4, m).Value = DataGridView2.Item(4, m).Value & "0"
                            End If
                        Else
                            DataGridView2.Item(4, m).Value = DataGridView2.Item(4, m).Value & ",00"
                        End If
                        ' The cell now holds a string, so this late-bound addition parses it back
                        ' to a number using the current culture's format.
                        totV2 = totV2 + DataGridView2.Item(4, m).Value

                        ' Column 5 is SUM(CampoV2*CampoN1) minus SUM(CampoV1*CampoN1); for
                        ' example, 150 and 100 give 50, shown as "50,00".
                        DataGridView2.Item(5, m).Value = Math.Round(objReader4.Item(1) - objReader4.Item(0), 2)
                        If DataGridView2.Item(5, m).Value.ToString.Contains(",") Then
                            If DataGridView2.Item(5, m).Value.ToString(DataGridView2.Item(5, m).Value.ToString.Length - 2) = "," Then
                                DataGridView2.Item(5, m).Value = DataGridView2.Item(5, m).Value & "0"
                            End If
                        Else
                            DataGridView2.Item(5, m).Value = DataGridView2.Item(5, m).Value & ",00"
                        End If
                        totV3 = totV3 + DataGridView2.Item(5, m).Value

                        m = m + 1
                        ' Closing this reader each pass frees objConnectiontris for the next
                        ' pair's query.
                        objReader4.Close()
                    Next
                    objReaderquod.Close()
                End If
            Next
            objReaderbis.Close()
            ' The totals are written only when at least one CampoA11 exists; otherwise the text
            ' boxes keep their previous content.
            TextBox1.Text = totV1
            TextBox2.Text = "€ " & totV2
            TextBox3.Text = "€ " & totV3

        End If
        Finally

        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If

        If objConnectiontris.State = ConnectionState.Open Then
            objConnectiontris.Close()
        End If

        If objConnectionquod.State = ConnectionState.Open Then
            objConnectionquod.Close()
        End If


        If objConnectioncin.State = ConnectionState.Open Then
            objConnectioncin.Close()
        End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with eleven age bands. A person's band comes only from the difference
    ''' between the current year and the birth year, and each band shows counts and percentages of
    ''' all Anagrafica rows.
    ''' </summary>
    Private Sub SituazioneAnagrafica()

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim data As Date
        Dim sesso As String

        ' The arrays have slots 0 to 11, but only 0 to 10 are filled and shown; slot 10 collects
        ' every age from 100 upward.
        Dim classe(11) As Integer
        Dim classeDonne(11) As Integer
        Dim classeAzienda(11) As Integer
        Dim num As Integer

        For i = 0 To 11
            classe(i) = 0
            classeDonne(i) = 0
            classeAzienda(i) = 0
        Next

        DataGridView1.Rows.Clear()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Eleven rows are added to match bands 0 to 10; column 0 holds a 1-based row number and
        ' column 1 holds the band label.
        DataGridView1.Rows.Add(11)
        DataGridView1.Item(0, 0).Value = "1"
        DataGridView1.Item(1, 0).Value = "0 - 9"
        DataGridView1.Item(0, 1).Value = "2"
        DataGridView1.Item(1, 1).Value = "10 - 19"
        DataGridView1.Item(0, 2).Value = "3"
        DataGridView1.Item(1, 2).Value = "20 - 29"
        DataGridView1.Item(0, 3).Value = "4"
        DataGridView1.Item(1, 3).Value = "30 - 39"
        DataGridView1.Item(0, 4).Value = "5"
        DataGridView1.Item(1, 4).Value = "40 - 49"
        DataGridView1.Item(0, 5).Value = "6"
        DataGridView1.Item(1, 5).Value = "50 - 59"
        DataGridView1.Item(0, 6).Value = "7"
        DataGridView1.Item(1, 6).Value = "60 - 69"
        DataGridView1.Item(0, 7).Value = "8"
        DataGridView1.Item(1, 7).Value = "70 - 79"
        DataGridView1.Item(0, 8).Value = "9"
        DataGridView1.Item(1, 8).Value = "80 - 89"
        DataGridView1.Item(0, 9).Value = "10"
        DataGridView1.Item(1, 9).Value = "90 - 99"
        DataGridView1.Item(0, 10).Value = "11"
        DataGridView1.Item(1, 10).Value = "100 - ..."


        Dim strSQL As Object = "SELECT Count(*) FROM Anagrafica"

        objCommand = New MySqlCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' num is both the read-loop bound and the percentage denominator, so rows skipped below
        ' for short dates still count in every percentage.
        num = objReader.Item(0)
        objReader.Close()

        If num > 0 Then

            strSQL = "SELECT DataNascita,SESSO FROM Anagrafica"

            Dim objCommand1 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            Dim objReader1 As MySqlDataReader = objCommand1.ExecuteReader

            For i = 0 To num - 1

                objReader1.Read()
                ' A value shorter than 10 characters is skipped. Otherwise its first 10 characters
                ' are converted to a Date using the current culture.
                If objReader1.Item(0).ToString.Length < 10 Then Continue For
                data = objReader1.Item(0).ToString.Substring(0, 10)
                sesso = objReader1.Item(1).ToString
                ' SESSO counts as male when it equals "M" or contains "masch" or "uomo", all
                ' case-sensitive; any other non-blank value goes to classeDonne, and a blank value
                ' goes to classeAzienda.
                If sesso = "M" Or sesso.Contains("masch") Or sesso.Contains("uomo") Then
                    Try
                        ' The band is the whole part of the year difference divided by 10; for
                        ' example, a difference of 47 gives 4.7, then 4, which is the "40 - 49"
                        ' row. A difference above 109 goes to band 10. A birth year in the future
                        ' gives a negative index, whose exception is swallowed here.
                        If Int((Date.Today.Year - data.Year) / 10) > 10 Then
                            classe(10) = classe(10) + 1
                        Else
                            classe(Int((Date.Today.Year - data.Year) / 10)) = classe(Int((Date.Today.Year - data.Year) / 10)) + 1
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf sesso <> "" Then
                    Try
                        If Int((Date.Today.Year - data.Year) / 10) > 10 Then
                            classeDonne(10) = classeDonne(10) + 1
                        Else
                            classeDonne(Int((Date.Today.Year - data.Year) / 10)) = classeDonne(Int((Date.Today.Year - data.Year) / 10)) + 1
                        End If
                    Catch ex As Exception

                    End Try

                Else
                    ' This branch has no Try, so an out-of-range band index for a blank-SESSO row
                    ' propagates out of the method.
                    If Int((Date.Today.Year - data.Year) / 10) > 10 Then
                        classeAzienda(10) = classeAzienda(10) + 1
                    Else
                        classeAzienda(Int((Date.Today.Year - data.Year) / 10)) = classeAzienda(Int((Date.Today.Year - data.Year) / 10)) + 1
                    End If
                End If

            Next

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' For each band, column 2 is the male count and column 3 its percentage, column 4 is the
        ' classeDonne count and column 5 its percentage, column 6 is the classeAzienda percentage,
        ' and column 7 is the combined percentage.
        For i = 0 To 10

            DataGridView1.Item(2, i).Value = classe(i)

            ' With no Anagrafica rows, every percentage cell shows "-" instead of a ratio over
            ' zero.
            If num = 0 Then
                DataGridView1.Item(3, i).Value = "-"
            Else
                ' For example, 3 males in a band out of 10 rows give 30, which is padded to
                ' "30,00" and then suffixed to read "30,00 %".
                DataGridView1.Item(3, i).Value = Math.Round((classe(i) / num) * 100, 2)

                If DataGridView1.Item(3, i).Value.ToString.Contains(",") Then
                    If DataGridView1.Item(3, i).Value.ToString(DataGridView1.Item(3, i).Value.ToString.Length - 2) = "," Then
                        DataGridView1.Item(3, i).Value = DataGridView1.Item(3, i).Value & "0"
                    End If
                Else
                    DataGridView1.Item(3, i).Value = DataGridView1.Item(3, i).Value & ",00"
                End If

                DataGridView1.Item(3, i).Value = DataGridView1.Item(3, i).Value & " %"

            End If

            DataGridView1.Item(4, i).Value = classeDonne(i)

            If num = 0 Then
                DataGridView1.Item(5, i).Value = "-"
            Else
                DataGridView1.Item(5, i).Value = Math.Round((classeDonne(i) / num) * 100, 2)

                If DataGridView1.Item(5, i).Value.ToString.Contains(",") Then
                    If DataGridView1.Item(5, i).Value.ToString(DataGridView1.Item(5, i).Value.ToString.Length - 2) = "," Then
                        DataGridView1.Item(5, i).Value = DataGridView1.Item(5, i).Value & "0"
                    End If
                Else
                    DataGridView1.Item(5, i).Value = DataGridView1.Item(5, i).Value & ",00"
                End If

                DataGridView1.Item(5, i).Value = DataGridView1.Item(5, i).Value & " %"

            End If

            If num = 0 Then
                DataGridView1.Item(6, i).Value = "-"
            Else
                DataGridView1.Item(6, i).Value = Math.Round((classeAzienda(i) / num) * 100, 2)

                If DataGridView1.Item(6, i).Value.ToString.Contains(",") Then
                    If DataGridView1.Item(6, i).Value.ToString(DataGridView1.Item(6, i).Value.ToString.Length - 2) = "," Then
                        DataGridView1.Item(6, i).Value = DataGridView1.Item(6, i).Value & "0"
                    End If
                Else
                    DataGridView1.Item(6, i).Value = DataGridView1.Item(6, i).Value & ",00"
                End If

                DataGridView1.Item(6, i).Value = DataGridView1.Item(6, i).Value & " %"

            End If

            If num = 0 Then
                DataGridView1.Item(7, i).Value = "-"
            Else
                ' The three group counts for the band are summed before dividing; for example, 2 +
                ' 1 + 1 out of 8 rows gives "50,00 %".
                DataGridView1.Item(7, i).Value = Math.Round((classe(i) + classeDonne(i) + classeAzienda(i)) / num * 100, 2)

                If DataGridView1.Item(7, i).Value.ToString.Contains(",") Then
                    If DataGridView1.Item(7, i).Value.ToString(DataGridView1.Item(7, i).Value.ToString.Length - 2) = "," Then
                        DataGridView1.Item(7, i).Value = DataGridView1.Item(7, i).Value & "0"
                    End If
                Else
                    DataGridView1.Item(7, i).Value = DataGridView1.Item(7, i).Value & ",00"
                End If

                DataGridView1.Item(7, i).Value = DataGridView1.Item(7, i).Value & " %"

            End If

        Next

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        SituazioneAnagrafica()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        SituazioneMerce()

    End Sub

    ''' <summary>
    ''' Marking every key press as handled blocks typing, so ComboBox1 can change only by picking a
    ''' listed item.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each selection change reruns both reports, SituazioneMerce3 first and then SituazioneMerce4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        SituazioneMerce3()
        SituazioneMerce4()

    End Sub


    ''' <summary>
    ''' Appends "*Tutti*" followed by each distinct CampoA11, in the order the query returns them,
    ''' without clearing ComboBox1 first, so each call adds to the existing items. If Table20 has no
    ''' CampoA11 values, ComboBox1 is disabled and shows a fixed message.
    ''' </summary>
    Private Sub riempiCombo()

        ' Any runtime error in this method jumps to L0, which shows a message and appends an entry
        ' to Error.log.
        On Error GoTo L0

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim strSQL As Object = "SELECT Count(*) FROM (SELECT Distinct(CampoA11) FROM Table20) as T1"

        objCommand = New MySqlCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()


        Dim num As Integer = objReader.Item(0)
        objReader.Close()

        If num > 0 Then

            ComboBox1.Items.Add("*Tutti*")

            strSQL = "SELECT CampoA11 FROM (SELECT Distinct(CampoA11) FROM Table20) as T1"

            Dim objCommand5 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            Dim objReader5 As MySqlDataReader = objCommand5.ExecuteReader
            For i = 0 To num - 1

                objReader5.Read()

                Dim cod As Integer = ComboBox1.Items.Add(objReader5.Item(0).ToString)
                ComboBox1.Items.Item(cod).ToString().TrimEnd(" ").TrimStart(" ")

            Next
            objReader5.Close()

        Else
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun Fornitore"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' This Return keeps the normal path from falling through into the L0 handler.
        Return

L0:
        ' Err.Number is compared with Nothing, which equals 0 for a number, so the message and log
        ' entry appear only after an actual error.
        If Err.Number <> Nothing Then

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorPath As String = (Application.StartupPath & "\Error.log")
            ' The entry holds the day, month, year, hour and minute without zero padding, then the
            ' error number, Erl, the form name and the description. The trailing CRLF puts each
            ' appended error on its own line of Error.log in the startup folder.
            Dim logData As String() = New String() {Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute _
                        & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                        & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            File.AppendAllText(errorPath, String.Concat(logData))

        Else
            Return

        End If

    End Sub



End Class
