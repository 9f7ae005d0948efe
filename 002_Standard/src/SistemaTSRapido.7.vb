' Builds a live preview of the XML expense document that references 730_precompilata.xsd, and
' keeps it in step with the expense lines held in DataGridView2. CaricaDatiProprietario reads the
' owner's codes from the SistemaTSdati table into the shared fields that VisualXML later writes
' out. It also reads optional company details from DatiFatture. Every handler that edits the grid,
' the document number, the device field, the issue date or the card code calls VisualScontrino and
' then VisualXML, so both previews are rebuilt from scratch each time. The XML is kept in the
' shared TestoXML field and shown in TextBox8.
Partial Public Class SistemaTSRapido
    Inherits System.Windows.Forms.Form

    Private Sub VisualXML()

        Dim Mese1 As String = ""
        Dim Giorno1 As String = ""
        ' The preview box is emptied first, and TestoXML is restarted from the header on the next
        ' lines, so every call rebuilds the whole document instead of appending to the last one.
        TextBox8.Text = ""
        Dim indent As String = vbTab
        TestoXML = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbNewLine
        TestoXML += "<precompilata xsi:noNamespaceSchemaLocation=""730_precompilata.xsd"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & vbNewLine
        TestoXML += indent & "<opzionale1>" & opzionale1 & "</opzionale1>" & vbNewLine
        TestoXML += indent & "<opzionale2>" & opzionale2 & "</opzionale2>" & vbNewLine
        TestoXML += indent & "<opzionale3>" & opzionale3 & "</opzionale3>" & vbNewLine
        'qui iniziano i dati del proprietario
        TestoXML += indent & "<proprietario>" & vbNewLine
        TestoXML += indent & indent & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbNewLine
        TestoXML += indent & indent & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbNewLine
        TestoXML += indent & indent & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbNewLine
        ' The owner's fiscal code is written as whatever Crittografa returns, not as the raw value
        ' loaded by CaricaDatiProprietario.
        TestoXML += indent & indent & "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & vbNewLine
        TestoXML += indent & "</proprietario>" & vbNewLine
        ' qui iniziano i dati della singola spesa
        TestoXML += indent & "<documentoSpesa>" & vbNewLine
        TestoXML += indent & indent & "<idSpesa>" & vbNewLine
        TestoXML += indent & indent & indent & "<pIva>" & PivaP & "</pIva>" & vbNewLine

        'sistemazione mese
        If DateTimePicker1.Value.Month < 10 Then
            Mese1 = "0"
        Else
            Mese1 = ""
        End If
        'sistemazione giorno
        If DateTimePicker1.Value.Day < 10 Then
            Giorno1 = "0"
        Else
            Giorno1 = ""
        End If
        '------------------------------
        TestoXML += indent & indent & indent & "<dataEmissione>" & DateTimePicker1.Value.Year & "-" & Mese1 & DateTimePicker1.Value.Month & "-" & Giorno1 & DateTimePicker1.Value.Day & "</dataEmissione>" & vbNewLine
        '-----------------------------------------
        TestoXML += indent & indent & indent & "<numDocumentoFiscale>" & vbNewLine
        TestoXML += indent & indent & indent & indent & "<dispositivo>" & TextBox21.Text & "</dispositivo>" & vbNewLine
        TestoXML += indent & indent & indent & indent & "<numDocumento>" & TextBox23.Text & "</numDocumento>" & vbNewLine
        TestoXML += indent & indent & indent & "</numDocumentoFiscale>" & vbNewLine
        '-----------------------------------------
        TestoXML += indent & indent & "</idSpesa>" & vbNewLine

        'qui iniziano i dati del rimborso
        If Operazione = "R" Then
            TestoXML += indent & indent & "<idRimborso>" & vbNewLine
            TestoXML += indent & indent & indent & "<pIva>" & PivaP & "</pIva>" & vbNewLine
            '
            'sistemazione mese
            If DateTimePicker2.Value.Month < 10 Then
                Mese1 = "0"
            Else
                Mese1 = ""
            End If
            'sistemazione giorno
            If DateTimePicker2.Value.Day < 10 Then
                Giorno1 = "0"
            Else
                Giorno1 = ""
            End If
            '------------------------------
            TestoXML += indent & indent & indent & "<dataEmissione>" & DateTimePicker2.Value.Year & "-" & Mese1 & DateTimePicker2.Value.Month & "-" & Giorno1 & DateTimePicker2.Value.Day & "</dataEmissione>" & vbNewLine
            '
            TestoXML += indent & indent & indent & "<numDocumentoFiscale>" & vbNewLine
            TestoXML += indent & indent & indent & indent & "<dispositivo>" & TextBox9.Text & "</dispositivo>" & vbNewLine
            TestoXML += indent & indent & indent & indent & "<numDocumento>" & TextBox11.Text & "</numDocumento>" & vbNewLine
            TestoXML += indent & indent & indent & "</numDocumentoFiscale>" & vbNewLine
            TestoXML += indent & indent & "</idRimborso>" & vbNewLine
        End If

        'sistemazione mese
        If DateTimePicker3.Value.Month < 10 Then
            Mese1 = "0"
        Else
            Mese1 = ""
        End If
        'sistemazione giorno
        If DateTimePicker3.Value.Day < 10 Then
            Giorno1 = "0"
        Else
            Giorno1 = ""
        End If
        '------------------------------

        TestoXML += indent & indent & "<dataPagamento>" & DateTimePicker3.Value.Year & "-" & Mese1 & DateTimePicker3.Value.Month & "-" & Giorno1 & DateTimePicker3.Value.Day & "</dataPagamento>" & vbNewLine
        ' When the box is unchecked the flagPagamentoAnticipato element is left out entirely,
        ' rather than written with another value.
        If CheckBox1.Checked = True Then
            TestoXML += indent & indent & "<flagPagamentoAnticipato>1</flagPagamentoAnticipato>" & vbNewLine
        End If
        TestoXML += indent & indent & "<flagOperazione>" & Operazione & "</flagOperazione>" & vbNewLine
        ' The citizen code comes from TextBox20, which InserisciTesseraSanitaria leaves either
        ' empty or exactly 16 characters long.
        TestoXML += indent & indent & "<cfCittadino>" & Crittografa(TextBox20.Text) & "</cfCittadino>" & vbNewLine

        'qui iniziano i dati del documento di spesa
        'inserisce tutti i dettagli di ogni voce spesa subito dopo averli inseriti
        For i = 0 To Me.DataGridView2.RowCount - 1
            ' Column 2 holds the quantity, and each unit produces its own voceSpesa element. A row
            ' with quantity 3 and amount 12,50 yields three identical elements with importo 12.50,
            ' and a row with quantity 0 gives an upper bound of -1, so it writes nothing.
            For o = 0 To CInt(Me.DataGridView2(2, i).Value - 1)
                TestoXML += indent & indent & "<voceSpesa>" & vbNewLine
                TestoXML += indent & indent & indent & "<tipoSpesa>" & Me.DataGridView2(4, i).Value & "</tipoSpesa>" & vbNewLine
                ' Only the types TK and SR get a flagTipoSpesa: TK writes 1 and SR writes 2. Every
                ' other type code goes straight to importo.
                If Me.DataGridView2(4, i).Value = "TK" Or Me.DataGridView2(4, i).Value = "SR" Then
                    If Me.DataGridView2(4, i).Value = "TK" Then
                        TestoXML += indent & indent & indent & "<flagTipoSpesa>1</flagTipoSpesa>" & vbNewLine
                    Else
                        TestoXML += indent & indent & indent & "<flagTipoSpesa>2</flagTipoSpesa>" & vbNewLine
                    End If
                End If
                ' The amount is written with a dot as the decimal separator whatever the text
                ' held, so "7,30" becomes "7.30".
                TestoXML += indent & indent & indent & "<importo>" & Me.DataGridView2(3, i).Value.ToString.Replace(",", ".") & "</importo>" & vbNewLine
                TestoXML += indent & indent & "</voceSpesa>" & vbNewLine
            Next
        Next
        TestoXML += indent & "</documentoSpesa>" & vbNewLine
        '-----------------------------------------
        TestoXML += "</precompilata>"

        TextBox8.Text = TestoXML

    End Sub

    Private Sub CaricaDatiProprietario()
        ' Any failure in the queries below jumps to errorHandler, which shows a message and
        ' appends a line to Error.log.
        On Error GoTo errorHandler
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim nrecords As Integer
        Dim strQuery As String
        Dim objCommand As OleDb.OleDbCommand
        Dim objReader As OleDb.OleDbDataReader

        strQuery = "SELECT count(*) FROM SistemaTSdati"
        objCommand = New OleDb.OleDbCommand(strQuery, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        nrecords = CInt(objReader.Item(0))
        objReader.Close()
        ' With no owner row the form cannot build valid data. It closes the connection and offers
        ' to open SistemaTSdati, but only when Principale.TextBoxiAccount holds "0". It then
        ' closes itself whatever the user answers.
        If nrecords = 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If MsgBox("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS." & vbCrLf & _
                "Si vuole inserirli adesso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Principale.TextBoxiAccount.Text = "0" Then
                    SistemaTSdati.Close()
                    SistemaTSdati.MdiParent = Me.MdiParent
                    SistemaTSdati.Show()
                End If
            End If
            Me.Close()
            Exit Sub
        Else
            ' carica i dati
            strQuery = "SELECT * FROM SistemaTSdati Order By ID Desc"
            objCommand = New OleDb.OleDbCommand(strQuery, objConnection)
            objReader = objCommand.ExecuteReader
            objReader.Read()

            CodFiscP = objReader(1).ToString
            PivaP = objReader(2).ToString
            CodRegione = objReader(3).ToString
            CodASL = objReader(4).ToString
            CodSSA = objReader(5).ToString
            UsernameP = objReader(6).ToString
            PasswordP = objReader(7).ToString
            PinCodeP = objReader(8).ToString

            objReader.Close()
        End If

        ' Company data is optional. An empty DatiFatture table only produces an informational
        ' message and does not stop the form.
        strQuery = "SELECT count(*) FROM DatiFatture"
        Dim ObjCommand1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strQuery, objConnection)
        Dim objReader1 As OleDb.OleDbDataReader = ObjCommand1.ExecuteReader
        objReader1.Read()
        Dim nrecords1 As Integer = CInt(objReader1.Item(0))
        objReader1.Close()
        If nrecords1 = 0 Then
            MsgBox("I dati socetari non sono stati inseriti." & vbCrLf & _
                "Non compariranno nello scontrino ma non sono necessari per la trasmissione al Sistema TS.", MsgBoxStyle.Information)
        Else
            strQuery = "SELECT * FROM DatiFatture"
            Dim ObjCommand2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strQuery, objConnection)
            Dim objReader2 As OleDb.OleDbDataReader = ObjCommand2.ExecuteReader
            objReader2.Read()
            ' Each field is overwritten only by a non-empty column, so an earlier value survives a
            ' blank one. Only the first row returned is used.
            If objReader2(1).ToString <> "" Then RagSociale = objReader2(1).ToString
            If objReader2(2).ToString <> "" Then Indirizzo = objReader2(2).ToString
            If objReader2(3).ToString <> "" Then Nciv = objReader2(3).ToString
            If objReader2(4).ToString <> "" Then CAP = objReader2(4).ToString
            If objReader2(13).ToString <> "" Then Comune = objReader2(13).ToString
            If objReader2(9).ToString <> "" Then RegMinSanITCA = objReader2(9).ToString
            If objReader2(11).ToString <> "" Then Telefono = objReader2(11).ToString
            If objReader2(12).ToString <> "" Then Provincia = objReader2(12).ToString
            objReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errorHandler:
        ' The log line holds the day/month/year and hour:minute, the error number, Err.Erl, the
        ' form name and the description, and it is appended to Error.log in the application's
        ' startup folder.
        If Err.Number Then

            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" _
            & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & _
           DateTime.Now.Minute & " - Error Number: " & Err.Number & _
           " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            On Error GoTo 0
            Err.Clear()
        Else
            On Error GoTo 0
            Err.Clear()
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        InserisciTesseraSanitaria()
    End Sub

    Private Sub InserisciTesseraSanitaria()
        Dim tessera As String = InputBox("Strisciare la Tessera Sanitaria:", "Sistema Tessera Sanitaria")
        ' An empty result, which InputBox also returns on Cancel, leaves the current code
        ' untouched and skips the refresh.
        If tessera = "" Then Exit Sub
        TextBox20.Text = tessera
        ' The card reading is cut to its first 16 characters, and anything shorter is discarded: a
        ' 20-character swipe keeps the first 16, while a 15-character one blanks the field.
        If TextBox20.Text.Length > 16 Then
            TextBox20.Text = TextBox20.Text.Substring(0, 16)
        End If
        If TextBox20.Text.Length < 16 Then
            TextBox20.Text = ""
        End If
        If TextBox20.Text.Length = 16 Then
            ' A code that fails controlloCODFISC only triggers a warning. It stays in TextBox20
            ' and still goes into the XML.
            If controlloCODFISC(TextBox20.Text) = False Then
                MsgBox("Attenzione! Il Codice Fiscale non risulta corretto.", MsgBoxStyle.Exclamation)
            End If
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub TextBox23_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.Leave
        ' Spaces are stripped only when focus leaves the box. While typing, TextChanged still sees
        ' and previews the text with its spaces.
        TextBox23.Text = TextBox23.Text.ToString.Replace(" ", "")
    End Sub

    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged
        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        ' Clearing a non-numeric entry changes Text again, which raises this handler a second time
        ' with "". That second pass turns the box red and refreshes the previews again.
        If IsNumeric(TextBox21.Text) = False Then TextBox21.Text = ""
        If TextBox21.Text = "" Then
            TextBox21.BackColor = Color.Red
        Else
            TextBox21.BackColor = Color.White
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' A future issue date only raises a warning. The value is kept and the previews are still
        ' rebuilt.
        If Me.DateTimePicker1.Value > Date.Today Then
            MsgBox("Attenzione!!! La data inserita è superiore alla data odierna!!!", MsgBoxStyle.Exclamation)
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dim2 As String = Me.TextBox1.Text
        ' The loop runs from the current length up to 32 inclusive, so the description is padded
        ' to 33 characters: 10 characters get 23 spaces, 32 get one, and 33 or more get none.
        For g = Me.TextBox1.Text.Length To 32
            dim2 += " "
        Next
        Me.DataGridView2.Rows.Add(1)
        ' Column 0 holds the 1-based row number equal to the row's position. Button2 and Button3
        ' find rows by matching this number against TextBox7.
        Me.DataGridView2(0, Me.DataGridView2.RowCount - 1).Value = Me.DataGridView2.RowCount
        Me.DataGridView2(1, Me.DataGridView2.RowCount - 1).Value = dim2
        Me.DataGridView2(2, Me.DataGridView2.RowCount - 1).Value = Me.NumericUpDown1.Value
        Me.DataGridView2(3, Me.DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(Me.NumericUpDown2.Value)
        Me.DataGridView2(4, Me.DataGridView2.RowCount - 1).Value = Me.TextBox2.Text
        Me.DataGridView2(5, Me.DataGridView2.RowCount - 1).Value = Me.TextBox12.Text
        VisualScontrino()
        VisualXML()
        Beep()
        ' The input controls are reset only after the previews are rebuilt, because
        ' VisualScontrino and VisualXML read the grid, not these controls.
        CancInserimento()
    End Sub

    Private Sub CancInserimento()
        Me.TextBox1.Text = ""
        Me.NumericUpDown1.Value = 0
        Me.NumericUpDown2.Value = 0
        ' Resetting restores the default expense type "AA - Altre Spese" and a TextBox12 value of
        ' "0", ready for the next entry.
        Me.ComboBox2.SelectedItem = "AA - Altre Spese"
        Me.TextBox12.Text = "0"
    End Sub

    Private Sub CancSelezione()
        Me.TextBox7.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' An empty TextBox7 or "0" means no row is selected, since row numbers start at 1.
        If Me.TextBox7.Text = "" Or Me.TextBox7.Text = "0" Then Exit Sub
        Dim dim2 As String = Me.TextBox1.Text
        For g = Me.TextBox1.Text.Length To 32
            dim2 += " "
        Next
        ' The loop does not stop at the first match, so every row whose number equals TextBox7
        ' gets the new values, with the same 33-character padding used when adding.
        For i = 0 To Me.DataGridView2.RowCount - 1
            If Me.DataGridView2(0, i).Value = Me.TextBox7.Text Then
                Me.DataGridView2(1, i).Value = dim2
                Me.DataGridView2(2, i).Value = Me.NumericUpDown1.Value
                Me.DataGridView2(3, i).Value = Principale.ControlloDecimali(Me.NumericUpDown2.Value)
                Me.DataGridView2(4, i).Value = Me.TextBox2.Text
                Me.DataGridView2(5, i).Value = Me.TextBox12.Text
            End If
        Next
        VisualScontrino()
        VisualXML()
        MsgBox("Dati Modificati.", MsgBoxStyle.Information)
        CancInserimento()
        CancSelezione()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Me.TextBox7.Text = "" Then Exit Sub
        For i = 0 To Me.DataGridView2.RowCount - 1
            If Me.DataGridView2(0, i).Value = Me.TextBox7.Text Then
                ' After the removal the remaining rows are renumbered from 1, so the numbers again
                ' match their positions.
                Me.DataGridView2.Rows.RemoveAt(i)
                For o = 0 To Me.DataGridView2.RowCount - 1
                    Me.DataGridView2(0, o).Value = o + 1
                Next
                ' Leaving at once is required: after renumbering, the row that moved into position
                ' i carries the same number as the deleted one and would also be removed. The loop
                ' bound was also fixed before the row count shrank.
                Exit For
            End If
        Next
        VisualScontrino()
        VisualXML()
        MsgBox("Dati Eliminati.", MsgBoxStyle.Information)
        CancInserimento()
        CancSelezione()
    End Sub

End Class
