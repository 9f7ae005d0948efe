' Drives an order review form: year, month and order-number combo boxes cascade, each filled from
' the Ordinazioni table and each resetting the one after it, and choosing a number loads the
' order. controllaMerceOrdinata writes grid rows into MerceOrdinata for an order. Its dates come
' from the day, month and year controls, with NumericUpDown1 days added. Every method shares
' objConnection and opens it when it is closed; riempimesi and riempinumeri leave it closed when
' they finish. Three amount boxes accept only digits, backspace and comma.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes grid row ii as a MerceOrdinata record of order IDOrd. It deletes or inserts depending
    ''' on whether the order already has goods, whether ii is the first row, and CheckBox4. Every
    ''' inserted row gets the same three dates and the same IDCOrdinazione, and is marked as not
    ''' delivered.
    ''' </summary>
    Private Sub controllaMerceOrdinata(ByVal IDOrd As Integer, ByVal ii As Integer)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim DATAOrd, AddGiorni As Date
        Dim GiornoO, GiornoA As Integer
        Dim MeseO, MeseA As Integer
        Dim AnnoO, AnnoA As Integer
        Dim DatA, DatO, DataAp As String


        ' conta_mese is the highest ContenutoOrdinazione ID for this order and is written as
        ' IDCOrdinazione. The max is read straight into an Integer, so the order needs at least
        ' one ContenutoOrdinazione row.
        Dim SQLC As String = "SELECT max(ID) FROM ContenutoOrdinazione WHERE fattura=" & IDOrd
        Dim cmdC As New OleDbCommand(SQLC, objConnection)
        Dim readerC As OleDbDataReader = cmdC.ExecuteReader()
        readerC.Read()
        Dim conta_mese As Integer = readerC(0)
        readerC.Close()


        ' The order date is built from TextBox1 (day), ComboBox9 (month) and ComboBox1 (year), and
        ' CDate parses the text with the current culture.
        DATAOrd = CDate(TextBox1.Text & "/" & ComboBox9.Text & "/" & ComboBox1.Text)

        GiornoO = DATAOrd.Day
        MeseO = DATAOrd.Month
        AnnoO = DATAOrd.Year

        ' Re-formatting as day/month/year without leading zeros gives the text that goes into the
        ' SQL literal.
        DatA = GiornoO & "/" & MeseO & "/" & AnnoO

        ' The delivery date is the order date plus NumericUpDown1 days. For example, day 30 of
        ' month 1 plus 5 days rolls over to day 4 of month 2.
        AddGiorni = DATAOrd.AddDays(NumericUpDown1.Value)

        GiornoA = AddGiorni.Day
        MeseA = AddGiorni.Month
        AnnoA = AddGiorni.Year
        DatO = GiornoA & "/" & MeseA & "/" & AnnoA
        ' DataConsegna and DataPrevista both receive this same shifted date.
        DataAp = GiornoA & "/" & MeseA & "/" & AnnoA


        ' countmerce is the number of goods rows already stored for the order. It decides whether
        ' the first grid row starts with a delete.
        Dim SQL1 As String = "SELECT Count(*) FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd
        Dim cmd As New OleDbCommand(SQL1, objConnection)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        reader.Read()
        Dim countmerce As Integer = reader(0)
        reader.Close()


        ' The caller goes through the grid row by row: at the first row the goods already recorded
        ' for this order are deleted, and each grid row ii is then inserted when CheckBox4 is
        ' checked.
        If countmerce > 0 And ii = 0 Then

            ' With CheckBox4 checked on the first row, the old goods are removed first, so
            ' re-saving replaces them instead of duplicating them.
            If CheckBox4.Checked = True Then

                Dim SQLdelete1 As String
                SQLdelete1 = "DELETE FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd

                ' creo un nuovo comando OleDbCommand per la connessione al database OLEDB
                Dim comman1 As New OleDb.OleDbCommand(SQLdelete1, objConnection)
                ' creo un nuovo DataAdapter OLEDB
                Dim da1 As OleDbDataAdapter
                da1 = comman1.ExecuteScalar()

                ' A goods code in column 2 that is empty or only spaces is stored as IDMerce 0
                ' with just the description. Otherwise RicavaIDMerce turns the code into an ID.
                If DataGridView1(2, ii).Value.ToString.TrimEnd(" "c) = "" Then
                    Dim SQLI As String
                    ' OleDb binds "?" markers by position, not by name. Qta (column 1) must
                    ' therefore be added before Descrizione (column 3), in the order the markers
                    ' appear.
                    SQLI = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & DatA & "','" & DatO & "','" & DataAp & "',0,?,'NO',?," & conta_mese & ")"
                    ' creo un nuovo comando OleDbCommand per la connessione al database OLEDB
                    Dim comm As New OleDb.OleDbCommand(SQLI, objConnection)
                    comm.Parameters.AddWithValue("@Qta", DataGridView1(1, ii).Value)
                    comm.Parameters.AddWithValue("@Descrizione", DataGridView1(3, ii).Value.ToString)
                    ' creo un nuovo DataAdapter OLEDB
                    Dim da As OleDbDataAdapter
                    da = comm.ExecuteScalar()
                Else
                    Dim SQLI As String
                    ' The ID from RicavaIDMerce is placed directly into the SQL text, while
                    ' quantity and description go in as parameters.
                    SQLI = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & DatA & "','" & DatO & "','" & DataAp & "'," & RicavaIDMerce(DataGridView1(2, ii).Value) & ",?,'NO',?," & conta_mese & ")"
                    ' creo un nuovo comando OleDbCommand per la connessione al database OLEDB
                    Dim comm As New OleDb.OleDbCommand(SQLI, objConnection)
                    comm.Parameters.AddWithValue("@Qta", DataGridView1(1, ii).Value)
                    comm.Parameters.AddWithValue("@Descrizione", DataGridView1(3, ii).Value.ToString)
                    ' creo un nuovo DataAdapter OLEDB
                    Dim da As OleDbDataAdapter
                    da = comm.ExecuteScalar()
                End If

            Else

                ' With CheckBox4 unchecked, the stored goods are deleted on the first row and
                ' nothing is inserted. Later rows reach the outer Else, which also inserts nothing
                ' while the box is unchecked.
                Dim SQLdelete1 As String
                SQLdelete1 = "DELETE FROM MerceOrdinata WHERE IDOrdinazione=" & IDOrd

                ' creo un nuovo comando OleDbCommand per la connessione al database OLEDB
                Dim comman1 As New OleDb.OleDbCommand(SQLdelete1, objConnection)
                ' creo un nuovo DataAdapter OLEDB
                Dim da1 As OleDbDataAdapter
                da1 = comman1.ExecuteScalar()

            End If


        Else

            ' Reached for rows after the first, or when the order had no goods yet. Rows are only
            ' appended here, with no delete.
            If CheckBox4.Checked = True Then

                If DataGridView1(2, ii).Value.ToString.TrimEnd(" "c) = "" Then
                    Dim SQLI As String
                    SQLI = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & DatA & "','" & DatO & "','" & DataAp & "',0,?,'NO',?," & conta_mese & ")"
                    ' creo un nuovo comando OleDbCommand per la connessione al database OLEDB
                    Dim comm As New OleDb.OleDbCommand(SQLI, objConnection)
                    comm.Parameters.AddWithValue("@Qta", DataGridView1(1, ii).Value)
                    comm.Parameters.AddWithValue("@Descrizione", DataGridView1(3, ii).Value.ToString)
                    ' creo un nuovo DataAdapter OLEDB
                    Dim da As OleDbDataAdapter
                    da = comm.ExecuteScalar()
                Else
                    Dim SQLI As String
                    SQLI = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & IDOrd & ",'" & DatA & "','" & DatO & "','" & DataAp & "'," & RicavaIDMerce(DataGridView1(2, ii).Value) & ",?,'NO',?," & conta_mese & ")"
                    ' creo un nuovo comando OleDbCommand per la connessione al database OLEDB
                    Dim comm As New OleDb.OleDbCommand(SQLI, objConnection)
                    comm.Parameters.AddWithValue("@Qta", DataGridView1(1, ii).Value)
                    comm.Parameters.AddWithValue("@Descrizione", DataGridView1(3, ii).Value.ToString)
                    ' creo un nuovo DataAdapter OLEDB
                    Dim da As OleDbDataAdapter
                    da = comm.ExecuteScalar()
                End If

            End If

        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Setting Handled drops the key. IsNumeric lets digits through, and codes 8 and 44 keep
        ' backspace and the comma used as decimal separator.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' This clears the box when it holds exactly 0,00.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Swallowing every keystroke means the year can only change by choosing an item from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Choosing a real year refills the months and disables the number combo, and cancellafattura
    ''' clears whatever order was shown. The comparison with "Selezionare" skips the placeholder
    ''' text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub


    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have orders in the chosen year. It counts them
    ''' first and then reads exactly that many rows, so the two queries must match. Any failing
    ''' statement jumps to catturaErrore.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo catturaErrore
        Dim myCommand As New OleDb.OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCommand.Connection = objConnection

        'verifico che vi siano mesi da inserire
        Dim SQL1 As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=" & ComboBox1.Text & ")"
        Dim cmd As New OleDbCommand(SQL1, objConnection)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        reader.Read()
        Dim aa As Integer = reader(0)
        reader.Close()

        ComboBox9.Items.Clear()

        If aa <> 0 Then
            Dim SQL5 As String
            SQL5 = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=" & ComboBox1.Text & ")"
            Dim cmd1 As New OleDbCommand(SQL5, objConnection)
            ' CloseConnection makes reader1.Close also close objConnection. The state check
            ' further down then only closes it in the path where no months were read.
            Dim reader1 As OleDbDataReader = cmd1.ExecuteReader(CommandBehavior.CloseConnection)
            For i = 0 To (aa - 1) Step 1
                reader1.Read()
                ComboBox9.Items.Add(reader1(0))
            Next
            reader1.Close()
            ' "Selezionare" is the placeholder that ComboBox9_SelectedIndexChanged ignores, so no
            ' numbers load until a real month is picked.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna ordinazione"
            ComboBox9.Enabled = False
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A successful run also falls through to this label. It only reports when Err.Number is non-zero:
' a message box plus one line appended to Error.log in the application folder.
catturaErrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & ": " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoOb As String
            percorsoOb = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorsoOb, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as riempimesi, for the order numbers of the chosen year and month, which fill
    ''' ComboBox7.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo catturaErrore
        Dim myCommand As New OleDb.OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCommand.Connection = objConnection


        'verifico che vi siao numeri da inserire
        Dim SQL1 As String = "SELECT count(*) FROM Ordinazioni WHERE Anno=" & ComboBox1.Text & " AND Mese=" & ComboBox9.Text & ""
        Dim cmd As New OleDbCommand(SQL1, objConnection)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        reader.Read()
        Dim aa As Integer = reader(0)
        reader.Close()

        ComboBox7.Items.Clear()

        If aa <> 0 Then
            Dim SQL5 As String
            SQL5 = "SELECT Numero FROM Ordinazioni WHERE Anno=" & ComboBox1.Text & " AND Mese=" & ComboBox9.Text & ""
            Dim cmd1 As New OleDbCommand(SQL5, objConnection)
            Dim reader1 As OleDbDataReader = cmd1.ExecuteReader(CommandBehavior.CloseConnection)
            For i = 0 To (aa - 1) Step 1
                reader1.Read()
                ComboBox7.Items.Add(reader1(0))
            Next
            reader1.Close()

            ' With the month combo enabled, the first number is selected automatically. That fires
            ' ComboBox7_SelectedIndexChanged and loads that order at once.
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

catturaErrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & ": " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorsoOb As String
            percorsoOb = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorsoOb, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The shown order is cleared whenever the number combo is active. A real month then clears it
    ''' again and refills the numbers, so cancellafattura can run twice.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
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
    ''' Selecting a number loads the order, unlocks ComboBox8 and then syncs the radio buttons.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows, and subtracting 0.01 keeps exact multiples from adding a page. For
        ' 40 rows, Int(1 + 1.99) = 2; for 41 rows, Int(1 + 2.04) = 3; for 0 rows, Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the four VAT rates stored for invoice IDF in rows 0 to 3 of DataGridView2, each with a
    ''' "%" suffix, and passes them to riempiiva. Any exception switches to the default rates FIVA1
    ''' to FIVA4.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim SQL2 = "SELECT iva1,iva2,iva3,iva4 FROM IvaOrdinazioni WHERE IDfattura=" & IDF & ""
            Dim cmd2 As New OleDbCommand(SQL2, objConnection)
            Dim reader2 As OleDbDataReader = cmd2.ExecuteReader()

            ' When no rate row exists, the reader is closed here. The next read from it then
            ' throws, and the Catch block applies the defaults.
            If Not reader2.Read() Then reader2.Close()

            DataGridView2.Rows(0).Cells(1).Value = reader2(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = reader2(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = reader2(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = reader2(3) & "%"

            riempiiva(reader2(0), reader2(1), reader2(2), reader2(3))

            reader2.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"

            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub

End Class
