' Keeps a check list of products in the VerificaInventarioControllo table and mirrors it in
' DataGridView2, so each grid row carries its table ID in cell 0. CaricaProdottoControllo takes
' the code in TextBox4 and the quantity in NumericUpDown1. If the code is already in the grid, it
' adds the quantity to that row. If not, it copies the product from Table20 when the code exists
' there, or else inserts a mostly empty row, and then appends the stored row to the grid. A right
' click on the grid deletes the current row from both the table and the grid. The methods share
' the form-level objConnection, opening it only when it is closed, and call ConfrontaElenchi after
' the list changes.
Partial Public Class VerificaInventario : Inherits System.Windows.Forms.Form


#Region "Gestione Inventario"

    Private Sub CaricaProdottoControllo()
        ' Every insert below stores TextBoxIDControllo as IDElenco, so with no list chosen the
        ' method warns and stops before touching the database.
        If TextBoxIDControllo.Text = "" Then
            MsgBox("Nessun Elenco di Controllo Selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim Strsql As String = ""


        Dim objCommand As OleDb.OleDbCommand
        Dim myData As OleDb.OleDbDataReader
        Dim sValue

        Strsql = ""

        ' objConnection belongs to the form, so it is opened only when closed, and a connection
        ' that is already open is reused as it is.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim counter As Integer
        ' The grid is searched before the database: cell 2 holds the value of ordinal 2 of the
        ' stored row, which receives CampoA1 in the catalog insert. A code already listed
        ' therefore raises the quantity of the first matching row instead of adding a second row.
        For counter = 0 To DataGridView2.RowCount - 1 Step 1
            If TextBox4.Text = DataGridView2.Item(2, counter).Value Then


                ' Int truncates the cell value before the quantity is added. For example, cell 1
                ' holding 3 with NumericUpDown1 at 2 becomes 5, and that sum is the value the
                ' UPDATE below writes to CampoN1.
                DataGridView2.Item(1, counter).Value = Int(DataGridView2.Item(1, counter).Value) + NumericUpDown1.Value


                ' The row is updated by the ID held in cell 0, so other lists with the same code
                ' keep their own quantity.
                Strsql = "UPDATE VerificaInventarioControllo SET CampoN1=" & DataGridView2.Item(1, counter).Value & " WHERE ID=" & DataGridView2.Item(0, counter).Value


                Dim objCommand7 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
                Dim myData7 As OleDb.OleDbDataAdapter
                ' ExecuteScalar is used here only to run the UPDATE; its result is not read later.
                myData7 = objCommand7.ExecuteScalar


                ' The entry controls are cleared and the quantity goes back to 1, ready for the
                ' next product.
                Beep()
                TextBox4.Text = ""
                TextBox8.Text = ""
                NumericUpDown1.Value = 1

                ConfrontaElenchi()
                ' Returning here skips the Table20 lookup and both insert branches, because the
                ' product was already in the list.
                Exit Sub

            End If
        Next

        ' Single quotes are doubled so the code stays inside the SQL literal. For example, a code
        ' O'X becomes CampoA1='O''X'.
        Dim infostring As String = "CampoA1='" + TextBox4.Text.Replace("'", "''") + "'"

        ' The count decides which insert branch runs. The reader is closed before any other
        ' command runs on the shared connection.
        Strsql = "SELECT count(*) FROM Table20 WHERE " + infostring
        Dim myCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
        Dim myReader As OleDb.OleDbDataReader = myCommand.ExecuteReader
        myReader.Read()
        sValue = myReader.Item(0)

        myReader.Close()

        ' sValue has no declared type, so this test is made late-bound on whatever value the count
        ' query returned.
        If sValue > 0 Then
            Strsql = "SELECT * FROM Table20 WHERE " + infostring


            'Prelevo i valori per il Catalogo
            Dim objCommand2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
            Dim myData2 As OleDb.OleDbDataReader

            myData2 = objCommand2.ExecuteReader
            ' Only the first matching Table20 row is read; any other rows with the same code are
            ' ignored.
            myData2.Read()

            ' The ? placeholders are positional. OleDb binds parameters by their order, not by the
            ' @ names, so the AddWithValue calls below must follow the same order as this column
            ' list.
            Strsql = "INSERT INTO VerificaInventarioControllo (CODICE,CampoA1,CampoA2,"
            Strsql = Strsql + "CampoA3, CampoA4, CampoA5, CampoA6,"
            Strsql = Strsql + "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"

            Strsql = Strsql + "CampoV1,CampoV2,"

            Strsql = Strsql + "Note1,Note2,Note3,Note4,CampoN1,CampoN2,IDElenco) VALUES ("

            Strsql = Strsql + "?,?,?,"
            Strsql = Strsql + "?,?,?,?,"

            Strsql = Strsql + "?,?,?,?,?,"

            Strsql = Strsql + "?,?,"

            Strsql = Strsql + "?,?,?,?,?,?,?)"

            Dim objCommand4 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
            ' The reader ordinals are fixed positions in Table20 (1 to 12, 22, 23, 35 to 38 and
            ' 26), so they depend on that table's column order.
            objCommand4.Parameters.AddWithValue("@CODICE", myData2(1).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA1", myData2(2).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA2", myData2(3).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA3", myData2(4).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA4", myData2(5).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA5", myData2(6).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA6", myData2(7).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA7", myData2(8).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA8", myData2(9).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA9", myData2(10).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA10", myData2(11).ToString())
            objCommand4.Parameters.AddWithValue("@CampoA11", myData2(12).ToString())
            objCommand4.Parameters.AddWithValue("@CampoV1", myData2(22).ToString())
            objCommand4.Parameters.AddWithValue("@CampoV2", myData2(23).ToString())
            objCommand4.Parameters.AddWithValue("@Note1", myData2(35).ToString())
            objCommand4.Parameters.AddWithValue("@Note2", myData2(36).ToString())
            objCommand4.Parameters.AddWithValue("@Note3", myData2(37).ToString())
            objCommand4.Parameters.AddWithValue("@Note4", myData2(38).ToString())
            ' The new row's quantity comes from NumericUpDown1, not from Table20; CampoN2 is
            ' passed as the raw reader value, without ToString.
            objCommand4.Parameters.AddWithValue("@CampoN1", NumericUpDown1.Value.ToString())
            objCommand4.Parameters.AddWithValue("@CampoN2", myData2(26))
            objCommand4.Parameters.AddWithValue("@IDElenco", TextBoxIDControllo.Text)
            ' The reader is closed only after every value has been copied into a parameter, and
            ' before the INSERT runs on the same connection.
            myData2.Close()
            Dim myData4 As OleDb.OleDbDataAdapter
            myData4 = objCommand4.ExecuteScalar

            ' The new row's ID is taken as the highest ID in the table. That row is then read
            ' back, so the grid shows the values as they were stored.
            Strsql = "SELECT MAX(ID) FROM VerificaInventarioControllo"
            Dim objCommand3 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
            Dim myData3 As OleDb.OleDbDataReader
            myData3 = objCommand3.ExecuteReader
            myData3.Read()
            Dim indice As Integer = myData3(0)
            myData3.Close()

            Strsql = "SELECT * FROM VerificaInventarioControllo WHERE ID=" & indice
            Dim objCommand5 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
            Dim myData5 As OleDb.OleDbDataReader
            myData5 = objCommand5.ExecuteReader
            myData5.Read()

            ' The cell layout must match the grid columns. Cell 0 keeps the ID that the UPDATE and
            ' DELETE statements use, cell 2 holds the value the scan above compares, and cell 14
            ' joins ordinals 35 to 38 into one text.
            DataGridView2.Rows.Add(1)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = myData5(0)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = myData5(25)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = myData5(2)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = myData5(3)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = myData5(4)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = myData5(22)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = myData5(5)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).Value = myData5(6)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(8).Value = myData5(7)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(9).Value = myData5(8)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(10).Value = myData5(23)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(11).Value = myData5(9)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(12).Value = myData5(10)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(13).Value = myData5(11)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(14).Value = myData5(35) & myData5(36) & myData5(37) & myData5(38)

            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(15).Value = myData5(12)

            myData5.Close()

            Beep()

            TextBox4.Text = ""
            TextBox8.Text = ""
            NumericUpDown1.Value = 1

            ConfrontaElenchi()

        Else


            ' This branch runs when the code is not in Table20. Only CampoA1 (from TextBox4),
            ' CampoA3 (from TextBox8), CampoN1 and IDElenco come from input. The other columns get
            ' the literals '0', '' or 0.
            Strsql = "INSERT INTO VerificaInventarioControllo (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"

            Strsql = Strsql + "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"

            Strsql = Strsql + "CampoV1,CampoV2,"

            Strsql = Strsql + "Note1,Note2,Note3,Note4,CampoN1,CampoN2,IDElenco) VALUES ("


            Strsql = Strsql + "'0',?,'',?,'','','','','','','','',"

            Strsql = Strsql + "'0','0',"

            Strsql = Strsql + "'','','','',?,0,?)"

            ' There are four ? markers, bound in order: CampoA1, CampoA3, CampoN1, IDElenco.
            ' Adding a column means keeping this order in step with the markers.
            Dim objCommand4 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
            objCommand4.Parameters.AddWithValue("@CampoA1", TextBox4.Text)
            objCommand4.Parameters.AddWithValue("@CampoA3", TextBox8.Text)
            objCommand4.Parameters.AddWithValue("@CampoN1", NumericUpDown1.Value.ToString())
            objCommand4.Parameters.AddWithValue("@IDElenco", TextBoxIDControllo.Text)
            Dim myData4 As OleDb.OleDbDataAdapter
            myData4 = objCommand4.ExecuteScalar

            ' The read-back and grid append repeat the catalog branch, so a change to the cell
            ' layout has to be made in both places.
            Strsql = "SELECT MAX(ID) FROM VerificaInventarioControllo"
            Dim objCommand3 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
            Dim myData3 As OleDb.OleDbDataReader
            myData3 = objCommand3.ExecuteReader
            myData3.Read()
            Dim indice As Integer = myData3(0)
            myData3.Close()

            Strsql = "SELECT * FROM VerificaInventarioControllo WHERE ID=" & indice
            Dim objCommand5 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
            Dim myData5 As OleDb.OleDbDataReader
            myData5 = objCommand5.ExecuteReader
            myData5.Read()

            DataGridView2.Rows.Add(1)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = myData5(0)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = myData5(25)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = myData5(2)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = myData5(3)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = myData5(4)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = myData5(22)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = myData5(5)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).Value = myData5(6)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(8).Value = myData5(7)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(9).Value = myData5(8)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(10).Value = myData5(23)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(11).Value = myData5(9)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(12).Value = myData5(10)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(13).Value = myData5(11)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(14).Value = myData5(35) & myData5(36) & myData5(37) & myData5(38)

            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(15).Value = myData5(12)

            myData5.Close()

            Beep()

            TextBox4.Text = ""
            TextBox8.Text = ""
            NumericUpDown1.Value = 1

            ConfrontaElenchi()


        End If

        ' Both insert branches reach this point, and the shared connection is closed only if it is
        ' still open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        CaricaProdottoControllo()
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    ''' <summary>
    ''' The prompt, the DELETE and the removal all use DataGridView2.CurrentRow, so the row removed
    ''' is the current row, which may differ from the row under the pointer.
    ''' </summary>
    Private Sub DataGridView2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView2.MouseDown
        ' Rows.Count > 0 guards the inner block, which reads CurrentRow.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView2.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView2.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then

                Dim Strsql As String


                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                ' The table row is deleted by the ID in cell 0 before the grid row is removed, so
                ' the grid and the table stay matched.
                Strsql = "DELETE FROM VerificaInventarioControllo WHERE ID=" & DataGridView2.CurrentRow.Cells(0).Value
                Dim objCommand2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Strsql, objConnection)
                Dim myData2 As OleDb.OleDbDataAdapter
                myData2 = objCommand2.ExecuteScalar

                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

                DataGridView2.Rows.RemoveAt(DataGridView2.CurrentRow.Index)
                Beep()
            End If
            ' ConfrontaElenchi runs after the prompt whatever the answer was, including when
            ' nothing was deleted.
            ConfrontaElenchi()
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

