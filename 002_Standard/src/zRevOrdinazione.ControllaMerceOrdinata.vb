' Edits a stored order: the year, month and number combo boxes pick a row of Ordinazioni, and
' picking a number loads that order and its grid. controllaMerceOrdinata rewrites the order's
' MerceOrdinata rows one grid row per call and resolves each product code to a Merce ID through
' RicavaIDMerce. Every query uses the form's shared objConnection, opened when closed, and each
' reader is closed before the next command runs on it. The amount text boxes accept only digits,
' comma and backspace, and the combo boxes reject typing so their values come only from their
' lists.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes grid row ii of order IDOrd into MerceOrdinata. Each row gets the order date, a
    ''' delivery date NumericUpDown1 days later, and the grid's quantity (column 1), product code
    ''' (column 2) and description (column 3). The connection is opened when closed and is left open
    ''' for the next call.
    ''' </summary>
    Private Sub controllaMerceOrdinata(ByVal IDOrd As Integer, ByVal ii As Integer)
        Dim F1 As Integer
        Dim M1 As Integer
        Dim A1 As Integer
        Dim F2 As Integer
        Dim M2 As Integer
        Dim A2 As Integer
        Dim objCommand As MySqlCommand
        Dim comando As String
        Dim DD1 As Date
        Dim DD2 As Date
        Dim sqlString As String
        Dim consegnaString As String
        Dim insString As String

        Dim objReader As MySqlDataReader
        Dim NumRighe As Integer
        Dim objReader1 As MySqlDataReader
        Dim IDCarico As Integer

        Dim objCommand1 As MySqlCommand


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' IDCarico is the highest ContenutoOrdinazione ID belonging to this order, and every row
        ' written by this call stores it in IDCOrdinazione.
        comando = "SELECT max(ID) FROM ContenutoOrdinazione WHERE fattura=" & IDOrd
        objCommand1 = New MySqlCommand(comando, objConnection)

        objReader1 = objCommand1.ExecuteReader()
        objReader1.Read()
        IDCarico = objReader1(0)
        objReader1.Close()

        ' The order date is rebuilt from the day box and the month and year combos, then parsed by
        ' CDate using the current culture's date order.
        DD1 = CDate(TextBox1.Text & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        F1 = DD1.Day
        M1 = DD1.Month
        A1 = DD1.Year
        ' The order date as the server takes it, through Principale.DataMySql as the other two.
        sqlString = Principale.DataMySql(DD1, "D")
        ' The days are added to the Date value, not to the day number, so the delivery date rolls
        ' over months and years. For example, day 30 of a 30-day month plus 3 days becomes day 3
        ' of the following month.
        DD2 = DD1.AddDays(NumericUpDown1.Value)
        F2 = DD2.Day
        M2 = DD2.Month
        A2 = DD2.Year
        ' DataConsegna and DataPrevista both get this same computed date, passed through
        ' Principale.DataMySql.
        consegnaString = Principale.DataMySql(CDate(F2 & "/" & M2 & "/" & A2), "D")
        insString = Principale.DataMySql(CDate(F2 & "/" & M2 & "/" & A2), "D")
        ' NumRighe only tells whether the order already has goods rows, and it matters only when
        ' the first grid row is written.
        comando = "SELECT Count(*) FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd
        objCommand = New MySqlCommand(comando, objConnection)
        objReader = objCommand.ExecuteReader()

        objReader.Read()
        NumRighe = objReader(0)

        objReader.Close()
        ' The caller goes through the grid row by row: at the first row the goods already recorded
        ' for this order are deleted, and each grid row ii is then written back when CheckBox4 is
        ' checked.
        If NumRighe > 0 And ii = 0 Then
            If CheckBox4.Checked = True Then


                ' The old rows are removed first so the rows written from ii = 0 onward replace
                ' them instead of adding to them.
                comando = "DELETE FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd
                Dim objCommand3 As New MySqlCommand(comando, objConnection)
                Dim objReader2 As MySqlDataAdapter = objCommand3.ExecuteScalar()

                ' A code that is empty or only spaces stores IDMerce 0. Any other code is looked
                ' up in Merce, where an unknown code also gives 0.
                If DataGridView1.Item(2, ii).Value.ToString.TrimEnd(" ") = "" Then
                    comando = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & sqlString & "','" & consegnaString & "','" & insString & "',0,@Qta,'NO',@Descrizione," & IDCarico & ")"
                Else
                    comando = ("INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & sqlString & "','" & consegnaString & "','" & insString & "'," & RicavaIDMerce(DataGridView1.Item(2, ii).Value) & ",@Qta,'NO',@Descrizione," & IDCarico & ")")
                End If


                Dim objCommand2 As New MySqlCommand(comando, objConnection)
                ' Quantity and description are sent as parameters, while the order ID, the dates,
                ' the product ID and IDCarico are concatenated into the text.
                objCommand2.Parameters.AddWithValue("@Qta", DataGridView1.Item(1, ii).Value)
                objCommand2.Parameters.AddWithValue("@Descrizione", DataGridView1.Item(3, ii).Value.ToString)
                Dim objReader3 As MySqlDataAdapter = objCommand2.ExecuteScalar()
            Else

                ' With CheckBox4 unchecked, the order's goods are only cleared here, and later
                ' rows (ii above 0) write nothing either.
                comando = "DELETE FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd
                Dim objCommand3 As New MySqlCommand(comando, objConnection)
                Dim objReader2 As MySqlDataAdapter = objCommand3.ExecuteScalar()
            End If
        Else
            ' This branch runs for every row after the first, and for the first row when the order
            ' has no goods yet, so nothing is deleted here.
            If CheckBox4.Checked = True Then
                If DataGridView1.Item(2, ii).Value.ToString.TrimEnd(" ") = "" Then
                    comando = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & sqlString & "','" & consegnaString & "','" & insString & "',0,@Qta,'NO',@Descrizione," & IDCarico & ")"
                Else
                    comando = ("INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & sqlString & "','" & consegnaString & "','" & insString & "'," & RicavaIDMerce(DataGridView1.Item(2, ii).Value) & ",@Qta,'NO',@Descrizione," & IDCarico & ")")
                End If

                Dim objCommand2 As New MySqlCommand(comando, objConnection)
                objCommand2.Parameters.AddWithValue("@Qta", DataGridView1.Item(1, ii).Value)
                objCommand2.Parameters.AddWithValue("@Descrizione", DataGridView1.Item(3, ii).Value.ToString)
                Dim objReader3 As MySqlDataAdapter = objCommand2.ExecuteScalar()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the Merce ID whose CODINT equals CodInt, or 0 when none matches. The count query
    ''' runs first so the ID is never read from an empty result. When several rows match, the first
    ''' row the server returns wins.
    ''' </summary>
    Public Function RicavaIDMerce(ByVal CodInt As String) As Integer
        Dim numerofatture As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim NumRighe As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        numerofatture = "SELECT count(*) FROM Merce Where CODINT=@CodInt"
        objCommand = New MySqlCommand(numerofatture, objConnection)
        objCommand.Parameters.AddWithValue("@CodInt", CodInt)
        objReader = objCommand.ExecuteReader()

        objReader.Read()
        NumRighe = objReader(0)

        objReader.Close()
        If NumRighe > 0 Then

            numerofatture = "SELECT ID FROM Merce Where CODINT=@CodInt"

            Dim objCommand2 As New MySqlCommand(numerofatture, objConnection)
            objCommand2.Parameters.AddWithValue("@CodInt", CodInt)


            Dim objReader2 As MySqlDataReader

            objReader2 = objCommand2.ExecuteReader()

            objReader2.Read()
            Dim iFatture As Integer = objReader2(0)
            objReader2.Close()

            Return iFatture

        Else
            Return 0
        End If

    End Function


    ''' <summary>
    ''' Accepts only digits, backspace (code 8) and comma (code 44), the decimal separator these
    ''' boxes use. Any other key is swallowed by setting Handled.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' This clears the clicked box when it still shows 0,00.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Same clearing as TextBox15, so typing starts from an empty box.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same clearing as TextBox15.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Typing is blocked so the year can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Choosing a real year rather than the placeholder refills the months for that year. It also
    ''' empties and disables the number combo until a month is chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have orders in the year of ComboBox1. The
    ''' count query sizes the read loop, so exactly NumLook rows are read. With no months the combo
    ''' shows a message and is disabled. The connection is closed at the end, unlike in
    ''' controllaMerceOrdinata.
    ''' </summary>
    Private Sub riempimesi()

        On Error GoTo Errore
        Dim objCommand As New MySqlCommand
        Dim objReader As MySqlDataReader

        Dim strSql As String
        Dim i As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        strSql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=@Anno) as T1"
        Dim objCommand2 As New MySqlCommand(strSql, objConnection)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)


        Dim objReader2 As MySqlDataReader

        objReader2 = objCommand2.ExecuteReader()

        objReader2.Read()
        Dim NumLook As Integer = objReader2(0)
        objReader2.Close()

        ComboBox9.Items.Clear()
        If NumLook <> 0 Then

            strSql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=@Anno) as T1"

            Dim objCommand1 As New MySqlCommand(strSql, objConnection)
            objCommand1.Parameters.AddWithValue("@Anno", ComboBox1.Text)


            Dim objReader1 As MySqlDataReader

            objReader1 = objCommand1.ExecuteReader()

            For i = 0 To NumLook - 1
                objReader1.Read()
                ComboBox9.Items.Add(objReader1(0))
            Next
            objReader1.Close()

            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna ordinazione"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Errore:
        ' A failure shows a message and appends one line to Error.log in the program folder,
        ' holding day/month/year, hour:minute, the error number and its description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error " & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as riempimesi, listing in ComboBox7 the order numbers of the chosen
    ''' year and month.
    ''' </summary>
    Private Sub riempinumeri()

        On Error GoTo Errore
        Dim objCommand As New MySqlCommand
        Dim objReader As MySqlDataReader

        Dim strSql As String
        Dim i As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        strSql = "SELECT count(*) FROM Ordinazioni WHERE Anno=@Anno AND Mese=@Mese"
        Dim objCommand2 As New MySqlCommand(strSql, objConnection)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand2.Parameters.AddWithValue("@Mese", ComboBox9.Text)


        Dim objReader2 As MySqlDataReader

        objReader2 = objCommand2.ExecuteReader()

        objReader2.Read()
        Dim NumLook As Integer = objReader2(0)
        objReader2.Close()

        ComboBox7.Items.Clear()
        If NumLook <> 0 Then

            strSql = "SELECT Numero FROM Ordinazioni WHERE Anno=@Anno AND Mese=@Mese"

            Dim objCommand1 As New MySqlCommand(strSql, objConnection)
            objCommand1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objCommand1.Parameters.AddWithValue("@Mese", ComboBox9.Text)


            Dim objReader1 As MySqlDataReader

            objReader1 = objCommand1.ExecuteReader()

            For i = 0 To NumLook - 1
                objReader1.Read()
                ComboBox7.Items.Add(objReader1(0))
            Next
            objReader1.Close()


            ' Setting SelectedIndex to 0 raises ComboBox7_SelectedIndexChanged, so the month's
            ' first order loads at once. Otherwise only the placeholder text is shown.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"

            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna ordinazione"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error " & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

    End Sub

    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' When numbers were already available, a new month first clears the loaded order. The
        ' numbers are then refilled, and riempinumeri loads the first of them.
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If

        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()

        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub


    ''' <summary>
    ''' Picking an order number loads its data, enables ComboBox8 and then calls
    ''' controlloradiobutton.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True

        controlloradiobutton()

    End Sub

    Private Sub caricadatifattura()
        riempifattura()
        ' NumeroRighe keeps the grid's row count once riempifattura has filled it.
        NumeroRighe = DataGridView1.RowCount
        ' NumPagine is the page count at 20 rows per page. 40 rows give Int(1 + 2 - 0.01) = 2, 41
        ' rows give Int(3.04) = 3, and an empty grid gives 0. The 0.01 keeps an exact multiple of
        ' 20 from counting an extra page.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the values iva1 to iva4 stored for order IDF in the first four rows of DataGridView2,
    ''' each with a % sign, and passes them to riempiiva.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objReader1 As MySqlDataReader = Nothing
        Try
            Dim comando As String

            Dim objCommand1 As MySqlCommand


            comando = "SELECT iva1,iva2,iva3,iva4 FROM IvaOrdinazioni WHERE IDfattura=" & IDF & ""
            objCommand1 = New MySqlCommand(comando, objConnection)

            objReader1 = objCommand1.ExecuteReader()
            objReader1.Read()
            DataGridView2.Rows(0).Cells(1).Value = objReader1(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objReader1(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objReader1(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objReader1(3) & "%"
            riempiiva(objReader1(0), objReader1(1), objReader1(2), objReader1(3))
            objReader1.Close()
        Catch ex As Exception
            If objReader1 IsNot Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub


End Class
