' Loads the invoice sender's header data and the customer list into this form from an OleDb
' database. CaricaIntestazione reads the header from FtPAIntestazioneCP, falls back to the first
' DatiFatture row, and then marks required fields red when they are empty. riempicomboclienti
' fills two parallel combo boxes, names in ComboBox2 and Anagrafica IDs in ComboBox3 at the same
' index. Choosing a name moves the ID box to that index, which loads the customer's details and
' refreshes the XML view. Each database routine opens the shared objConnection only when it is
' closed and closes it before leaving.
Imports System.Data.OleDb
Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigned 0 when a FtPAIntestazioneCP row was loaded and 1 when neither table has rows, so it
    ''' holds "0" or "1"; when only DatiFatture supplied the data it keeps its previous value.
    ''' </summary>
    Dim IntestatarioDaInserire As String

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox209 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox56 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox59 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox63 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox60 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox62 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox61 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox168 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox63 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Fills the header fields in two independent Try blocks: the first picks a data source by row
    ''' counts, the second only rewrites TextBox4. The boxes start red and are recoloured at the end
    ''' from their final text.
    ''' </summary>
    Private Sub CaricaIntestazione()
        TextBox23.BackColor = Color.Red
        TextBox14.BackColor = Color.Red
        TextBox25.BackColor = Color.Red
        TextBox26.BackColor = Color.Red
        TextBox27.BackColor = Color.Red

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Try
            Dim strSQL As Object
            strSQL = "SELECT count(*) FROM FtPAIntestazioneCP"
            Dim objCommand As New OleDbCommand(strSQL, objConnection)
            Dim objReader As OleDbDataReader = objCommand.ExecuteReader
            objReader.Read()
            ' The count only decides whether a row exists; afterwards just the first row is read
            ' and every field is taken by column ordinal, so reordering the table's columns shifts
            ' the values into the wrong boxes.
            Dim lTotalRecord As Integer = objReader(0)
            objReader.Close()
            If lTotalRecord > 0 Then
                strSQL = "SELECT * FROM FtPAIntestazioneCP"
                Dim objCommand1 As New OleDbCommand(strSQL, objConnection)
                Dim objReader1 As OleDbDataReader = objCommand1.ExecuteReader
                objReader1.Read()

                ComboBox1.SelectedItem = objReader1.Item(1).ToString()
                TextBox3.Text = objReader1.Item(2).ToString()
                TextBox196.Text = objReader1.Item(3).ToString()
                TextBox13.Text = objReader1.Item(5).ToString()

                ComboBox61.SelectedItem = objReader1.Item(14).ToString()
                ' Trailing padding spaces are removed before display so that the emptiness test at
                ' the end treats blank columns as empty.
                TextBox23.Text = objReader1.Item(15).ToString.TrimEnd(" ")
                TextBox24.Text = objReader1.Item(16).ToString.TrimEnd(" ")
                TextBox25.Text = objReader1.Item(17).ToString.TrimEnd(" ")
                TextBox26.Text = objReader1.Item(18).ToString.TrimEnd(" ")
                TextBox27.Text = objReader1.Item(19).ToString.TrimEnd(" ")

                TextBox11.Text = objReader1.Item(28).ToString()
                TextBox12.Text = objReader1.Item(39).ToString()
                ComboBox8.SelectedItem = objReader1.Item(35).ToString()

                ' The country box is fixed to "IT" whenever the header comes from
                ' FtPAIntestazioneCP, whatever the table holds.
                TextBox7.Text = "IT"
                objReader1.Close()
                IntestatarioDaInserire = 0
            Else
                strSQL = "Select count(*) FROM DatiFatture"
                Dim objCommand1 As New OleDbCommand(strSQL, objConnection)
                Dim objReader1 As OleDbDataReader = objCommand1.ExecuteReader
                objReader1.Read()
                Dim MessaggioRead As String = objReader1.Item(0)
                objReader1.Close()
                If MessaggioRead > 0 Then
                    strSQL = "Select * FROM DatiFatture"
                    Dim objCommand11 As New OleDbCommand(strSQL, objConnection)
                    Dim objReader11 As OleDbDataReader = objCommand11.ExecuteReader
                    objReader11.Read()
                    TextBox13.Text = objReader11.Item(1).ToString()
                    ' Caps the name at 80 characters; for example, a 95-character value keeps only
                    ' its first 80.
                    If TextBox13.Text.Length > 80 Then
                        TextBox13.Text = TextBox13.Text.Substring(0, 80)
                    End If
                    ' SelectedText writes into the combo's edit text instead of choosing a list
                    ' item as the other branch does.
                    ComboBox61.SelectedText = "RF18 Altro"
                    TextBox3.Text = objReader11.Item(7).ToString.TrimEnd(" ")
                    TextBox14.Text = objReader11.Item(8).ToString.TrimEnd(" ")
                    TextBox23.Text = objReader11.Item(2).ToString.TrimEnd(" ")
                    TextBox24.Text = objReader11.Item(3).ToString.TrimEnd(" ")
                    TextBox25.Text = objReader11.Item(4).ToString.TrimEnd(" ")
                    ' When column 13 is empty, column 5 may carry a value with a parenthesised
                    ' part. For example, "Roma (RM)" becomes "Roma" in TextBox26 and "(RM)" in
                    ' TextBox27; the parentheses are kept. Without parentheses, column 5 and
                    ' column 12 are used as they are.
                    If objReader11.Item(13).ToString() = "" Then
                        If objReader11.Item(5).ToString.Contains("(") And objReader11.Item(5).ToString.Contains(")") Then
                            TextBox26.Text = objReader11.Item(5).ToString.Substring(0, objReader11.Item(5).ToString.IndexOf("(")).TrimEnd(" ")
                            TextBox27.Text = objReader11.Item(5).ToString.Substring(objReader11.Item(5).ToString.IndexOf("("), objReader11.Item(5).ToString.Length - objReader11.Item(5).ToString.IndexOf("(")).TrimEnd(" ")
                        Else
                            TextBox26.Text = objReader11.Item(5).ToString.TrimEnd(" ")
                            TextBox27.Text = objReader11.Item(12).ToString.TrimEnd(" ")
                        End If
                    Else
                        TextBox26.Text = objReader11.Item(13).ToString.TrimEnd(" ")
                        TextBox27.Text = objReader11.Item(12).ToString.TrimEnd(" ")
                    End If

                    TextBox11.Text = objReader11.Item(14).ToString()
                    TextBox12.Text = objReader11.Item(15).ToString()
                    ComboBox8.SelectedItem = objReader11.Item(16).ToString()
                Else
                    IntestatarioDaInserire = 1
                End If
            End If
            ' If an exception skips this close, the connection stays open; the second block reuses
            ' it and the close after that block shuts it.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Catch ex As Exception
            ' Any failure in the first block clears these header boxes, so the recolouring below
            ' marks the required ones red.
            TextBox13.Text = ""
            TextBox23.Text = ""
            TextBox24.Text = ""
            TextBox3.Text = ""
            TextBox25.Text = ""
            TextBox26.Text = ""
            TextBox27.Text = ""
        End Try
        ' Runs regardless of how the first block ended. If DatiFatture column 17 is not blank, it
        ' keeps characters 1–4 of TextBox4 and appends that column. For example, "A1234B" plus
        ' "77" gives "123477". If TextBox4 has fewer than five characters, Substring throws and
        ' the empty Catch leaves the box unchanged.
        Try
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            Dim strSQL As Object
            strSQL = "Select count(*) FROM DatiFatture"
            Dim objCommand1 As New OleDbCommand(strSQL, objConnection)
            Dim objReader1 As OleDbDataReader = objCommand1.ExecuteReader
            objReader1.Read()
            ' The count is held in a String, and the "> 0" test relies on VB converting it back to
            ' a number.
            Dim MessaggioRead As String = objReader1.Item(0)
            objReader1.Close()
            If MessaggioRead > 0 Then
                strSQL = "Select * FROM DatiFatture"
                Dim objCommand11 As New OleDbCommand(strSQL, objConnection)
                Dim objReader11 As OleDbDataReader = objCommand11.ExecuteReader
                objReader11.Read()
                If objReader11.Item(17).ToString.Replace(" ", "") <> "" Then
                    TextBox4.Text = TextBox4.Text.Substring(1, 4) + objReader11.Item(17).ToString
                End If
                objReader11.Close()
            End If
        Catch ex As Exception
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Recolouring uses only the final text: red when empty, white otherwise, which overrides
        ' the red set at the start.
        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White
        End If
        If TextBox14.Text = "" Then
            TextBox14.BackColor = Color.Red
        Else
            TextBox14.BackColor = Color.White
        End If
        If TextBox25.Text = "" Then
            TextBox25.BackColor = Color.Red
        Else
            TextBox25.BackColor = Color.White
        End If
        If TextBox26.Text = "" Then
            TextBox26.BackColor = Color.Red
        Else
            TextBox26.BackColor = Color.White
        End If
        If TextBox27.Text = "" Then
            TextBox27.BackColor = Color.Red
        Else
            TextBox27.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Adds the two entries and selects by SelectionStart, the caret position of the combo's edit
    ''' text; with no text typed this is 0, the first item.
    ''' </summary>
    Private Sub riempicomboREA()
        ComboBox8.Items.Add("LS")
        ComboBox8.Items.Add("LN")
        ComboBox8.SelectedIndex = ComboBox8.SelectionStart
    End Sub

    ''' <summary>
    ''' Builds the customer list. Both combos are cleared first so that index i in ComboBox2 and
    ''' index i in ComboBox3 always describe the same Anagrafica row.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Err_Section
        TextBox59.BackColor = Color.Red
        TextBox60.BackColor = Color.Red
        TextBox61.BackColor = Color.Red
        TextBox63.BackColor = Color.Red
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Anagrafica"
        Dim objCommand As New OleDbCommand(strSQL, objConnection)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader
        objReader.Read()
        Dim lTotalRecord As Integer = objReader(0)
        objReader.Close()
        If lTotalRecord > 0 Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand1 As New OleDbCommand(strSQL, objConnection)
            Dim objReader1 As OleDbDataReader = objCommand1.ExecuteReader
            ' Loops exactly as many times as the earlier count and ignores Read's return value, so
            ' it depends on the count and the ordered query returning the same number of rows.
            For i As Integer = 0 To lTotalRecord - 1
                objReader1.Read()
                ' A company name is shown as "Name (Cognome Nome)", for example "Ditta X (Y Z)";
                ' rows without one show just "Cognome Nome".
                If objReader1.Item(1).ToString <> "" Then
                    ComboBox2.Items.Add(objReader1.Item(1) & " (" & objReader1.Item(2) & " " & objReader1.Item(3) & ")")
                Else
                    ComboBox2.Items.Add(objReader1.Item(2) & " " & objReader1.Item(3))
                End If
                ComboBox3.Items.Add(objReader1.Item(0))
            Next
            objReader1.Close()
            ' Setting the index raises ComboBox2's SelectedIndexChanged, which moves ComboBox3 and
            ' calls riempidaticlienti while the connection is still open. That routine closes it,
            ' which is why the close below checks the state first.
            ComboBox2.SelectedIndex = ComboBox2.SelectionStart
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Reached by normal completion as well. Err.Number 0 means nothing failed, so the Select does
' nothing.
Err_Section:
        Select Case Err.Number
            Case 0
            Case Else
                ' On error, the user is told and one line is appended to Error.log in the startup
                ' folder. The reader and connection are closed before Exit Sub.
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
                If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
                If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Loads the Anagrafica row whose ID is selected in ComboBox3, passed as the single positional
    ''' "?" parameter, into the customer detail boxes.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo Err_Section
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim strSQL As String
        strSQL = "SELECT * FROM Anagrafica WHERE ID=?"
        Dim objCommand As New OleDbCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("?", ComboBox3.SelectedItem)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader
        objReader.Read()
        TextBox54.Text = objReader.Item(1).ToString()
        ' A row without a company name falls back to columns 2 and 3 joined by a space.
        If TextBox54.Text = "" Then TextBox54.Text = objReader.Item(2).ToString() & " " & objReader.Item(3).ToString()

        ' Column 17 is preferred and column 4 used when it is empty. Spaces are stripped from
        ' both.
        TextBox56.Text = objReader.Item(17).ToString.Replace(" ", "")
        If TextBox56.Text = "" Then TextBox56.Text = objReader.Item(4).ToString.Replace(" ", "")
        TextBox63.Text = objReader.Item(13).ToString()
        TextBox62.Text = objReader.Item(14).ToString()
        TextBox61.Text = objReader.Item(15).ToString.Replace(" ", "")
        TextBox59.Text = objReader.Item(32).ToString.Replace(" ", "").ToUpper
        TextBox60.Text = objReader.Item(12).ToString()
        TextBox8.Text = objReader.Item(16).ToString.Replace(" ", "").ToUpper
        ' The comparison follows ToUpper, so "Italia" or an empty value also becomes "IT".
        If TextBox8.Text = "" Or TextBox8.Text = "ITALIA" Then TextBox8.Text = "IT"
        TextBox6.Text = objReader.Item(22).ToString.Replace(" ", "")

        ' When the row has no value here, the default depends on TipoTrasmissione: "999999" (six
        ' characters) for "PA12", otherwise "0000000" (seven characters).
        If TextBox6.Text = "" Then
            If TipoTrasmissione = "PA12" Then
                TextBox6.Text = "999999"
            Else
                TextBox6.Text = "0000000"
            End If
        End If

        TextBox209.Text = objReader.Item(18).ToString()

        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Err_Section:
        ' Same handling as in riempicomboclienti: message, one appended line in Error.log, then
        ' the reader and connection are closed before leaving.
        Select Case Err.Number
            Case 0
            Case Else
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
                If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
                If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the ID combo on the same index as the name combo; this relies on both lists having
    ''' been filled in the same order.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ComboBox3.SelectedIndex = ComboBox2.SelectedIndex
    End Sub

    ''' <summary>
    ''' Fires for user choices and for index changes made in code, reloading the customer's details
    ''' and then the XML view in that order.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        riempidaticlienti()
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' Both Natura combos get the same six entries. Setting ComboBox63's index raises its change
    ''' event, which fills TextBox168.
    ''' </summary>
    Private Sub RiempiComboboxNatura()
        ComboBox63.Items.Clear()
        ComboBox62.Items.Clear()
        ComboBox62.Items.Add("N1 escluse ex art. 15")
        ComboBox62.Items.Add("N2 non soggette")
        ComboBox62.Items.Add("N3 non imponibili")
        ComboBox62.Items.Add("N4 esenti")
        ComboBox62.Items.Add("N5 regime del margine")
        ComboBox62.Items.Add("N6 inversione contabile")
        ComboBox63.Items.Add("N1 escluse ex art. 15")
        ComboBox63.Items.Add("N2 non soggette")
        ComboBox63.Items.Add("N3 non imponibili")
        ComboBox63.Items.Add("N4 esenti")
        ComboBox63.Items.Add("N5 regime del margine")
        ComboBox63.Items.Add("N6 inversione contabile")
        ComboBox63.SelectedIndex = ComboBox63.SelectionStart
        ComboBox62.SelectedIndex = ComboBox62.SelectionStart
    End Sub

    Private Sub ComboBox63_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox63.SelectedIndexChanged
        Try
            ' Copies the two-character code at the start of the text; for example, "N3 non
            ' imponibili" gives "N3". Text shorter than two characters makes Substring throw, and
            ' the box is cleared instead.
            TextBox168.Text = ComboBox63.Text.Substring(0, 2)
        Catch ex As Exception
            TextBox168.Text = ""
        End Try
    End Sub
End Class
