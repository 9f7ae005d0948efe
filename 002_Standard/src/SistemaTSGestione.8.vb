Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Web.HttpUtility
Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox

    Private Sub VisualXML() 'CREO XML
        Dim Ora As String = ""
        Dim Min As String = ""
        ' The preview is emptied first and only refilled at the end with the complete document.
        TextBox27.Text = ""
        Dim riga As String = vbTab
        TestoXML = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbNewLine
        TestoXML = TestoXML & "<precompilata xsi:noNamespaceSchemaLocation=""730_precompilata.xsd"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & vbNewLine
        TestoXML = TestoXML & riga & "<opzionale1>" & opzionale1 & "</opzionale1>" & vbNewLine
        TestoXML = TestoXML & riga & "<opzionale2>" & opzionale2 & "</opzionale2>" & vbNewLine
        TestoXML = TestoXML & riga & "<opzionale3>" & opzionale3 & "</opzionale3>" & vbNewLine
        TestoXML = TestoXML & riga & "<proprietario>" & vbNewLine
        TestoXML = TestoXML & riga & riga + "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbNewLine
        TestoXML = TestoXML & riga & riga + "<codiceAsl>" & CodASL & "</codiceAsl>" & vbNewLine
        TestoXML = TestoXML & riga & riga + "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbNewLine
        ' The owner's fiscal code goes through Crittografa, so the plain value from SistemaTSdati
        ' never appears in the XML.
        TestoXML = TestoXML & riga & riga + "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & vbNewLine
        TestoXML = TestoXML & riga & "</proprietario>" & vbNewLine
        TestoXML = TestoXML & riga & "<documentoSpesa>" & vbNewLine
        TestoXML = TestoXML & riga & riga & "<idSpesa>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga + "<pIva>" & PivaP & "</pIva>" & vbNewLine
        ' Ora and Min hold the leading zero for month and day, so month 3 and day 5 give "-03-05".
        ' Values of 10 or more get no padding.
        If DateTimePicker1.Value.Month < 10 Then
            Ora = "0"
        Else
            Ora = ""
        End If
        If DateTimePicker1.Value.Day < 10 Then
            Min = "0"
        Else
            Min = ""
        End If
        TestoXML = TestoXML & riga & riga & riga + "<dataEmissione>" & DateTimePicker1.Value.Year & "-" & Ora & DateTimePicker1.Value.Month & "-" & Min & DateTimePicker1.Value.Day & "</dataEmissione>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga + "<numDocumentoFiscale>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga & riga + "<dispositivo>" & TextBox21.Text & "</dispositivo>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga & riga + "<numDocumento>" & TextBox23.Text & "</numDocumento>" & vbNewLine
        TestoXML = TestoXML & riga & riga & riga + "</numDocumentoFiscale>" & vbNewLine
        TestoXML = TestoXML & riga & riga + "</idSpesa>" & vbNewLine
        ' The idRimborso block is written only for operation R. It points to the original receipt
        ' in TextBox12, TextBox14 and TextBox13, and TextBox12 goes in as typed, without the date
        ' formatting used for dataEmissione.
        If Operazione = "R" Then
            TestoXML = TestoXML & riga & riga + "<idRimborso>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga + "<pIva>" & PivaP & "</pIva>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga + "<dataEmissione>" & TextBox12.Text & "</dataEmissione>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga + "<numDocumentoFiscale>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga & riga + "<dispositivo>" & TextBox14.Text & "</dispositivo>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga & riga + "<numDocumento>" & TextBox13.Text & "</numDocumento>" & vbNewLine
            TestoXML = TestoXML & riga & riga & riga + "</numDocumentoFiscale>" & vbNewLine
            TestoXML = TestoXML & riga & riga + "</idRimborso>" & vbNewLine
        End If
        If DateTimePicker2.Value.Month < 10 Then
            Ora = "0"
        Else
            Ora = ""
        End If
        If DateTimePicker2.Value.Day < 10 Then
            Min = "0"
        Else
            Min = ""
        End If
        TestoXML = TestoXML & riga & riga + "<dataPagamento>" & DateTimePicker2.Value.Year & "-" & Ora & DateTimePicker2.Value.Month & "-" & Min & DateTimePicker2.Value.Day & "</dataPagamento>" & vbNewLine
        ' The flag element is left out entirely when the box is unchecked, rather than written as
        ' 0.
        If CheckBox9.Checked = True Then
            TestoXML = TestoXML & riga & riga & "<flagPagamentoAnticipato>1</flagPagamentoAnticipato>" & vbNewLine
        End If
        TestoXML = TestoXML & riga & riga + "<flagOperazione>" & Operazione & "</flagOperazione>" & vbNewLine
        ' The patient's fiscal code is also passed through Crittografa before it is written.
        TestoXML = TestoXML & riga & riga + "<cfCittadino>" & Crittografa(TextBox20.Text) & "</cfCittadino>" & vbNewLine
        For r As Integer = 0 To DataGridView2.RowCount - 1
            ' Each grid row is written once per unit in column 2, and every copy carries the
            ' column 3 amount. A quantity of 3 gives three identical voceSpesa blocks, and a
            ' quantity of 0 gives none.
            For y As Integer = 0 To DataGridView2(2, r).Value - 1
                TestoXML = TestoXML & riga & riga & "<voceSpesa>" & vbNewLine
                ' A null cell makes ToString throw, so the Try falls back to type AA, as it does
                ' when the cell is blank after removing doubled spaces.
                Try
                    If DataGridView2(4, r).Value.ToString.Replace("  ", "") <> "" Then
                        TestoXML = TestoXML & riga & riga & riga + "<tipoSpesa>" & DataGridView2(4, r).Value & "</tipoSpesa>" & vbNewLine
                    Else
                        TestoXML = TestoXML & riga & riga & riga + "<tipoSpesa>AA</tipoSpesa>" & vbNewLine
                    End If
                Catch ex As Exception
                    TestoXML = TestoXML & riga & riga & riga + "<tipoSpesa>AA</tipoSpesa>" & vbNewLine
                End Try
                ' Only TK and SR get a flagTipoSpesa: 1 for TK and 2 for SR. Other types have no
                ' flag element.
                If DataGridView2(4, r).Value = "TK" Or DataGridView2(4, r).Value = "SR" Then
                    If DataGridView2(4, r).Value = "TK" Then
                        TestoXML = TestoXML & riga & riga & riga + "<flagTipoSpesa>1</flagTipoSpesa>" & vbNewLine
                    Else
                        TestoXML = TestoXML & riga & riga & riga + "<flagTipoSpesa>2</flagTipoSpesa>" & vbNewLine
                    End If
                End If
                ' The XML needs a point as the decimal separator, so "12,50" from the grid becomes
                ' "12.50".
                TestoXML = TestoXML & riga & riga & riga + "<importo>" & DataGridView2(3, r).Value.ToString.Replace(",", ".") & "</importo>" & vbNewLine
                TestoXML = TestoXML & riga & riga & "</voceSpesa>" & vbNewLine
            Next
        Next
        TestoXML = TestoXML & riga & "</documentoSpesa>" & vbNewLine
        TestoXML = TestoXML & "</precompilata>"
        TextBox27.Text = TestoXML
    End Sub
    Private Sub CaricaDatiProprietario()
        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim query As String = "SELECT count(*) FROM SistemaTSdati"
            Dim command As New OleDbCommand(query, objConnection)
            Dim reader As OleDbDataReader = command.ExecuteReader
            Dim count As Integer
            reader.Read()
            count = reader(0)
            reader.Close()
            ' Without a SistemaTS data row nothing can be sent. The form closes whatever the
            ' answer, and the data form opens only when Principale.TextBoxiAccount.Text is "0".
            If count = 0 Then
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                If MsgBox("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS." & vbNewLine & "Si vuole inserirli adesso?", vbYesNo) = vbYes Then
                    If Principale.TextBoxiAccount.Text = "0" Then
                        SistemaTSdati.Close()
                        SistemaTSdati.MdiParent = Me
                        SistemaTSdati.Show()
                    End If
                End If
                Me.Close()
            Else
                ' Sorting by ID descending means the single Read picks the row with the highest
                ' ID. Fields are taken by position, columns 1 to 8.
                query = "SELECT * FROM SistemaTSdati Order By ID Desc"
                Dim commandd As New OleDbCommand(query, objConnection)
                Dim readerr As OleDbDataReader = commandd.ExecuteReader
                readerr.Read()
                CodFiscP = readerr(1).ToString
                PivaP = readerr(2).ToString
                CodRegione = readerr(3).ToString
                CodASL = readerr(4).ToString
                CodSSA = readerr(5).ToString
                UsernameP = readerr(6).ToString
                PasswordP = readerr(7).ToString
                PinCodeP = readerr(8).ToString
                readerr.Close()
            End If
            Dim query2 As String = "SELECT count(*) FROM DatiFatture"
            Dim command2 As New OleDbCommand(query2, objConnection)
            Dim reader2 As OleDbDataReader = command2.ExecuteReader
            Dim count2 As Integer
            reader2.Read()
            count2 = reader2(0)
            reader2.Close()
            ' Missing company data only affects the receipt, so this is a notice and loading
            ' continues.
            If count2 = 0 Then
                MsgBox("I dati socetari non sono stati inseriti." & vbNewLine & "Non compariranno nello scontrino ma non sono necessari per la trasmissione al Sistema TS.", MsgBoxStyle.Information)
            Else
                ' Only the first DatiFatture row is read. Each field is overwritten only when
                ' non-empty, so a blank column keeps whatever the variable already held.
                query2 = "SELECT * FROM DatiFatture"
                Dim commandd As New OleDbCommand(query2, objConnection)
                Dim readerr As OleDbDataReader = commandd.ExecuteReader
                readerr.Read()
                If readerr(1).ToString <> "" Then
                    RagSociale = readerr(1).ToString
                End If
                If readerr(2).ToString <> "" Then
                    Indirizzo = readerr(2).ToString
                End If
                If readerr(3).ToString <> "" Then
                    Nciv = readerr(3).ToString
                End If
                If readerr(4).ToString <> "" Then
                    CAP = readerr(4).ToString
                End If
                If readerr(13).ToString <> "" Then
                    Comune = readerr(13).ToString
                End If
                If readerr(9).ToString <> "" Then
                    RegMinSanITCA = readerr(9).ToString
                End If
                If readerr(11).ToString <> "" Then
                    Telefono = readerr(11).ToString
                End If
                If readerr(12).ToString <> "" Then
                    Provincia = readerr(12).ToString
                End If
                readerr.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                'MEMORIZZA ERRORE SU FILE
                File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                'MEMORIZZA ERRORE SU FILE
                File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Any single change flag set to 1 counts as an unsaved edit. The flags are only raised by the
    ''' TextChanged handlers.
    ''' </summary>
    Function ModificheNonSalvate() As Boolean 'QUESTA SERVE PER DIRE SE SI HANNO DELLE MODIFICHE IN CORSO CHE OBBLIGANO L'UTENTE A CONFERMARLE  O CHE POSSONO ESSERE CANCELLATE
        If VariazioneTesseraSanitaria = 1 Then
            Return True
        End If
        If VariazioneNumScontrino = 1 Then
            Return True
        End If
        If VariazioneNumCassa = 1 Then
            Return True
        End If
        If VariazioneData = 1 Then
            Return True
        End If
        If VariazionePagant = 1 Then
            Return True
        End If
        Return False
    End Function
    Private Sub TextBox23_TextChanged(sender As Object, e As EventArgs)
        ' While PrimaApertura is not 1, text changes do not count as user edits, so filling the
        ' fields does not mark the form as changed.
        If PrimaApertura = 1 Then
            VariazioneNumScontrino = 1
        End If
        ' A red background marks the required receipt number as missing.
        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White
        End If
        VisualScontrino()
        VisualXML()
    End Sub
    Private Sub TextBox21_TextChanged(sender As Object, e As EventArgs)
        If PrimaApertura = 1 Then
            VariazioneNumCassa = 1
        End If
        ' Non-numeric input is cleared. The cleared text raises this handler once more, and that
        ' pass leaves it empty and red.
        If IsNumeric(TextBox21.Text) = False Then
            TextBox21.Text = ""
        End If
        If TextBox21.Text = "" Then
            TextBox21.BackColor = Color.Red
        Else
            TextBox21.BackColor = Color.White
        End If
        VisualScontrino()
        VisualXML()
    End Sub
    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Enter (code 13) starts the card swipe, as Button6 does.
        If Asc(e.KeyChar) = 13 Then
            InserisciTesseraSanitaria()
        End If
    End Sub
    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs)
        If PrimaApertura = 1 Then
            VariazioneTesseraSanitaria = 1
        End If
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs)
        InserisciTesseraSanitaria()
    End Sub
    Private Sub InserisciTesseraSanitaria()
        ' A card can only be attached once a document is selected in TextBox6.
        If TextBox6.Text = "" Then
            MsgBox("Prima di poter inserire una Tessera Sanitaria è necessario aver selezionato un Documento.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim Sanitaria As String = InputBox("Strisciare la Tessera Sanitaria:", "Sistema Tessera Sanitaria")
        ' Cancelling the input box returns an empty string, so the current code stays unchanged.
        If Sanitaria = "" Then
            Exit Sub
        End If
        ' Setting the text raises TextBox20_TextChanged, which marks the card as changed when
        ' PrimaApertura is 1.
        TextBox20.Text = Sanitaria
        ' The swipe can return more than the 16 characters of a fiscal code, so only the first 16
        ' are kept. Shorter input is discarded.
        If TextBox20.Text.Length > 16 Then
            TextBox20.Text = TextBox20.Text.Substring(0, 16)
        End If
        If TextBox20.Text.Length < 16 Then
            TextBox20.Text = ""
        End If
        ' A code that fails the check only produces a warning and is still kept and used.
        If TextBox20.Text.Length = 16 AndAlso controlloCODFISC(TextBox20.Text) = False Then
            MsgBox("Attenzione! Il Codice Fiscale non risulta corretto.", MsgBoxStyle.Exclamation)
        End If
        ' The receipt and the XML preview are rebuilt so they show the new card.
        VisualScontrino()
        VisualXML()
    End Sub
End Class