#End Region

    ''' <summary>
    ''' An empty ComboBox2 stops the handler at once. The prompt shows TextBox6, and on Yes
    ''' EliminaElenco is called and then RimepiComboElenchiControllo, in that order.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ComboBox2.Text = "" Then
            Exit Sub
        End If


        If MsgBox("Eliminare l'elenco " + TextBox6.Text + "?", vbYesNo) = MsgBoxResult.Yes Then
            EliminaElenco()
            RimepiComboElenchiControllo()
        End If

    End Sub

    ''' <summary>
    ''' Each PictureBox click handler below only shows an information message and changes no data.
    ''' </summary>
    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        MsgBox("Questi Elenchi possono essere generati dalla funzione 'Inventario'.", vbInformation)
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        MsgBox("Viene Creato un nuovo Elenco vuoto per il confronto.", vbInformation)
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        MsgBox("Viene Creato un nuovo Elenco con gli elementi visualizzati nell'elenco selezionato per il confronto.", vbInformation)
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        MsgBox("Consente l'aggiunta automatica del prodotto con q.tà 1, se presente in magazzino.", vbInformation)
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        MsgBox("Consente l'aggiunta del prodotto con la q.tà indicata." & vbCrLf & "(per rimuovere un prodotto dall'elenco, cliccarci con il tasto destro)", vbInformation)
    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        MsgBox("Questa funzione permette di verificare un Inventario con un Elenco di Controllo.", vbInformation)
    End Sub

End Class
