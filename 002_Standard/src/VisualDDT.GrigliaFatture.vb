' Lists delivery-note records from the DDT table in a grid, lets the user pick one, and copies the
' chosen note's customer fields and item rows into the InsFattura form. riempiGRIGLIAfatture fills
' DataGridView4, filtered by numbering and optionally by year, and adds a customer name per row
' from ClienteDDT. Picking a row, or opening the form with a preselected ID in
' Principale.TextBoxDaCPR, writes year, number and one more field into ComboBox1, ComboBox7 and
' ComboBox9 and calls caricadatifattura. The database methods share objConnection: each opens it
' only if it is closed and closes it at the end, so callers cannot expect it to stay open. In
' procedures with On Error, an error shows a message box and appends a line to Error.log in the
' startup folder.
Imports System.Data.OleDb

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid of DDT rows: cells 0 to 3 take DDT columns 4, 3, 2 and 1 in that order, and cell 4
    ''' takes a customer name built from ClienteDDT.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Finds the DDT ID whose Numero is ComboBox7 and whose Anno is ComboBox1, then copies the
    ''' first linked ClienteDDT row into the customer text boxes; if no ClienteDDT row exists, the
    ''' boxes keep their current text.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo Err_

        'CARICAMENTO CAMPI CLIENTE
        Dim cmdselezione2 As New System.Data.OleDb.OleDbCommand
        Dim cmdseleziona As System.Data.OleDb.OleDbCommand
        Dim dtrreader As System.Data.OleDb.OleDbDataReader
        Dim dtrreader2 As System.Data.OleDb.OleDbDataReader
        Dim cmdseleziona2 As System.Data.OleDb.OleDbCommand

        'CARICAMENTO CAMPI CLIENTE
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmdselezione2.Connection = objConnection

        Dim strselezione As String = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        Dim cmdseleziona4 As New System.Data.OleDb.OleDbCommand(strselezione, objConnection)
        ' OleDb binds parameters by position, not by name, so these must be added in the same
        ' order as the ? marks: Numero first, then Anno.
        cmdseleziona4.Parameters.AddWithValue("?", ComboBox7.Text)
        cmdseleziona4.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim dtrreader3 As System.Data.OleDb.OleDbDataReader = cmdseleziona4.ExecuteReader
        ' If no DDT matches, Read returns False and reading column 0 raises an error, so control
        ' jumps to Err_ and skips the close below.
        dtrreader3.Read()
        Dim id As Integer = dtrreader3(0)
        dtrreader3.Close()

        ' The count is read first so the detail reader below is only opened when at least one
        ' ClienteDDT row is linked to this ID.
        Dim strselezione2 As String = "SELECT count(*) FROM ClienteDDT WHERE Fattura=" & id & ""
        cmdseleziona = New System.Data.OleDb.OleDbCommand(strselezione2, objConnection)
        dtrreader = cmdseleziona.ExecuteReader
        dtrreader.Read()
        Dim num As Integer = dtrreader(0)
        dtrreader.Close()

        If num > 0 Then

            Dim strselezione3 As String = "SELECT * FROM ClienteDDT WHERE Fattura=" & id & ""
            cmdseleziona2 = New System.Data.OleDb.OleDbCommand(strselezione3, objConnection)
            dtrreader2 = cmdseleziona2.ExecuteReader
            dtrreader2.Read()
            ' Column mapping is fixed by position: 4 to 7 go to TextBox3, 4, 5 and 7, column 10 to
            ' TextBox18, and 8 and 9 to TextBox8 and TextBox9.
            TextBox3.Text = dtrreader2(4).ToString
            TextBox4.Text = dtrreader2(5).ToString
            TextBox5.Text = dtrreader2(6).ToString
            TextBox7.Text = dtrreader2(7).ToString
            TextBox18.Text = dtrreader2(10).ToString
            TextBox8.Text = dtrreader2(8).ToString
            TextBox9.Text = dtrreader2(9).ToString
            dtrreader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
Err_:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Minutes are not zero-padded, so five past nine is logged as 9:5.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()

        ' Button6 is enabled only when the item grid has rows and ComboBox4 has text; VB's And
        ' evaluates both sides.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick


    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView4: counts matching DDT rows, adds that many blank rows at once, then
    ''' fills them by index from a reader sorted newest first.
    ''' </summary>
    Public Sub riempiGRIGLIAfatture()
        On Error GoTo Err_

        Dim dtrreader As System.Data.OleDb.OleDbDataReader
        Dim cmdseleziona As System.Data.OleDb.OleDbCommand
        Dim strselezione As String
        DataGridView4.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim dtrreader2 As System.Data.OleDb.OleDbDataReader
        Dim cmdseleziona2 As System.Data.OleDb.OleDbCommand

        ' conanno records whether the Anno placeholder is present, so the parameter count added
        ' below matches the number of ? marks in filtronum.
        Dim filtronum As String = " WHERE ANNO=? AND Numerazione =?"
        Dim conanno As Boolean = True
        ' With Option Strict off this is a late-bound string comparison in which Nothing equals
        ' "", so no selection also drops the year filter.
        If ComboBox10.SelectedItem = "" Then
            filtronum = " WHERE Numerazione =?"
            conanno = False
        End If

        Dim recordcount As Integer
        Dim cmdseleziona3 As System.Data.OleDb.OleDbCommand
        Dim dtrreader3 As System.Data.OleDb.OleDbDataReader
        Dim strselezione3 As String
        strselezione3 = "SELECT Count(*) FROM DDT" & filtronum
        cmdseleziona3 = New System.Data.OleDb.OleDbCommand(strselezione3, objConnection)
        If conanno Then cmdseleziona3.Parameters.AddWithValue("?", ComboBox10.SelectedItem)
        cmdseleziona3.Parameters.AddWithValue("?", ComboBox11.Text)
        dtrreader3 = cmdseleziona3.ExecuteReader
        dtrreader3.Read()
        recordcount = dtrreader3(0)
        dtrreader3.Close()
        ' With no matches the grid stays empty after the Clear above.
        If recordcount = 0 Then

        Else
            ' Rows.Add with a count creates that many empty rows, which the loop then fills by
            ' index; for 3 matches it fills rows 0, 1 and 2.
            DataGridView4.Rows.Add(recordcount)
            ' Same filter and parameters as the count query, so the reader should return
            ' recordcount rows, newest year and highest number first.
            strselezione = "SELECT * FROM DDT " & filtronum & " ORDER BY Anno DESC,Numero DESC"
            cmdseleziona = New System.Data.OleDb.OleDbCommand(strselezione, objConnection)
            If conanno Then cmdseleziona.Parameters.AddWithValue("?", ComboBox10.SelectedItem)
            cmdseleziona.Parameters.AddWithValue("?", ComboBox11.Text)
            dtrreader = cmdseleziona.ExecuteReader

            ' The loop runs on the earlier count rather than on Read's result, so each Read is
            ' expected to land on a row.
            For i As Integer = 0 To recordcount - 1

                dtrreader.Read()

                DataGridView4.Rows(i).Cells(0).Value = dtrreader(4).ToString
                DataGridView4.Rows(i).Cells(1).Value = dtrreader(3).ToString
                DataGridView4.Rows(i).Cells(2).Value = dtrreader(2).ToString
                DataGridView4.Rows(i).Cells(3).Value = dtrreader(1).ToString

                ' DDT column 0 is matched against ClienteDDT.Fattura, the same link
                ' riempicampicliente uses with the DDT ID.
                Dim strselezione2 As String = "SELECT count(*) FROM ClienteDDT WHERE Fattura = " & dtrreader(0) & ""
                Dim cmdseleziona5 As New System.Data.OleDb.OleDbCommand(strselezione2, objConnection)
                Dim dtrreader5 As System.Data.OleDb.OleDbDataReader = cmdseleziona5.ExecuteReader
                dtrreader5.Read()
                Dim giri As Integer = dtrreader5(0)
                dtrreader5.Close()
                If giri > 0 Then
                    strselezione2 = "SELECT * FROM ClienteDDT WHERE Fattura = " & dtrreader(0) & ""
                    cmdseleziona2 = New System.Data.OleDb.OleDbCommand(strselezione2, objConnection)
                    dtrreader2 = cmdseleziona2.ExecuteReader
                    dtrreader2.Read()
                    ' Shows column 1 when column 12 is "R" or both columns 2 and 3 are empty;
                    ' otherwise joins columns 2 and 3 with a space, so "A" and "B" give "A B".
                    ' Rows with no ClienteDDT match leave cell 4 empty.
                    If dtrreader2(12).ToString = "R" Or (dtrreader2(2).ToString = "" And dtrreader2(3).ToString = "") Then
                        DataGridView4.Rows(i).Cells(4).Value = dtrreader2(1).ToString
                    Else
                        DataGridView4.Rows(i).Cells(4).Value = dtrreader2(2).ToString & " " & dtrreader2(3).ToString
                    End If
                    dtrreader2.Close()
                End If

            Next

            dtrreader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If

        Exit Sub
Err_:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub


    ''' <summary>
    ''' A left click with at least one row loads the current row; other buttons do nothing.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick

        On Error GoTo Err_

        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ' Cell 0 goes to the year box, cell 1 to ComboBox9 and cell 3 to the number box;
            ' setting ComboBox7.Text also raises ComboBox7_TextChanged, which calls
            ' caricadatifattura.
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value

            caricadatifattura()


            ' Button2 starts the copy to InsFattura, so it appears only once a note has been
            ' loaded.
            Button2.Visible = True
        Else
        End If

        Exit Sub
Err_:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If


    End Sub

    Private Sub DataGridView4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseDown

    End Sub


    ''' <summary>
    ''' Any change to the number text reloads the note, including changes made by code.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Copies the loaded note into InsFattura.
        DaDDTaFattura()
    End Sub

    ''' <summary>
    ''' Copies the selected note into the shared InsFattura form, whose DataGridView2 holds four rows,
    ''' one per FIVA bucket, and DataGridView3 one totals row.
    ''' </summary>
    Private Sub DaDDTaFattura()
        ' The parent is set before Show so the form opens inside Principale.
        InsFattura.MdiParent = Principale
        InsFattura.Show()

        InsFattura.TextBox20.Text = TextBox20.Text
        InsFattura.TextBox19.Text = TextBox19.Text
        InsFattura.TextBox21.Text = TextBox21.Text
        InsFattura.TextBox3.Text = TextBox3.Text
        InsFattura.TextBox4.Text = TextBox4.Text
        InsFattura.TextBox5.Text = TextBox5.Text
        InsFattura.TextBox7.Text = TextBox7.Text
        InsFattura.TextBox18.Text = TextBox18.Text
        InsFattura.TextBox8.Text = TextBox8.Text
        InsFattura.TextBox9.Text = TextBox9.Text
        InsFattura.TextBox22.Text = TextBox22.Text

        ' Rows.Add throws for a count of zero, hence the guard; with no item rows the loop below
        ' is skipped as well.
        Dim righeaggiunte As Integer = DataGridView1.RowCount
        If righeaggiunte > 0 Then InsFattura.DataGridView1.Rows.Add(righeaggiunte)


        For i As Integer = 0 To righeaggiunte - 1
            ' Cells 0 to 8 are copied by index, so both grids must share the same column order.
            For j As Integer = 0 To 8
                InsFattura.DataGridView1.Rows(i).Cells(j).Value = DataGridView1.Rows(i).Cells(j).Value
            Next
            'bisogna prendere il dato dal nome della fiva e non solo il "valore" perchè se no non possiamo riciclare archivio codicirapidi
            InsFattura.DataGridView1.Rows(i).Cells(9).Value = DataGridView1.Rows(i).Cells(4).Value()


            Dim regddt As Integer = 0
            Dim iFiva As Integer

            ' The bucket depends only on InsFattura.ComboBox3.Text, so every item row goes to the
            ' same DataGridView2 row; text matching none of FIVA1 to FIVA4 leaves regddt at 0.
            Select Case (InsFattura.ComboBox3.Text)
                Case FIVA1
                    regddt = 0
                    iFiva = FIVA1
                Case FIVA2
                    regddt = 1
                    iFiva = FIVA2
                Case FIVA3
                    regddt = 2
                    iFiva = FIVA3
                Case FIVA4
                    regddt = 3
                    iFiva = FIVA4
            End Select

            InsFattura.DataGridView2.Rows(regddt).Cells(0).Value = (InsFattura.DataGridView2.Rows(regddt).Cells(0).Value + InsFattura.DataGridView1.Rows(i).Cells(5).Value) * 1
            ' Running totals per bucket: cell 0 adds item column 5, cell 2 adds column 7 and cell
            ' 3 adds column 8; if cell 2 holds 15 and the item's column 7 is 5, it becomes 20.
            InsFattura.DataGridView2.Rows(regddt).Cells(2).Value = InsFattura.DataGridView2.Rows(regddt).Cells(2).Value + (InsFattura.DataGridView1.Rows(i).Cells(7).Value * 1)
            InsFattura.DataGridView2.Rows(regddt).Cells(3).Value = (InsFattura.DataGridView2.Rows(regddt).Cells(3).Value + InsFattura.DataGridView1.Rows(i).Cells(8).Value) * 1

            ' DataGridView3's single row holds the totals of columns 7 and 8 over all items,
            ' whatever their bucket.
            InsFattura.DataGridView3.Rows(0).Cells(0).Value = InsFattura.DataGridView3.Rows(0).Cells(0).Value + (InsFattura.DataGridView1.Rows(i).Cells(7).Value * 1)
            InsFattura.DataGridView3.Rows(0).Cells(1).Value = InsFattura.DataGridView3.Rows(0).Cells(1).Value + (InsFattura.DataGridView1.Rows(i).Cells(8).Value * 1)

        Next

        MsgBox("Dati trasportati da DDT a FATTURA." & Chr(13) & "Modificare manualmente, se necessario, le singole righe" & Chr(13) & "ed inserire i dati relativi alla fatturazione.", MsgBoxStyle.Information)
    End Sub

    Private Sub Label36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label36.Click

    End Sub



    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' riempiGRIGLIAfatture clears the grid itself, so this clear only repeats it.
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub

    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        ' The year and ComboBox9 go back to their placeholder text, and clearing ComboBox7 fires
        ' its TextChanged handler.
        ComboBox1.Text = "Selezionare"
        ComboBox9.Text = "Selezionare"
        ComboBox7.Text = ""
        cancellafattura()
        ' filtroanno runs before the refill, so the year list is rebuilt for the new numbering
        ' before the grid is queried.
        filtroanno()
        riempiGRIGLIAfatture()

    End Sub

    Private Sub VisualDDT_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' "0" means no DDT was preselected; any other value is read as a DDT ID.
        If Principale.TextBoxDaCPR.Text = "0" Then

        Else
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim dtrreader As System.Data.OleDb.OleDbDataReader
            Dim cmdseleziona As System.Data.OleDb.OleDbCommand

            'CARICAMENTO FIVA ED IMPORTO
            Dim strselezione As String
            strselezione = "SELECT * FROM DDT WHERE ID=?"
            cmdseleziona = New System.Data.OleDb.OleDbCommand(strselezione, objConnection)
            cmdseleziona.Parameters.AddWithValue("?", Principale.TextBoxDaCPR.Text)
            dtrreader = cmdseleziona.ExecuteReader
            dtrreader.Read()

            ' Same field-to-box mapping as a grid click: DDT column 4 to ComboBox1, 3 to ComboBox9
            ' and 1 to ComboBox7.
            ComboBox1.Text = dtrreader(4).ToString
            ComboBox9.Text = dtrreader(3).ToString
            ComboBox7.Text = dtrreader(1).ToString

            dtrreader.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            caricadatifattura()

            ' Resetting to "0" marks the preselected ID as handled, so it is not loaded again.
            Principale.TextBoxDaCPR.Text = "0"

        End If

    End Sub


End Class
