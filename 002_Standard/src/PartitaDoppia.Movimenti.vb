' Lists, edits, deletes and summarises rows of the PartitaDoppia table for this form. Clicking a
' row in DataGridView5 highlights it and puts its ID in TextBox36. Button14 checks that ID and
' loads the movement into the edit controls. Button15 writes the edits back through
' ModificaMovimento, and Button13 deletes the current row through EliminaMovimento; both then
' reload every grid with RiempiTutto. Edit and delete are refused for movements with a nonzero
' IDProvenienza. Each routine opens the shared objConnection if it is closed, and most close it
' again before returning.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient
Imports System.Math

Partial Public Class PartitaDoppia
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Account grid: column 0 is the account ID and column 1 its description, as Button14 and
    ''' SelezionaLineaConto2 read them.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Receives the description of the loaded movement's account, looked up in DataGridView4 by
    ''' Button14.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Account ID (IDContoPD) of the movement being edited; ModificaMovimento writes it back
    ''' through CInt, so it must hold an integer.
    ''' </summary>
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' RadioButton1 and RadioButton2 stand for Dare and Avere; RadioButton1's change handler also
    ''' limits which origin buttons can be chosen.
    ''' </summary>
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' VAT rate of the edited movement, saved through CDbl.
    ''' </summary>
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Free-text payment mode used when RadioButton6 is checked.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Taxable base of the edited movement; TextBox23 shows the base plus its VAT.
    ''' </summary>
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Movement grid; its current row is the one Button13 asks about and EliminaMovimento deletes.
    ''' </summary>
    Friend WithEvents DataGridView5 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    ''' <summary>
    ''' RadioButton3, 4 and 5 stand for Contanti, Assegni and Carta; when saving, a checked one
    ''' replaces the ComboBox2 text.
    ''' </summary>
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Chooses a payment mode other than Contanti, Assegni or Carta, swapping Panel7 for ComboBox2.
    ''' </summary>
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' RadioButton8, 9, 10, 12 and 11 map to the origins Fattura, FatturaR, RicevutaFiscale,
    ''' Scontrini and Extra, in both Button14 and ModificaMovimento.
    ''' </summary>
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Save button: Button14 shows it after loading a movement, and a completed ModificaMovimento
    ''' hides it again.
    ''' </summary>
    Friend WithEvents Button15 As System.Windows.Forms.Button
    ''' <summary>
    ''' Sum of the VAT column of DataGridView8, written at the end of RiempiIVARC.
    ''' </summary>
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Builds the per-rate VAT summary in DataGridView8 for RicevuteFiscali movements and folds
    ''' Scontrini movements of the same rate into each row. When no RicevuteFiscali rate exists, it
    ''' summarises Scontrini alone. For each distinct rate it counts the rows, reads exactly that
    ''' many, and sums base, VAT and base plus VAT. TextBox39 then gets the VAT total.
    ''' </summary>
    Private Sub RiempiIVARC()
        Dim strSQL As String = ""

        'STAMPO SOLO RC
        Dim filtro As String = "1"
        ' ImpostaFiltro returns the condition unchanged. NumIve builds its count with the same
        ' call, which keeps that count equal to the number of rows the distinct query below
        ' returns.
        filtro = ImpostaFiltro(filtro)

        ' NumIve leaves objConnection open, and the readers below rely on that. With zero
        ' RicevuteFiscali rates the Else branch runs instead.
        Dim NumIve1 As Integer = NumIve("RC")
        Dim qq As Integer
        DataGridView8.Rows.Clear()

        If NumIve1 > 0 Then

            ' Indexed by the position j of the rate in the distinct query; a size of NumIve1 + 1
            ' covers every index up to NumIve1 - 1.
            Dim TOTale(NumIve1 + 1) As Double
            Dim TOTimp(NumIve1 + 1) As Double
            Dim TOTivaIndet(NumIve1 + 1) As Double

            strSQL = "SELECT distinct(IVA) FROM PartitaDoppia WHERE Provenienza='RicevuteFiscali' AND " & filtro
            Dim objCommand As OleDbCommand
            objCommand = New OleDbCommand(strSQL, objConnection)
            Dim objReader As OleDbDataReader
            Dim objreader2 As OleDbDataReader
            objReader = objCommand.ExecuteReader

            ' Each pass takes the next distinct rate; the loop runs exactly the count NumIve
            ' returned, so the result of Read is not tested.
            For j As Integer = 0 To NumIve1 - 1
                objReader.Read()
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                ' Counting first gives the exact number of Read calls for the row loop below and
                ' skips rates that have no rows.
                strSQL = "SELECT Count(*) FROM PartitaDoppia WHERE Provenienza='RicevuteFiscali' AND IVA=? AND " & filtro
                Dim objCommand2 As OleDbCommand
                objCommand2 = New OleDbCommand(strSQL, objConnection)
                objCommand2.Parameters.AddWithValue("?", objReader(0))
                objreader2 = objCommand2.ExecuteReader
                objreader2.Read()
                Dim NumFatResult As Integer = objreader2(0)
                objreader2.Close()


                If NumFatResult > 0 Then


                    ' The grid row is added first and filled only after both sources are summed.
                    qq = DataGridView8.Rows.Add(1)
                    strSQL = "SELECT * FROM PartitaDoppia WHERE Provenienza='RicevuteFiscali' AND IVA=? AND " & filtro
                    Dim objCommand3 As OleDbCommand
                    objCommand3 = New OleDbCommand(strSQL, objConnection)
                    objCommand3.Parameters.AddWithValue("?", objReader(0))
                    Dim objreader3 As OleDbDataReader
                    objreader3 = objCommand3.ExecuteReader

                    For i As Integer = 0 To NumFatResult - 1

                        'per ogni campo di registrazioni che ha questa iva aggiungo imponibile e iva a totale


                        objreader3.Read()
                        ' Ordinal 5 is summed as the base and ordinal 6 as the rate, each term
                        ' rounded to 3 decimals: a base of 100 at rate 22 adds 22 to TOTale, 100
                        ' to TOTimp and 122 to TOTivaIndet.
                        TOTale(j) += Math.Round(((objreader3(5) / 100) * objreader3(6)) * 1, 3) 'ADD IVA
                        TOTimp(j) += Math.Round((objreader3(5)) * 1, 3) 'ADD imponibile 
                        TOTivaIndet(j) += Math.Round((objreader3(5) + ((objreader3(5) / 100) * objreader3(6))) * 1, 3)
                    Next


                        ' Scontrini rows with the same rate are added to this rate's totals, so
                        ' one grid row covers both sources; a rate found only among Scontrini gets
                        ' no row in this branch.
                        strSQL = "SELECT Count(*) FROM PartitaDoppia WHERE Provenienza='Scontrini' AND IVA=? AND " & filtro
                        Dim objCommand7 As OleDbCommand
                        objCommand7 = New OleDbCommand(strSQL, objConnection)
                        objCommand7.Parameters.AddWithValue("?", objReader(0))
                        Dim objreader7 As OleDbDataReader
                        objreader7 = objCommand7.ExecuteReader
                        objreader7.Read()
                        Dim NumFatResult4 As Integer = objreader7(0)
                        objreader7.Close()

                        ' per ogni campo di scontrini che ha questa iva aggiungo imponibile e iva a totale

                        If NumFatResult4 > 0 Then

                            strSQL = "SELECT * FROM PartitaDoppia WHERE Provenienza='Scontrini' AND IVA=? AND " & filtro
                            Dim objCommand8 As OleDbCommand
                            objCommand8 = New OleDbCommand(strSQL, objConnection)
                            objCommand8.Parameters.AddWithValue("?", objReader(0))
                            Dim objreader8 As OleDbDataReader
                            objreader8 = objCommand8.ExecuteReader

                            For d As Integer = 0 To NumFatResult4 - 1

                                objreader8.Read()
                                TOTale(j) += Math.Round(((objreader8(5) / 100) * objreader8(6)) * 1, 3)   'ADD IVA
                                TOTimp(j) += Math.Round((objreader8(5)) * 1, 3)  'ADD imponibile 
                                TOTivaIndet(j) += Math.Round((objreader8(5) + ((objreader8(5) / 100) * objreader8(6))) * 1, 3)
                            Next

                            objreader8.Close()
                        End If
                    ' Column 0 shows the rate with a percent sign, column 1 the base, column 2 the
                    ' VAT, and column 3 their sum rounded to 3 decimals.
                    DataGridView8.Item(0, qq).Value = objReader(0).ToString & "%"
                    objreader3.Close()
                    DataGridView8.Item(1, qq).Value = TOTimp(j)
                    DataGridView8.Item(2, qq).Value = TOTale(j)
                    DataGridView8.Item(3, qq).Value = Math.Round(TOTimp(j) + TOTale(j), 3)
                End If

            Next
            objReader.Close()
        Else
            ' Reached only when no RicevuteFiscali rate exists; the same per-rate steps run over
            ' Scontrini alone, indexed by e.
            Dim NumIve2 As Integer = NumIve("S")
            If NumIve2 > 0 Then

                Dim TOTale(NumIve2 + 1) As Double
                Dim TOTimp(NumIve2 + 1) As Double
                Dim TOTivaIndet(NumIve2 + 1) As Double

                strSQL = "SELECT distinct(IVA) FROM PartitaDoppia WHERE Provenienza='Scontrini' AND " & filtro
                Dim objCommand6 As OleDbCommand
                objCommand6 = New OleDbCommand(strSQL, objConnection)
                Dim objreader6 As OleDbDataReader
                objreader6 = objCommand6.ExecuteReader

                For e As Integer = 0 To NumIve2 - 1

                    objreader6.Read()
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    strSQL = "SELECT Count(*) FROM PartitaDoppia WHERE Provenienza='Scontrini' AND IVA=? AND " & filtro
                    Dim objCommand4 As OleDbCommand
                    objCommand4 = New OleDbCommand(strSQL, objConnection)
                    objCommand4.Parameters.AddWithValue("?", objreader6(0))
                    Dim objreader4 As OleDbDataReader
                    objreader4 = objCommand4.ExecuteReader
                    objreader4.Read()
                    Dim NumFatResult2 As Integer = objreader4(0)
                    objreader4.Close()


                    If NumFatResult2 > 0 Then


                        qq = DataGridView8.Rows.Add(1)
                        strSQL = "SELECT * FROM PartitaDoppia WHERE Provenienza='Scontrini' AND IVA=? AND " & filtro
                        Dim objCommand5 As OleDbCommand
                        objCommand5 = New OleDbCommand(strSQL, objConnection)
                        objCommand5.Parameters.AddWithValue("?", objreader6(0))
                        Dim objreader5 As OleDbDataReader
                        objreader5 = objCommand5.ExecuteReader

                        For i As Integer = 0 To NumFatResult2 - 1

                            'per ogni campo di scontrini che ha questa iva aggiungo imponibile e iva a totale


                            objreader5.Read()
                            TOTale(e) += Math.Round(((objreader5(5) / 100) * objreader5(6)) * 1, 3)   'ADD IVA
                            TOTimp(e) += Math.Round((objreader5(5)) * 1, 3)  'ADD imponibile 
                            TOTivaIndet(e) += Math.Round((objreader5(5) + ((objreader5(5) / 100) * objreader5(6))) * 1, 3)

                        Next
                        DataGridView8.Item(0, qq).Value = objreader6(0).ToString & "%"
                        objreader5.Close()
                        DataGridView8.Item(1, qq).Value = TOTimp(e)
                        DataGridView8.Item(2, qq).Value = TOTale(e)
                        DataGridView8.Item(3, qq).Value = Math.Round(TOTimp(e) + TOTale(e), 3)
                    End If
                Next
                objreader6.Close()
            End If
        End If
        ' Closes the connection that NumIve left open before the grid is totalled.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' CDbl parses this text with the current culture, so the comma in the starting value is
        ' read as a decimal separator only where that culture uses one.
        TextBox39.Text = "0,00"
        For l As Integer = 0 To DataGridView8.RowCount - 1
            ' Adds column 2 (the VAT) of each row and rounds the running total to 2 decimals: rows
            ' holding 22 and 4.4 give 26.4.
            TextBox39.Text = Math.Round(CDbl(TextBox39.Text) * 1 + DataGridView8.Item(2, l).Value, 2)
        Next
    End Sub

    ''' <summary>
    ''' Highlights the clicked account and copies its ID and description into TextBox20 and
    ''' TextBox21.
    ''' </summary>
    Private Sub DataGridView4_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        EvidenziaLineaConto2()
        SelezionaLineaConto2()
    End Sub

    ''' <summary>
    ''' Resets every row to white and then paints the current row yellow, so only one row stays
    ''' highlighted.
    ''' </summary>
    Private Sub EvidenziaLineaConto2()
        If DataGridView4.RowCount > 0 Then
            For k As Integer = 0 To DataGridView4.RowCount - 1
                DataGridView4.Rows(k).DefaultCellStyle.BackColor = Color.White
            Next
            DataGridView4.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Reads columns 0 and 1 of CurrentRow, the row the click made current.
    ''' </summary>
    Private Sub SelezionaLineaConto2()
        TextBox20.Text = DataGridView4.Item(0, DataGridView4.CurrentRow.Index).Value
        TextBox21.Text = DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Highlights the clicked movement; the ID it copies into TextBox36 is also the ID
    ''' ModificaMovimento updates.
    ''' </summary>
    Private Sub DataGridView5_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView5.CellClick
        EvidenziaLineaConto3()
        TextBox36.Text = DataGridView5.Item(0, DataGridView5.CurrentRow.Index).Value
    End Sub

    ''' <summary>
    ''' Same white-then-yellow highlighting as EvidenziaLineaConto2, applied to the movement grid.
    ''' </summary>
    Private Sub EvidenziaLineaConto3()
        If DataGridView5.RowCount > 0 Then
            For k As Integer = 0 To DataGridView5.RowCount - 1
                DataGridView5.Rows(k).DefaultCellStyle.BackColor = Color.White
            Next
            DataGridView5.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub DataGridView5_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView5.CellContentClick

    End Sub

    ''' <summary>
    ''' Asks for confirmation, showing the ID of the current row. RiempiTutto reloads all grids
    ''' after EliminaMovimento, even when the deletion was refused.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If MsgBox("Cancellare definitivamente il movimento ID=" & DataGridView5.Item(0, DataGridView5.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            EliminaMovimento()
            RiempiTutto()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the movement in the current row of DataGridView5; a movement with a nonzero
    ''' IDProvenienza is refused with a message instead.
    ''' </summary>
    Private Sub EliminaMovimento()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'PRIMA DI TUTTO CONTROLLO CHE NON SIA UN MOVIMENTO INSERITO DALLE FATTURE O DA OF E BLOCCO.
        'CONTROLLO SULLA COLINA IDPROVENIENZA IN PARTITADOPPIA.

        Dim strSQL4 As String = "SELECT IDProvenienza,Provenienza FROM PartitaDoppia WHERE ID=?"
        Dim objCommand4 As OleDbCommand
        objCommand4 = New OleDbCommand(strSQL4, objConnection)
        objCommand4.Parameters.AddWithValue("?", DataGridView5.Item(0, DataGridView5.CurrentRow.Index).Value)
        Dim objReader4 As OleDbDataReader
        objReader4 = objCommand4.ExecuteReader
        objReader4.Read()
        ' IDProvenienza 0 marks a movement entered by hand on this form; any other value ties it
        ' to the module named in Provenienza.
        Dim IDProvenienza As Integer = objReader4(0)
        Dim Provenienza As String = objReader4(1)
        objReader4.Close()

        If IDProvenienza <> 0 Then

            ' The connection is closed before the message, so the early exit also leaves it
            ' closed.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' Turns stored origin codes into readable module names for the message; a code not
            ' listed here is shown as stored.
            Select Case Provenienza
                Case "Fattura"
                    Provenienza = "Fatture Emesse"
                Case "FatturaR"
                    Provenienza = "Fatture Ricevute"
                Case "RicevuteFiscali"
                    Provenienza = "Ricevute Fiscali"
                Case "Scontrini"
                    Provenienza = "Vendita"
            End Select

            MsgBox("Impossibile eliminare il movimento perchè inserito da " & Provenienza, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The ID comes again from the current row, the same one the check above used.
        strSQL4 = "DELETE FROM PartitaDoppia WHERE ID=?"
        objCommand4 = New OleDbCommand(strSQL4, objConnection)
        objCommand4.Parameters.AddWithValue("?", DataGridView5.Item(0, DataGridView5.CurrentRow.Index).Value)
        ' ExecuteReader runs the DELETE, which returns no rows.
        objReader4 = objCommand4.ExecuteReader
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Movimento Eliminato!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' When RadioButton6 is checked ComboBox2 takes a typed payment mode; when it is unchecked
    ''' Panel7 is shown instead.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            Panel7.Visible = False
            ComboBox2.Visible = True
        Else
            Panel7.Visible = True
            ComboBox2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Dare allows only the FatturaR and Extra origins; Avere allows Fattura, RicevutaFiscale,
    ''' Scontrini and Extra. Both branches reset the origin to Extra through RadioButton11.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            RadioButton9.Enabled = True
            RadioButton11.Checked = True
            RadioButton8.Enabled = False
            RadioButton10.Enabled = False
            RadioButton12.Enabled = False
        Else
            RadioButton9.Enabled = False
            RadioButton11.Checked = True
            RadioButton8.Enabled = True
            RadioButton10.Enabled = True
            RadioButton12.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the movement whose ID is in TextBox36 into the edit fields on TabPage1, after refusing
    ''' one with a nonzero IDProvenienza; Button15 then saves it through ModificaMovimento.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If TextBox36.Text = "" Then
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'PRIMA DI MODIFICARE IL MOVIMENTO CONTROLLO SE NON PROVIENE DA FATTURA O OF.
        'CONTROLLO LA COLONNA IDPROVENIENZA IN PARTITADOPPIA.

        Dim strSQL4 As String = "SELECT IDProvenienza,Provenienza FROM PartitaDoppia WHERE ID=?"
        Dim objCommand4 As OleDbCommand
        objCommand4 = New OleDbCommand(strSQL4, objConnection)
        objCommand4.Parameters.AddWithValue("?", CInt(TextBox36.Text))
        Dim objReader4 As OleDbDataReader
        objReader4 = objCommand4.ExecuteReader
        objReader4.Read()
        Dim IDProvenienza As Integer = objReader4(0)
        Dim Provenienza As String = objReader4(1)
        objReader4.Close()

        If IDProvenienza <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            Select Case Provenienza
                Case "Fattura"
                    Provenienza = "Fatture Emesse"
                Case "FatturaR"
                    Provenienza = "Fatture Ricevute"
                Case "RicevuteFiscali"
                    Provenienza = "Ricevute Fiscali"
                Case "Scontrini"
                    Provenienza = "Vendita"
            End Select

            MsgBox("Impossibile Modificare il movimento perchè inserito da " & Provenienza, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        strSQL = "SELECT IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota" & _
                " FROM PartitaDoppia WHERE ID=?"

        Dim objCommand As OleDbCommand
        objCommand = New OleDbCommand(strSQL, objConnection)
        ' This reads by TextBox36, as does the permission check above. DataGridView5_CellClick
        ' copies the clicked row's ID into TextBox36. CInt throws if the text is not numeric.
        objCommand.Parameters.AddWithValue("?", CInt(TextBox36.Text))
        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader
        objReader.Read()

        ' IDContoPD goes to TextBox25. The loop then looks for that ID in column 0 of
        ' DataGridView4 to show its description in TextBox3; TextBox3 keeps its old text if no
        ' account matches.
        TextBox25.Text = objReader(0)

        For i As Integer = 0 To DataGridView4.RowCount - 1
            If DataGridView4.Item(0, i).Value = objReader(0) Then
                TextBox3.Text = DataGridView4.Item(1, i).Value
                Exit For
            End If
        Next

        DateTimePicker1.Value = objReader(6)
        ' Movimento is set before the origin because RadioButton1's change handler resets the
        ' origin to Extra, and setting the origin first could lose it.
        Select Case objReader(2)
            Case "Dare"
                RadioButton1.Checked = True
            Case "Avere"
                RadioButton2.Checked = True
        End Select

        ' Contanti, Assegni and Carta check RadioButton7 plus the matching button; any other
        ' stored mode is treated as free text in ComboBox2, through RadioButton6.
        Select Case objReader(3)
            Case "Contanti"
                RadioButton7.Checked = True
                RadioButton3.Checked = True
            Case "Assegni"
                RadioButton7.Checked = True
                RadioButton4.Checked = True
            Case "Carta"
                RadioButton7.Checked = True
                RadioButton5.Checked = True
            Case Else
                RadioButton6.Checked = True
                ComboBox2.Text = objReader(3)
        End Select

        ' These codes match the ones ModificaMovimento writes; a code with no case leaves the
        ' origin buttons as the Movimento handler set them.
        Select Case objReader(7)
            Case "Fattura"
                RadioButton8.Checked = True
            Case "FatturaR"
                RadioButton9.Checked = True
            Case "RicevutaFiscale"
                RadioButton10.Checked = True
            Case "Scontrini"
                RadioButton12.Checked = True
            Case "Extra"
                RadioButton11.Checked = True
        End Select


        TextBox22.Text = objReader(1)
        ' Gross amount, computed as base plus base/100 × rate and rounded to 2 decimals: a base of
        ' 100 at rate 22 gives 122.
        TextBox23.Text = Math.Round(objReader(4) + ((objReader(4) / 100) * objReader(5)), 2)
        ComboBox3.Text = objReader(5)
        TextBox24.Text = objReader(4)
        TextBox26.Text = objReader(9)

        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Shows the edit tab and the save button; Button15 stays visible until a save completes.
        TabControl1.SelectedTab = TabPage1
        Button15.Visible = True

    End Sub

    ''' <summary>
    ''' Saves the loaded movement and then reloads every grid so the lists and VAT summaries show
    ''' the change.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ModificaMovimento()
        RiempiTutto()
    End Sub


    ''' <summary>
    ''' Condizione aggiunta (dopo AND) alle query di PartitaDoppia. "1" non filtra nulla; il
    ''' modulo non ha filtri di periodo, quindi la condizione ricevuta torna invariata.
    ''' </summary>
    Private Function ImpostaFiltro(ByVal filtro As String) As String
        Return filtro
    End Function

    ''' <summary>
    ''' Numero di aliquote IVA distinte dei movimenti di una provenienza: "F" fatture emesse, "R"
    ''' fatture ricevute, "RC" ricevute fiscali, "S" vendite. Lascia objConnection aperta, come
    ''' si aspettano le routine Riempi che la usano subito dopo.
    ''' </summary>
    Public Function NumIve(ByVal Tipo As String) As Integer
        Dim Provenienza As String = ""
        Select Case Tipo
            Case "F"
                Provenienza = "Fattura"
            Case "R"
                Provenienza = "FatturaR"
            Case "RC"
                Provenienza = "RicevuteFiscali"
            Case "S"
                Provenienza = "Scontrini"
        End Select
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Counts distinct rates through a subquery. The Riempi routines read their own
        ' distinct-rate query exactly this many times, so both must use the same filter.
        Dim strSQL As String = "SELECT count(*) FROM (SELECT distinct(IVA) FROM PartitaDoppia WHERE Provenienza=? AND " & ImpostaFiltro("1") & ")"
        Dim objCommand As New OleDbCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("?", Provenienza)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader
        objReader.Read()
        ' Assigning to the function name sets the value it returns.
        NumIve = objReader(0)
        objReader.Close()
    End Function

    ''' <summary>
    ''' Ricarica l'elenco dei conti e i riepiloghi IVA dopo una modifica o cancellazione.
    ''' </summary>
    Private Sub RiempiTutto()
        RiempiElencoConti()
        RiempiElencoMovimenti()
        RiempiIVAF()
        RiempiIVAR()
        RiempiIVARC()
        RiempiIVAX()
        ' Leaves objConnection closed whatever state the last routine left it in.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' I movimenti in DataGridView5 (ID in colonna 0, come Button13 e Button14 lo leggono), con la
    ''' descrizione del loro conto.
    ''' </summary>
    Private Sub RiempiElencoMovimenti()
        DataGridView5.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The LEFT JOIN keeps movements whose account row is missing, and ToString shows such a
        ' description as empty text. Ordering by DataReg and then ID keeps rows of the same day in
        ' ID order.
        Dim objReader As OleDbDataReader = New OleDbCommand("SELECT PartitaDoppia.ID,DataReg,ContiPD.Descrizione,PartitaDoppia.Descrizione,Movimento,Modalita,Imponibile,IVA,Provenienza,Nota FROM PartitaDoppia LEFT JOIN ContiPD ON ContiPD.ID=PartitaDoppia.IDContoPD ORDER BY DataReg,PartitaDoppia.ID", objConnection).ExecuteReader
        While objReader.Read()
            ' CDate turns the stored date into a short date string; the amount and rate columns go
            ' in as their raw values.
            DataGridView5.Rows.Add(objReader(0), CDate(objReader(1)).ToShortDateString, objReader(2).ToString, objReader(3).ToString, objReader(4).ToString, objReader(5).ToString, objReader(6), objReader(7), objReader(8).ToString, objReader(9).ToString)
        End While
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Salva sul movimento caricato (ID in TextBox36) i dati dei campi. Solo i movimenti inseriti a
    ''' mano (IDProvenienza 0) si possono modificare.
    ''' </summary>
    Private Sub ModificaMovimento()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The check runs again at save time because TextBox36 holds whatever ID the last
        ' DataGridView5 click set, and that may differ from the movement Button14 loaded.
        Dim objCommand4 As New OleDbCommand("SELECT IDProvenienza,Provenienza FROM PartitaDoppia WHERE ID=?", objConnection)
        objCommand4.Parameters.AddWithValue("?", CInt(TextBox36.Text))
        Dim objReader4 As OleDbDataReader = objCommand4.ExecuteReader
        objReader4.Read()
        Dim IDProvenienza As Integer = objReader4(0)
        Dim Provenienza As String = objReader4(1).ToString
        objReader4.Close()
        If IDProvenienza <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Select Case Provenienza
                Case "Fattura"
                    Provenienza = "Fatture Emesse"
                Case "FatturaR"
                    Provenienza = "Fatture Ricevute"
                Case "RicevuteFiscali"
                    Provenienza = "Ricevute Fiscali"
                Case "Scontrini"
                    Provenienza = "Vendita"
            End Select
            MsgBox("Il movimento proviene da " & Provenienza & " e non può essere modificato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Movimento, Modalita and Origine are rebuilt from the radio buttons with the codes
        ' Button14 decodes. Modalita starts from the ComboBox2 text and a checked RadioButton3, 4
        ' or 5 replaces it; Origine falls back to Extra.
        Dim Movimento As String = ""
        If RadioButton1.Checked = True Then Movimento = "Dare"
        If RadioButton2.Checked = True Then Movimento = "Avere"
        Dim Modalita As String = ComboBox2.Text
        If RadioButton3.Checked = True Then Modalita = "Contanti"
        If RadioButton4.Checked = True Then Modalita = "Assegni"
        If RadioButton5.Checked = True Then Modalita = "Carta"
        Dim Origine As String = "Extra"
        If RadioButton8.Checked = True Then Origine = "Fattura"
        If RadioButton9.Checked = True Then Origine = "FatturaR"
        If RadioButton10.Checked = True Then Origine = "RicevutaFiscale"
        If RadioButton12.Checked = True Then Origine = "Scontrini"

        ' OleDb binds ? parameters by position, so the AddWithValue calls must follow the order of
        ' the placeholders. IDProvenienza is not updated, so the row stays a movement entered by
        ' hand.
        Dim strSQL As String = "UPDATE PartitaDoppia SET IDContoPD=?,Descrizione=?,Movimento=?,Modalita=?,Imponibile=?,IVA=?,DataReg=?,Provenienza=?,Nota=? WHERE ID=?"
        Dim objCommand As New OleDbCommand(strSQL, objConnection)
        ' CInt and CDbl throw on non-numeric text before the UPDATE runs, so nothing is written in
        ' that case.
        objCommand.Parameters.AddWithValue("?", CInt(TextBox25.Text))
        objCommand.Parameters.AddWithValue("?", TextBox22.Text)
        objCommand.Parameters.AddWithValue("?", Movimento)
        objCommand.Parameters.AddWithValue("?", Modalita)
        objCommand.Parameters.AddWithValue("?", CDbl(TextBox24.Text))
        objCommand.Parameters.AddWithValue("?", CDbl(ComboBox3.Text))
        ' Only the date part is stored; the time from the picker is dropped.
        objCommand.Parameters.AddWithValue("?", DateTimePicker1.Value.Date)
        objCommand.Parameters.AddWithValue("?", Origine)
        objCommand.Parameters.AddWithValue("?", TextBox26.Text)
        objCommand.Parameters.AddWithValue("?", CInt(TextBox36.Text))
        ' ExecuteScalar runs the UPDATE.
        Dim objDa As OleDbDataAdapter = objCommand.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' With Button15 hidden, another save needs a new load through Button14.
        Button15.Visible = False
        MsgBox("Movimento Modificato.", vbInformation)
    End Sub
End Class
