' Handles the invoice list and reload part of the FatturePAFast form: amount entry rules for
' TextBox5, a yearly list of saved documents in DataGridView4, and loading a chosen document back
' into the editing controls. RiempiElencoFatture adds one grid row for each FattureElettroniche
' record that matches a DocFtPA record of the chosen year, with table names suffixed by
' TipoTrasmissioneRicerca ("PA12" or "PR12"). Double-clicking a row runs CaricaDocumento, which
' reads that grid row and then queries the header, general data, payment and line tables by the
' invoice ID in column 3. Both methods share objConnection, opening it when it is closed and
' closing it at the end. FatturaCaricata is set to 1 on load, which stops Button2_Click from
' offering renumbering.
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Xml.XPath
Imports System.ServiceModel
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Xml.Serialization
Imports System.Windows.Forms.DataGridView
Imports System.Data.OleDb
Imports System.Text.Encoding
Imports Microsoft.Office.Interop

Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters keys by position. The first character may be a digit, a minus sign, a backspace or a
    ''' dot; later characters may be digits, backspace or a comma. So "-12,5" can be typed, while a
    ''' dot or a minus after the first character is rejected.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If Me.TextBox5.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 45 And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 46 Then
                e.Handled = True
            End If
        Else
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving, an empty box or a bare "0" becomes "0,00". The text is then split on commas:
    ''' "1,2,3" gives three parts (UBound 2), so it is reset to "0,00" with a warning, while "12,50"
    ''' (UBound 1) is kept.
    ''' </summary>
    Private Sub TextBox5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Leave
        If TextBox5.Text = "" Or TextBox5.Text = "0" Then
            TextBox5.Text = "0,00"
        End If
        Dim i As Integer
        Dim ar() As String
        ar = Split(TextBox5.Text, ",")
        i = UBound(ar)
        If i > 1 Then
            TextBox5.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click, so the box is empty again and the first-character
    ''' rules of the KeyPress handler apply to the next key.
    ''' </summary>
    Private Sub TextBox5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox5.MouseClick
        If TextBox5.Text = "0,00" Then
            TextBox5.Text = ""
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        Try
            ' Mirrors the amount into TextBox162 with dots turned into commas, so ".5" becomes
            ' ",5", then recalculates through ScopropoIVA. Any exception from either step is
            ' caught and no message is shown.
            TextBox162.Text = Me.TextBox5.Text.Replace(".", ",")
            ScopropoIVA()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If MsgBox("La funzione si preparerà per l'inserimento di un nuovo documento." + vbCrLf + "Tutti i dati inseriti e non salvati andranno persi. Continuare?", vbYesNo) = MsgBoxResult.Yes Then
            ResettaDocumento()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Renumbering is offered only while FatturaCaricata is not 1, and CaricaDocumento sets it
        ' to 1, so a reloaded document keeps its number here. A non-numeric reply, including the
        ' empty string from a cancelled InputBox, leaves TextBox75 unchanged.
        If FatturaCaricata <> 1 Then
            If MsgBox("Assegnare un nuovo numero alla fattura corrente?" + vbCrLf + "(Il numero dovrà essere superiore a " + Me.TextBox75.Text + ")", vbYesNo) = MsgBoxResult.Yes Then
                Dim num As Object
                num = InputBox("Nuovo numero Fattura", "")
                If IsNumeric(num) = True Then
                    Me.TextBox75.Text = num
                End If
            End If
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        RiempiElencoFatture()
    End Sub

    ''' <summary>
    ''' The suffix chosen here is appended to every table name in RiempiElencoFatture, giving for
    ''' example DocFtPAPA12 or DocFtPAPR12. The list is then rebuilt straight away.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If Me.RadioButton4.Checked = True Then
            TipoTrasmissioneRicerca = "PA12"
        Else
            TipoTrasmissioneRicerca = "PR12"
        End If
        RiempiElencoFatture()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        RiempiElencoFatture()
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView4 from scratch. The cleared grid and TextBox10 stay empty when DocFtPA
    ''' has no rows at all, or none for the year in NumericUpDown1. The counts taken first set the
    ''' bounds of the Read loops, so each loop reads as many rows as were counted.
    ''' </summary>
    Private Sub RiempiElencoFatture()
        Me.DataGridView4.Rows.Clear()
        Me.TextBox10.Text = ""
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CMD_CONT As New OleDbCommand("SELECT Count(*) FROM DocFtPA" + Me.TipoTrasmissioneRicerca, objConnection)
        Dim ConteggioFatture As Integer
        Dim RDR_CONT As OleDbDataReader = CMD_CONT.ExecuteReader
        RDR_CONT.Read()
        ConteggioFatture = RDR_CONT(0)
        RDR_CONT.Close()
        Dim cmd As OleDbCommand
        Dim rdr As OleDbDataReader
        Dim i As Integer
        Dim cont As Integer
        Dim cmd2 As OleDbCommand
        Dim rdr2 As OleDbDataReader
        Dim cmd3 As OleDbCommand
        Dim rdr3 As OleDbDataReader
        Dim cmd4 As OleDbCommand
        Dim rdr4 As OleDbDataReader
        Dim strvalproLibero As String
        Dim strvalprocprLibero As String
        If ConteggioFatture > 0 Then
            Dim CMD_CONTAnno As New OleDbCommand("SELECT Count(*) FROM DocFtPA" + Me.TipoTrasmissioneRicerca + " WHERE Anno=?", objConnection)
            CMD_CONTAnno.Parameters.AddWithValue("?", Me.NumericUpDown1.Value)
            Dim RDR_CONTAnno As OleDbDataReader = CMD_CONTAnno.ExecuteReader
            RDR_CONTAnno.Read()
            Dim ConteggioFattureAnno As Integer
            ConteggioFattureAnno = RDR_CONTAnno(0)
            RDR_CONTAnno.Close()
            If ConteggioFattureAnno > 0 Then
                cmd = New OleDbCommand("SELECT * FROM DocFtPA" + Me.TipoTrasmissioneRicerca + " WHERE Anno=? ORDER BY ID ASC", objConnection)
                cmd.Parameters.AddWithValue("?", Me.NumericUpDown1.Value)
                rdr = cmd.ExecuteReader
                ' Each pass moves rdr to the next document of the year. rdr stays open while the
                ' inner queries run on the same connection.
                For i = 0 To ConteggioFattureAnno - 1
                    rdr.Read()
                    cmd2 = New OleDbCommand("SELECT Count(*) FROM FattureElettroniche" + Me.TipoTrasmissioneRicerca + " WHERE DOC=? AND Anno=?", objConnection)
                    cmd2.Parameters.AddWithValue("?", rdr(0))
                    cmd2.Parameters.AddWithValue("?", Me.NumericUpDown1.Value)
                    rdr2 = cmd2.ExecuteReader
                    rdr2.Read()
                    cont = rdr2(0)
                    rdr2.Close()
                    ' cont invoices match this document and year. One grid row is added per
                    ' invoice, and each of these rows repeats the document's values in columns 0
                    ' to 2.
                    For i2 As Integer = 0 To cont - 1
                        Dim rigaAggiunta As Integer = -1
                        Try
                            ' The row is added before its cells are filled. An exception in the
                            ' block removes the partly filled row again and is reported.
                            rigaAggiunta = Me.DataGridView4.Rows.Add(1)
                            Me.DataGridView4(0, Me.DataGridView4.RowCount - 1).Value = rdr(0)
                            Me.DataGridView4(1, Me.DataGridView4.RowCount - 1).Value = rdr(2)
                            Me.DataGridView4(2, Me.DataGridView4.RowCount - 1).Value = rdr(1)
                            cmd3 = New OleDbCommand("SELECT * FROM FattureElettroniche" + Me.TipoTrasmissioneRicerca + " WHERE DOC=? AND Anno=? ORDER BY ID ASC", objConnection)
                            cmd3.Parameters.AddWithValue("?", rdr(0))
                            cmd3.Parameters.AddWithValue("?", Me.NumericUpDown1.Value)
                            rdr3 = cmd3.ExecuteReader
                            ' The query is issued again for each invoice and read i2 + 1 times so
                            ' that it stops on the i2-th record in ID order. For example, i2 = 2
                            ' reads three times and lands on the third invoice.
                            For k As Integer = 0 To i2
                                rdr3.Read()
                            Next
                            Me.DataGridView4(3, Me.DataGridView4.RowCount - 1).Value = rdr3(0)
                            Me.DataGridView4(4, Me.DataGridView4.RowCount - 1).Value = rdr3(2) & "/" & rdr3(6)
                            strvalprocprLibero = ""
                            strvalproLibero = ""
                            ' Month and day are padded to two digits to give the yyyy-MM-dd layout
                            ' that CaricaDocumento slices by position. Year 2023, month 5 and day
                            ' 7 give "2023-05-07".
                            If rdr3(4) < 10 Then strvalprocprLibero = "0"
                            If rdr3(5) < 10 Then strvalproLibero = "0"
                            Me.DataGridView4(5, Me.DataGridView4.RowCount - 1).Value = rdr3(3) & "-" & strvalprocprLibero & rdr3(4) & "-" & strvalproLibero & rdr3(5)
                            Me.DataGridView4(7, Me.DataGridView4.RowCount - 1).Value = rdr3(13)
                            Me.DataGridView4(8, Me.DataGridView4.RowCount - 1).Value = rdr3(14)
                            rdr3.Close()
                            ' Column 6 comes from the IntestazioneSalvaCC row whose IDFattura
                            ' equals the invoice ID just placed in column 3. CaricaDocumento later
                            ' selects this value in ComboBox2.
                            cmd4 = New OleDbCommand("SELECT * FROM FattureElettroniche" + Me.TipoTrasmissioneRicerca + "IntestazioneSalvaCC WHERE IDFattura=?", objConnection)
                            cmd4.Parameters.AddWithValue("?", Me.DataGridView4(3, Me.DataGridView4.RowCount - 1).Value)
                            rdr4 = cmd4.ExecuteReader
                            rdr4.Read()
                            Me.DataGridView4(6, Me.DataGridView4.RowCount - 1).Value = rdr4(6)
                            rdr4.Close()
                        Catch ex As Exception
                            If rigaAggiunta >= 0 Then Me.DataGridView4.Rows.RemoveAt(rigaAggiunta)
                            MsgBox(ex.Message)
                        End Try
                    Next
                Next
                rdr.Close()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub DataGridView4_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        ' Shows the stored text of column 7 for the current row, with every ".00.00<" collapsed to
        ' ".00<" before display.
        Me.TextBox10.Text = Me.DataGridView4(7, Me.DataGridView4.CurrentRow.Index).Value.Replace(".00.00<", ".00<")
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    Private Sub DataGridView4_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellDoubleClick
        If MsgBox("Caricare il documento selezionato?", vbYesNo) = MsgBoxResult.Yes Then
            CaricaDocumento()
        End If
    End Sub

    ''' <summary>
    ''' Loads the current DataGridView4 row into the editing controls, and the order of steps
    ''' matters. The grids are reinitialised first. The transmission radio button is set before
    ''' TipoTrasmissione is read for the table names and saved in TipoTrasmissionePreModifica.
    ''' riempicomboNumerazione runs after TextBox57 and TextBox147 hold the row's values.
    ''' </summary>
    Private Sub CaricaDocumento()
        Inizializzagriglie()
        ' Marks the form as holding a loaded document; Button2_Click offers no renumbering while
        ' this is 1.
        FatturaCaricata = 1
        If Me.RadioButton4.Checked = True Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        Me.TextBox57.Text = Me.DataGridView4(2, Me.DataGridView4.CurrentRow.Index).Value
        Me.TextBox147.Text = Me.DataGridView4(1, Me.DataGridView4.CurrentRow.Index).Value
        riempicomboNumerazione()
        Me.TextBox9.Text = Me.DataGridView4(3, Me.DataGridView4.CurrentRow.Index).Value
        ' The series suffix in column 4 picks a ComboBox6 index as an offset from its
        ' SelectionStart: /PA 0, /PB 1, /PC 2, /PD 3, /PE 4. If several suffixes appear, the last
        ' matching check wins.
        If Me.DataGridView4(4, Me.DataGridView4.CurrentRow.Index).Value.ToString.Contains("/PA") = True Then
            Me.ComboBox6.SelectedIndex = Me.ComboBox6.SelectionStart
        End If
        If Me.DataGridView4(4, Me.DataGridView4.CurrentRow.Index).Value.ToString.Contains("/PB") = True Then
            Me.ComboBox6.SelectedIndex = Me.ComboBox6.SelectionStart + 1
        End If
        If Me.DataGridView4(4, Me.DataGridView4.CurrentRow.Index).Value.ToString.Contains("/PC") = True Then
            Me.ComboBox6.SelectedIndex = Me.ComboBox6.SelectionStart + 2
        End If
        If Me.DataGridView4(4, Me.DataGridView4.CurrentRow.Index).Value.ToString.Contains("/PD") = True Then
            Me.ComboBox6.SelectedIndex = Me.ComboBox6.SelectionStart + 3
        End If
        If Me.DataGridView4(4, Me.DataGridView4.CurrentRow.Index).Value.ToString.Contains("/PE") = True Then
            Me.ComboBox6.SelectedIndex = Me.ComboBox6.SelectionStart + 4
        End If
        ' The number is column 4 with every suffix removed, so "15/PB" becomes "15".
        Me.TextBox75.Text = Me.DataGridView4(4, Me.DataGridView4.CurrentRow.Index).Value.ToString.Replace("/PA", "").Replace("/PB", "").Replace("/PC", "").Replace("/PD", "").Replace("/PE", "")
        ' Column 5, for example "2023-05-07", is sliced into day (8,2), month (5,2) and year
        ' (0,4). It is rebuilt as "07/05/2023" before being converted to a date, and a shorter
        ' string raises an exception here.
        Me.DateTimePicker1.Value = Me.DataGridView4(5, Me.DataGridView4.CurrentRow.Index).Value.ToString.Substring(8, 2) + "/" + Me.DataGridView4(5, Me.DataGridView4.CurrentRow.Index).Value.ToString.Substring(5, 2) + "/" + Me.DataGridView4(5, Me.DataGridView4.CurrentRow.Index).Value.ToString.Substring(0, 4)
        TipoTrasmissionePreModifica = TipoTrasmissione
        Dim CMD_FattCli As OleDbCommand
        Dim RDR_FattCli As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strcmd As Object
        Dim Mail As String = ""
        ' Each header and body table is keyed by IDFattura, the invoice ID from column 3. Only the
        ' first matching row is read.
        strcmd = "SELECT * FROM FattureElettroniche" + TipoTrasmissione + "IntestazioneSalvaDT WHERE IDFattura=?"
        CMD_FattCli = New OleDbCommand(strcmd, objConnection)
        CMD_FattCli.Parameters.AddWithValue("?", Me.DataGridView4(3, Me.DataGridView4.CurrentRow.Index).Value)
        RDR_FattCli = CMD_FattCli.ExecuteReader
        RDR_FattCli.Read()
        Me.TextBox14.Text = RDR_FattCli(3)
        Me.TextBox4.Text = RDR_FattCli(4)
        Me.TextBox209.Text = RDR_FattCli(9)
        Me.TextBox6.Text = RDR_FattCli(6)
        ' Field 6 of the DT row is also kept in Mail, so TextBox6 can be written again after
        ' ComboBox2 changes below.
        Mail = RDR_FattCli(6)
        RDR_FattCli.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strcmd = "SELECT * FROM FattureElettroniche" + TipoTrasmissione + "IntestazioneSalvaCP WHERE IDFattura=?"
        Dim CMD_FattFor As OleDbCommand
        Dim RDR_FattFor As OleDbDataReader
        CMD_FattFor = New OleDbCommand(strcmd, objConnection)
        CMD_FattFor.Parameters.AddWithValue("?", Me.DataGridView4(3, Me.DataGridView4.CurrentRow.Index).Value)
        RDR_FattFor = CMD_FattFor.ExecuteReader
        RDR_FattFor.Read()
        Me.ComboBox1.SelectedItem = RDR_FattFor(2)
        Me.TextBox3.Text = RDR_FattFor(3)
        Me.TextBox13.Text = RDR_FattFor(6)
        Me.TextBox22.Text = RDR_FattFor(15)
        ' ComboBox61 gets the first item whose text contains field 15. If no item does, its
        ' selection is left as it was.
        For i As Integer = 0 To Me.ComboBox61.Items.Count - 1
            If Me.ComboBox61.Items.Item(i).ToString.Contains(RDR_FattFor(15)) = True Then
                Me.ComboBox61.SelectedIndex = i
                Exit For
            End If
        Next
        Me.TextBox23.Text = RDR_FattFor(16)
        Me.TextBox24.Text = RDR_FattFor(17)
        Me.TextBox25.Text = RDR_FattFor(18)
        Me.TextBox26.Text = RDR_FattFor(19)
        Me.TextBox27.Text = RDR_FattFor(20)
        Me.TextBox7.Text = RDR_FattFor(21)
        ' Fields 29, 30 and 36 are loaded only when field 28 is "SI". Otherwise this method does
        ' not set CheckBox3, TextBox11, TextBox12 or ComboBox8.
        If RDR_FattFor(28) = "SI" Then
            Me.CheckBox3.Checked = True
            Me.TextBox11.Text = RDR_FattFor(29)
            Me.TextBox12.Text = RDR_FattFor(30)
            Me.ComboBox8.SelectedItem = RDR_FattFor(36)
        End If
        RDR_FattFor.Close()
        Me.ComboBox2.SelectedItem = Me.DataGridView4(6, Me.DataGridView4.CurrentRow.Index).Value
        ' TextBox6 is cleared and refilled with Mail after the ComboBox2 assignment, so its final
        ' text is the DT value whatever happened to it in between.
        Me.TextBox6.Text = ""
        Me.TextBox6.Text = Mail
        'intestazione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CMD_FattInt As OleDbCommand
        Dim RDR_FattInt As OleDbDataReader
        strcmd = "SELECT * FROM FattureElettroniche" + TipoTrasmissione + "IntestazioneSalvaCC WHERE IDFattura=?"
        CMD_FattInt = New OleDbCommand(strcmd, objConnection)
        CMD_FattInt.Parameters.AddWithValue("?", Me.DataGridView4(3, Me.DataGridView4.CurrentRow.Index).Value)
        RDR_FattInt = CMD_FattInt.ExecuteReader
        RDR_FattInt.Read()
        Me.ComboBox7.SelectedItem = RDR_FattInt(2)
        Me.TextBox56.Text = RDR_FattInt(3)
        ' Field 3 is preferred, and field 4 is used when field 3 gives an empty text.
        If Me.TextBox56.Text = "" Then Me.TextBox56.Text = RDR_FattInt(4)
        Me.TextBox54.Text = RDR_FattInt(6)
        Me.TextBox63.Text = RDR_FattInt(11)
        Me.TextBox62.Text = RDR_FattInt(12)
        Me.TextBox61.Text = RDR_FattInt(13)
        Me.TextBox60.Text = RDR_FattInt(14)
        Me.TextBox59.Text = RDR_FattInt(15)
        Me.TextBox8.Text = RDR_FattInt(16)
        RDR_FattInt.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Any failure in this block skips the rest of it. The document type and ritenuta fields
        ' are then reset to their defaults and the error is reported.
        Dim RDR_FattGenDoc As OleDbDataReader = Nothing
        Try
            ' The explicit column list fixes the ordinals read below: 3 TipoDocumento, 8 Ritenuta,
            ' 9 ImportoRitenuta, 10 AliquotaRitenuta, 11 CausaleRitenuta.
            strcmd = "SELECT ID,IDFattura,IDFatt,"
            strcmd = strcmd & "TipoDocumento,Divisa,Data,Numero,"
            strcmd = strcmd & "Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,"
            strcmd = strcmd & "CausaleRitenuta,Bollo,ImportoTotDocumento,Arrotondamento,"
            strcmd = strcmd & (" Causale,Art73 FROM FattureElettroniche" + TipoTrasmissione + "CorpoSalvaDatiGeneraliDG WHERE IDFattura=?")
            Dim CMD_FattGenDoc As New OleDbCommand(strcmd, objConnection)
            CMD_FattGenDoc.Parameters.AddWithValue("?", Me.DataGridView4(3, Me.DataGridView4.CurrentRow.Index).Value)
            RDR_FattGenDoc = CMD_FattGenDoc.ExecuteReader
            RDR_FattGenDoc.Read()
            ' TD01 to TD06 map to offsets 0 to 5 from ComboBox9.SelectionStart. Any other code
            ' leaves ComboBox9 as it was.
            Select Case RDR_FattGenDoc(3)
                Case "TD01"
                    Me.ComboBox9.SelectedIndex = Me.ComboBox9.SelectionStart + 0
                Case "TD02"
                    Me.ComboBox9.SelectedIndex = Me.ComboBox9.SelectionStart + 1
                Case "TD03"
                    Me.ComboBox9.SelectedIndex = Me.ComboBox9.SelectionStart + 2
                Case "TD04"
                    Me.ComboBox9.SelectedIndex = Me.ComboBox9.SelectionStart + 3
                Case "TD05"
                    Me.ComboBox9.SelectedIndex = Me.ComboBox9.SelectionStart + 4
                Case "TD06"
                    Me.ComboBox9.SelectedIndex = Me.ComboBox9.SelectionStart + 5
            End Select
            ' A Ritenuta value other than "NO" turns on the withholding section and fills it from
            ' fields 8 to 11. "NO" resets the section to the same defaults used on failure.
            If RDR_FattGenDoc(8) <> "NO" Then
                Me.CheckBox2.Checked = True
                Me.ComboBox13.SelectedItem = RDR_FattGenDoc(8).ToString
                Me.TextBox76.Text = RDR_FattGenDoc(9).ToString
                Me.TextBox77.Text = RDR_FattGenDoc(10).ToString
                Me.ComboBox14.SelectedItem = RDR_FattGenDoc(11).ToString
            Else
                Me.CheckBox2.Checked = False
                Me.ComboBox13.SelectedIndex = Me.ComboBox13.SelectionStart
                Me.TextBox76.Text = "0.00"
                Me.TextBox77.Text = "0.00"
                Me.ComboBox14.SelectedIndex = Me.ComboBox14.SelectionStart
            End If
            RDR_FattGenDoc.Close()
        Catch ex As Exception
            If RDR_FattGenDoc IsNot Nothing AndAlso Not RDR_FattGenDoc.IsClosed Then RDR_FattGenDoc.Close()
            Me.ComboBox9.SelectedIndex = Me.ComboBox9.SelectionStart
            Me.CheckBox2.Checked = False
            Me.ComboBox13.SelectedIndex = Me.ComboBox13.SelectionStart
            Me.TextBox76.Text = "0.00"
            Me.TextBox77.Text = "0.00"
            Me.ComboBox14.SelectedIndex = Me.ComboBox14.SelectionStart
            MsgBox(ex.Message)
        End Try
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strcmd = "SELECT count(*) FROM FattureElettroniche" + TipoTrasmissione + "CorpoSalvaDatiGeneraliCP WHERE IDFattura=?"
        Dim cmd As New OleDbCommand(strcmd, objConnection)
        cmd.Parameters.AddWithValue("?", Me.DataGridView4(3, Me.DataGridView4.CurrentRow.Index).Value)
        Dim rdr As OleDbDataReader = cmd.ExecuteReader
        rdr.Read()
        Dim righefatturaRid As Integer
        righefatturaRid = rdr(0)
        rdr.Close()
        ' The count sets the bound of the read loop. Every row writes to the same controls, so
        ' with several rows only the last one read stays visible. With no rows the section is
        ' unchecked and reset, including ComboBox62, which only this branch sets.
        If righefatturaRid > 0 Then
            Me.CheckBox10.Checked = True
            strcmd = "SELECT ID,IDFattura,IDFatt,Tipo,Importo,"
            ' Ordinals follow this list: 3 Tipo, 4 Importo, 5 Aliquota, 6 Imponibile, 7
            ' AliquotaIVA, 8 Ritenuta, 9 Natura, 10 RifAmministrazione.
            strcmd = strcmd & ("Aliquota,Imponibile,AliquotaIVA,Ritenuta,Natura,RifAmministrazione FROM FattureElettroniche" + TipoTrasmissione + "CorpoSalvaDatiGeneraliCP WHERE IDFattura=?")
            Dim CMD_FattGenCP As New OleDbCommand(strcmd, objConnection)
            CMD_FattGenCP.Parameters.AddWithValue("?", Me.DataGridView4(3, Me.DataGridView4.CurrentRow.Index).Value)
            Dim RDR_FattGenCP As OleDbDataReader = CMD_FattGenCP.ExecuteReader
            For i As Integer = 0 To righefatturaRid - 1
                RDR_FattGenCP.Read()
                Me.ComboBox16.SelectedItem = RDR_FattGenCP(3).ToString
                Me.TextBox83.Text = RDR_FattGenCP(4).ToString
                Me.TextBox82.Text = RDR_FattGenCP(5).ToString
                Me.TextBox81.Text = RDR_FattGenCP(6).ToString
                Me.TextBox84.Text = RDR_FattGenCP(7).ToString
                Me.ComboBox15.SelectedItem = RDR_FattGenCP(8).ToString
                Me.TextBox85.Text = RDR_FattGenCP(9).ToString
                Me.TextBox86.Text = RDR_FattGenCP(10).ToString
            Next
            RDR_FattGenCP.Close()
        Else
            Me.CheckBox10.Checked = False
            Me.ComboBox16.SelectedIndex = Me.ComboBox16.SelectionStart
            Me.TextBox83.Text = "0.00"
            Me.TextBox82.Text = "0.00"
            Me.TextBox81.Text = "0.00"
            Me.TextBox84.Text = "0.00"
            Me.ComboBox15.SelectedIndex = Me.ComboBox15.SelectionStart
            Me.TextBox85.Text = ""
            Me.ComboBox62.SelectedIndex = Me.ComboBox62.SelectionStart
            Me.TextBox86.Text = ""
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CMD_FattPagamSalva As OleDbCommand
        Dim RDR_FattPagamSalva As OleDbDataReader
        strcmd = "SELECT * FROM FattureElettroniche" + TipoTrasmissione + "CorpoSalvaDatiPagamento WHERE IDFattura=?"
        CMD_FattPagamSalva = New OleDbCommand(strcmd, objConnection)
        CMD_FattPagamSalva.Parameters.AddWithValue("?", Me.DataGridView4(3, Me.DataGridView4.CurrentRow.Index).Value)
        RDR_FattPagamSalva = CMD_FattPagamSalva.ExecuteReader
        RDR_FattPagamSalva.Read()
        Me.TextBox196.Text = RDR_FattPagamSalva(16)
        ' MP01 sets CodPagamento and hides Panel22. Any other code shows the panel: MP05 selects
        ' RadioButton5, MP08 selects RadioButton6, and other codes leave both as they were.
        ' CodPagamento is not assigned on the path without MP01.
        If RDR_FattPagamSalva(5).ToString = "MP01" Then
            CodPagamento = "MP01"
            Me.Panel22.Visible = False
        Else
            Me.Panel22.Visible = True
            If RDR_FattPagamSalva(5) = "MP05" Then Me.RadioButton5.Checked = True
            If RDR_FattPagamSalva(5) = "MP08" Then Me.RadioButton6.Checked = True
        End If
        ' TP01, TP02 and TP03 map to RadioButton15, RadioButton17 and RadioButton16, in that
        ' order.
        If RDR_FattPagamSalva(3) = "TP01" Then
            Me.RadioButton15.Checked = True
        End If
        If RDR_FattPagamSalva(3) = "TP02" Then
            Me.RadioButton17.Checked = True
        End If
        If RDR_FattPagamSalva(3) = "TP03" Then
            Me.RadioButton16.Checked = True
        End If
        RDR_FattPagamSalva.Close()
        ' The line grid is emptied before riempirighefattura refills it. Column 1 of each filled
        ' row is then passed through ControlloDecimali and written back with commas turned into
        ' dots.
        Me.DataGridView1.Rows.Clear()
        riempirighefattura()
        For i As Integer = 0 To Me.DataGridView1.RowCount - 1
            Me.DataGridView1.Rows(i).Cells(1).Value = ControlloDecimali(Me.DataGridView1.Rows(i).Cells(1).Value.ToString).Replace(",", ".")
        Next
        ' The connection is closed only after riempirighefattura has run. The form then switches
        ' to TabPage1, and Button51 turns green with the edit label.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        TabControl1.SelectedTab = TabPage1
        Me.Button51.Text = "MODIFICA DOCUMENTO"
        Me.Button51.BackColor = Color.Green
    End Sub
End Class
