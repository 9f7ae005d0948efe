Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography

Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox

#Region "Controlli"
    ''' <summary>
    ''' Checks the 16th character (index 15) of an Italian tax code against the check letter
    ''' computed from the first 15. The string must be at least 16 characters long, or Chars throws.
    ''' Letters count only in upper case, and any character outside 0-9 and A-Z adds nothing. No
    ''' return type is declared, so the Boolean comes back as Object.
    ''' </summary>
    Public Function controlloCODFISC(ByVal stringa As String) 'Consente il controllo del Codice Fiscale
        Dim CaratteriDispari As Integer
        Dim CaratteriPari As Integer
        Dim Somma As Integer = 0
        Dim Controllo As Integer = 0
        Dim i As Integer
        ' Indices 1, 3, ..., 13 (the 2nd, 4th, ... 14th characters) score digits at face value and
        ' letters A=0 through Z=25.
        For i = 1 To 13 Step 2
            Select Case stringa.Chars(i)
                Case "0"
                    CaratteriDispari += 0
                Case "1"
                    CaratteriDispari += 1
                Case "2"
                    CaratteriDispari += 2
                Case "3"
                    CaratteriDispari += 3
                Case "4"
                    CaratteriDispari += 4
                Case "5"
                    CaratteriDispari += 5
                Case "6"
                    CaratteriDispari += 6
                Case "7"
                    CaratteriDispari += 7
                Case "8"
                    CaratteriDispari += 8
                Case "9"
                    CaratteriDispari += 9
                Case "A"
                    CaratteriDispari += 0
                Case "B"
                    CaratteriDispari += 1
                Case "C"
                    CaratteriDispari += 2
                Case "D"
                    CaratteriDispari += 3
                Case "E"
                    CaratteriDispari += 4
                Case "F"
                    CaratteriDispari += 5
                Case "G"
                    CaratteriDispari += 6
                Case "H"
                    CaratteriDispari += 7
                Case "I"
                    CaratteriDispari += 8
                Case "J"
                    CaratteriDispari += 9
                Case "K"
                    CaratteriDispari += 10
                Case "L"
                    CaratteriDispari += 11
                Case "M"
                    CaratteriDispari += 12
                Case "N"
                    CaratteriDispari += 13
                Case "O"
                    CaratteriDispari += 14
                Case "P"
                    CaratteriDispari += 15
                Case "Q"
                    CaratteriDispari += 16
                Case "R"
                    CaratteriDispari += 17
                Case "S"
                    CaratteriDispari += 18
                Case "T"
                    CaratteriDispari += 19
                Case "U"
                    CaratteriDispari += 20
                Case "V"
                    CaratteriDispari += 21
                Case "W"
                    CaratteriDispari += 22
                Case "X"
                    CaratteriDispari += 23
                Case "Y"
                    CaratteriDispari += 24
                Case "Z"
                    CaratteriDispari += 25
            End Select
        Next i
        ' Indices 0, 2, ..., 14 (the 1st, 3rd, ... 15th characters) use the standard's irregular
        ' table. The same character can score differently by position: "0" adds 1 here but 0 in
        ' the loop above.
        For i = 0 To 14 Step 2
            Select Case stringa.Chars(i)
                Case "0"
                    CaratteriPari += 1
                Case "1"
                    CaratteriPari += 0
                Case "2"
                    CaratteriPari += 5
                Case "3"
                    CaratteriPari += 7
                Case "4"
                    CaratteriPari += 9
                Case "5"
                    CaratteriPari += 13
                Case "6"
                    CaratteriPari += 15
                Case "7"
                    CaratteriPari += 17
                Case "8"
                    CaratteriPari += 19
                Case "9"
                    CaratteriPari += 21
                Case "A"
                    CaratteriPari += 1
                Case "B"
                    CaratteriPari += 0
                Case "C"
                    CaratteriPari += 5
                Case "D"
                    CaratteriPari += 7
                Case "E"
                    CaratteriPari += 9
                Case "F"
                    CaratteriPari += 13
                Case "G"
                    CaratteriPari += 15
                Case "H"
                    CaratteriPari += 17
                Case "I"
                    CaratteriPari += 19
                Case "J"
                    CaratteriPari += 21
                Case "K"
                    CaratteriPari += 2
                Case "L"
                    CaratteriPari += 4
                Case "M"
                    CaratteriPari += 18
                Case "N"
                    CaratteriPari += 20
                Case "O"
                    CaratteriPari += 11
                Case "P"
                    CaratteriPari += 3
                Case "Q"
                    CaratteriPari += 6
                Case "R"
                    CaratteriPari += 8
                Case "S"
                    CaratteriPari += 12
                Case "T"
                    CaratteriPari += 14
                Case "U"
                    CaratteriPari += 16
                Case "V"
                    CaratteriPari += 10
                Case "W"
                    CaratteriPari += 22
                Case "X"
                    CaratteriPari += 25
                Case "Y"
                    CaratteriPari += 24
                Case "Z"
                    CaratteriPari += 23
            End Select
        Next i
        Somma = CaratteriDispari + CaratteriPari
        ' Only the remainder is kept. For example, a sum of 60 leaves 8, which requires the letter
        ' "I".
        Math.DivRem(Somma, 26, Controllo)
        ' Remainders 0 to 25 map in order to the letters A to Z.
        Select Case Controllo
            Case 0
                If (stringa.Chars(15) = "A") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 1
                If (stringa.Chars(15) = "B") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 2
                If (stringa.Chars(15) = "C") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 3
                If (stringa.Chars(15) = "D") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 4
                If (stringa.Chars(15) = "E") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 5
                If (stringa.Chars(15) = "F") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 6
                If (stringa.Chars(15) = "G") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 7
                If (stringa.Chars(15) = "H") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 8
                If (stringa.Chars(15) = "I") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 9
                If (stringa.Chars(15) = "J") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 10
                If (stringa.Chars(15) = "K") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 11
                If (stringa.Chars(15) = "L") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 12
                If (stringa.Chars(15) = "M") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 13
                If (stringa.Chars(15) = "N") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 14
                If (stringa.Chars(15) = "O") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 15
                If (stringa.Chars(15) = "P") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 16
                If (stringa.Chars(15) = "Q") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 17
                If (stringa.Chars(15) = "R") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 18
                If (stringa.Chars(15) = "S") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 19
                If (stringa.Chars(15) = "T") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 20
                If (stringa.Chars(15) = "U") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 21
                If (stringa.Chars(15) = "V") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 22
                If (stringa.Chars(15) = "W") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 23
                If (stringa.Chars(15) = "X") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 24
                If (stringa.Chars(15) = "Y") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case 25
                If (stringa.Chars(15) = "Z") Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case Else
                Return (False)
        End Select
    End Function
    ''' <summary>
    ''' Shows the meaning of each expense type code. Nothing on the form changes.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Stringa As String = ""
        Stringa = "Il Campo assume i seguenti valori:" & vbNewLine & vbNewLine
        Stringa &= "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbNewLine & vbNewLine
        Stringa &= "FC = Farmaco, anche omeopatico" & vbNewLine & vbNewLine
        Stringa &= "FV = Farmaco per uso veterinario" & vbNewLine & vbNewLine
        Stringa &= "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbNewLine & vbNewLine
        Stringa &= "SP = Prestazioni Sanitarie" & vbNewLine & vbNewLine
        Stringa &= "AD = Acquisto o affitto di dispositivo medico CE" & vbNewLine & vbNewLine
        Stringa &= "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbNewLine & vbNewLine
        Stringa &= "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbNewLine & vbNewLine
        Stringa &= "CT = Cure Termali" & vbNewLine & vbNewLine
        Stringa &= "PI = Protesica e integrativa" & vbNewLine & vbNewLine
        Stringa &= "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbNewLine & vbNewLine
        Stringa &= "AA = Altre spese" & vbNewLine & vbNewLine
        MsgBox(Stringa, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only warns: a future DateTimePicker0 value is kept, and both previews are refreshed
        ' either way.
        If DateTimePicker0.Value > Date.Today Then MsgBox("Attenzione!!! La data inserita è superiore alla data odierna!!!", MsgBoxStyle.Exclamation)
        VisualScontrino()
        VisualXML()
    End Sub
    Private Sub NumericUpDown2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Selects from the start for the length of the text ControlloDecimali returns, so the next
        ' keystrokes replace that text.
        NumericUpDown2.Select(0, Principale.ControlloDecimali(NumericUpDown2.Value).Length)
    End Sub
    Private Sub NumericUpDown1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        NumericUpDown1.Select(0, Principale.ControlloDecimali(NumericUpDown1.Value).Length)
    End Sub

#End Region
#Region "Variazione"
    Private Sub DateTimePicker1_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The date counts as modified only after a document has finished loading, so dates set in
        ' code while loading are ignored.
        If PrimaApertura = 1 Then VariazioneData = 1
        VisualScontrino()
        VisualXML()
    End Sub
    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox9.Checked Then
            DateTimePicker2.Visible = True
        Else
            ' When unchecked, the payment date goes back to the document date, so the hidden
            ' picker never keeps a different date.
            DateTimePicker2.Visible = False
            DateTimePicker2.Value = DateTimePicker1.Value
        End If
        ' Same rule as for the date: only changes made after loading mark the prepayment as
        ' modified.
        If PrimaApertura = 1 Then VariazionePagant = 1
        VisualScontrino()
        VisualXML()
    End Sub
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Answering No leaves the current selection and its edits untouched. Otherwise the row is
        ' loaded and both previews are refreshed.
        If ModificheNonSalvate() Then
            If MsgBox("Alcune modifiche non sono state salvate e andranno perse. Procedere ugualmente?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        SelezionaDaLista()
        VisualScontrino()
        VisualXML()
    End Sub
    Private Sub SelezionaDaListaVariazione()
        ' Cleared first so that setting DateTimePicker1 and CheckBox9 below does not raise the
        ' change flags. It is set back to 1 at the end.
        PrimaApertura = 0
        ResetSelezione()
        Dim comando As OleDb.OleDbCommand
        Dim lettore As OleDb.OleDbDataReader
        ' Spaces are removed for display only. Protocollo below keeps the raw value of column 6.
        TextBox23.Text = DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value.ToString.Replace(" ", "") '-Generato Automaticamente
        TextBox20.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value '-Scelta
        TextBox2.Text = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value '-Scelta
        TextBox6.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value '-Consigliato
        TextBox3.Text = "N° " & DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value & " Del " & DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Value '-Consigliato
        DateTimePicker1.Value = DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Value '-Scelta
        Operazione = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value '-Scelta
        Protocollo = DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value
        ' The payment date defaults to the document date. The prepayment query below may replace
        ' it.
        DateTimePicker2.Value = DateTimePicker1.Value
        ' TextBox17 starts as the column 1 value and is used as IDDocInvio in the refund lookup.
        ' That lookup overwrites it with the stored value.
        TextBox17.Text = TextBox6.Text
        ' Each query opens the connection only if it is closed and closes it afterwards, so on the
        ' normal path the method leaves it closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Expects a row for this IDOperazione. The result of Read is not checked, so with no row,
        ' reading Item throws.
        comando = New OleDb.OleDbCommand("SELECT NumeroCassa,IDOperazione FROM StoricoListaVenditeVariazione WHERE IDOperazione=?", objConnection)
        comando.Parameters.AddWithValue("?", DataGridView1.Item(9, DataGridView1.CurrentRow.Index).Value)
        lettore = comando.ExecuteReader
        lettore.Read()
        TextBox21.Text = lettore.Item(0)
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Stays disabled unless column 10 holds a number, which is the case only when an outcome
        ' row is looked up below.
        CheckBox9.Enabled = False
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comando = New OleDb.OleDbCommand("SELECT PagAnticipato,ID,DataPagamento FROM SistemaTSGestione WHERE ID=?", objConnection)
        comando.Parameters.AddWithValue("?", DataGridView1.Item(9, DataGridView1.CurrentRow.Index).Value)
        lettore = comando.ExecuteReader
        lettore.Read()
        ' Only the exact text "SI" means prepaid and takes the stored DataPagamento. Any other
        ' value keeps the payment date equal to the document date.
        If lettore.Item(0) = "SI" Then
            CheckBox9.Checked = True
            DateTimePicker2.Value = lettore.Item(2)
        Else
            CheckBox9.Checked = False
            DateTimePicker2.Value = DateTimePicker1.Value
        End If
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Refund details are read only when TextBox4 holds exactly "Rimborso". Otherwise Button16
        ' is hidden.
        If TextBox4.Text = "Rimborso" Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' Any failure here, including no matching row, fills the text fields with "errore" and
            ' the two IDs with "0" instead of stopping the load.
            Try
                comando = New OleDb.OleDbCommand("SELECT * FROM SistemaTSRimborso WHERE IDDocInvio=? AND TipoDocRimborso=?", objConnection)
                comando.Parameters.AddWithValue("?", TextBox17.Text)
                comando.Parameters.AddWithValue("?", TextBox2.Text)
                lettore = comando.ExecuteReader
                lettore.Read()
                TextBox16.Text = lettore.Item(7) '-IDSistemaTSEsito
                TextBox8.Text = lettore.Item(6) '-DescErrore
                TextBox5.Text = lettore.Item(5) '- CodScarto
                Dim data3 As Date = lettore.Item(4) '-DataScarto
                Dim Stringadata3 As String
                Dim Stringadata4 As String
                ' Month and day are zero-padded to give year-MM-dd. For example, month 3 and day 7
                ' end in "-03-07".
                If data3.Month < 10 Then
                    Stringadata3 = "0"
                Else
                    Stringadata3 = ""
                End If
                If data3.Day < 10 Then
                    Stringadata4 = "0"
                Else
                    Stringadata4 = ""
                End If
                TextBox15.Text = data3.Year & "-" & Stringadata3 & data3.Month & "-" & Stringadata4 & data3.Day '- DataScarto
                TextBox17.Text = lettore.Item(2) '-IDDocInvio
                TextBox18.Text = lettore.Item(0) '-Lotto
                lettore.Close()
            Catch ex As Exception
                TextBox16.Text = "errore"
                TextBox8.Text = "errore"
                TextBox5.Text = "errore"
                TextBox15.Text = "errore"
                TextBox17.Text = "0"
                TextBox18.Text = "0"
            End Try
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Per confermare il Documento da Rimborsare premere il tasto 'OK'.", MsgBoxStyle.Information)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            Button16.Visible = False
        End If
        ' The outcome section loads only when column 10 is numeric. Its value is passed as a
        ' string to match Protocollo.
        If IsNumeric(DataGridView1.Item(10, DataGridView1.CurrentRow.Index).Value) Then
            CheckBox9.Enabled = True
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            comando = New OleDb.OleDbCommand("SELECT * FROM SistemaTSEsito WHERE Protocollo=?", objConnection)
            comando.Parameters.AddWithValue("?", CStr(DataGridView1.Item(10, DataGridView1.CurrentRow.Index).Value))
            lettore = comando.ExecuteReader
            lettore.Read()
            TextBox28.Text = lettore.Item(1) '-DataInvio
            TextBox30.Text = lettore.Item(2) '-DataScarto
            TextBox31.Text = lettore.Item(3) '-CodScarto
            TextBox29.Text = lettore.Item(4) '-DescErrore
            ' When column 7 has a value, columns 7 and 8 give the code and description. Otherwise
            ' the code comes from column 5 and the description is left empty.
            If lettore.Item(7).ToString <> "" Then
                TextBox32.Text = lettore.Item(7) '-CodErrore
                TextBox33.Text = lettore.Item(8) '-DescErrore
            Else
                TextBox32.Text = lettore.Item(5) '-CodErrore
                TextBox33.Text = ""
            End If
            lettore.Close()
            EsplicitaErrore()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        ' From here on, date and prepayment edits set the change flags.
        PrimaApertura = 1
        RiempiListaDettaglioDocumentoVariazione()
    End Sub
#End Region
End Class
