' Fills and checks the fields of the customer card form. A barcode in TextBox19 fills product
' boxes from the Merce or Listini table, EAN-13 and UPC-A check digits are validated, and the next
' free loyalty card number is generated. Count queries on Scadenzario for the current ID, and on
' Table19 in the Access file, drive checkboxes, button visibility and panel enabling. Most
' database methods open the shared objConnection (or objConnection2) if it is closed and close it
' before returning, so each call stands alone. Any order of calls works.
Imports System.IO

Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the barcode typed in TextBox19 in Listini through objConnection2 and copies seven
    ''' columns of the first matching row into TextBox11 to TextBox17, or warns when no row matches.
    ''' </summary>
    Private Sub riempicampidalistini()
        On Error GoTo L0
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta
        ' The count comes first so the form can warn about a missing code instead of reading from
        ' an empty result; with duplicate codes only the first row read is used.
        strSQL = "SELECT count(*) FROM Listini WHERE CODBAR=?"
        objCommand = New OleDb.OleDbCommand(strSQL, objConnection2)
        objCommand.Parameters.AddWithValue("?", TextBox19.Text)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()
        If qta > 0 Then
            strSQL = "SELECT * FROM Listini WHERE CODBAR=?"
            Dim objCommand3 As Common.DbCommand
            Dim objDataReader3 As Common.DbDataReader
            objCommand3 = New OleDb.OleDbCommand(strSQL, objConnection2)
            objCommand3.Parameters.AddWithValue("?", TextBox19.Text)
            objDataReader3 = objCommand3.ExecuteReader
            objDataReader3.Read()
            ' Columns are taken by ordinal position from SELECT *, so reordering the Listini
            ' columns changes which value lands in each box.
            TextBox11.Text = objDataReader3(12).ToString
            TextBox12.Text = objDataReader3(2).ToString
            TextBox13.Text = objDataReader3(3).ToString
            TextBox14.Text = objDataReader3(4).ToString
            TextBox15.Text = objDataReader3(5).ToString
            TextBox16.Text = objDataReader3(7).ToString
            TextBox17.Text = objDataReader3(6).ToString
            objDataReader3.Close()


        Else
            MsgBox("Merce non presente.", MsgBoxStyle.Exclamation)
        End If
        ' A successful run also falls through to L0, where Err.Number is 0 and nothing else
        ' happens.
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
L0:
        ' Any failing statement jumps here: the connection is closed, a message is shown and one
        ' line is appended to the log.
        If Err.Number <> 0 Then
            If objConnection2.State <> ConnectionState.Closed Then
                objConnection2.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' The log sits beside the executable and grows by one line per error, with
            ' day/month/year, hour:minute, error number and description.
            Dim filePath = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as riempicampidalistini but against Merce, through objConnection and
    ''' NuovoComando, with its own column ordinals.
    ''' </summary>
    Private Sub riempicampidamerce()
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta
        strSQL = "SELECT count(*) FROM Merce WHERE CODBAR=?"
        objCommand = NuovoComando(objConnection, strSQL)
        objCommand.Parameters.AddWithValue("?", TextBox19.Text)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()
        If qta > 0 Then
            strSQL = "SELECT * FROM Merce WHERE CODBAR=?"
            Dim objCommand3 As Common.DbCommand
            Dim objDataReader3 As Common.DbDataReader
            objCommand3 = NuovoComando(objConnection, strSQL)
            objCommand3.Parameters.AddWithValue("?", TextBox19.Text)
            objDataReader3 = objCommand3.ExecuteReader
            objDataReader3.Read()
            ' Merce ordinals differ from Listini (for example TextBox11 takes column 17 here and
            ' column 12 there), so the two lookups fill the same boxes from different layouts.
            TextBox11.Text = objDataReader3(17).ToString
            TextBox12.Text = objDataReader3(7).ToString
            TextBox13.Text = objDataReader3(3).ToString
            TextBox14.Text = objDataReader3(5).ToString
            TextBox15.Text = objDataReader3(10).ToString
            TextBox16.Text = objDataReader3(11).ToString
            TextBox17.Text = objDataReader3(6).ToString
            objDataReader3.Close()


        Else
            MsgBox("Merce non presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim filePath = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else

        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when the 13-character string carries a valid EAN-13 check digit, otherwise 0; any
    ''' other length returns 0 at once.
    ''' </summary>
    Public Function controllaseEAN(ByVal textboxbb As String)

        Dim iFirstTot, iSecondTot As Integer

        Dim igr As Integer
        Dim EanBarcode(13) As Integer
        Dim j As Integer

        Dim sA, Vu As Integer

        sA = 0
        Vu = 0

        'Classico b, inserisco un Lenght, nel caso lo schema non sia rispettato, ritorno 0
        If textboxbb.Length <> 13 Then
            Return 0
        End If

L2:
        For igr = 1 To 13
            ' Slots 1 to 13 hold the digits in reading order, and slot 0 is unused. A non-digit
            ' character fails the conversion and raises an error to the caller, since this
            ' function has no handler of its own.
            EanBarcode(igr) = Int(textboxbb(igr - 1).ToString)
        Next

        iFirstTot = EanBarcode(1) + EanBarcode(3) + EanBarcode(5) + EanBarcode(7) + EanBarcode(9) + EanBarcode(11)
        iSecondTot = EanBarcode(2) + EanBarcode(4) + EanBarcode(6) + EanBarcode(8) + EanBarcode(10) + EanBarcode(12)
        Dim mTotCalc As Integer
        ' Even positions are weighted 3. For 4006381333931: odd positions sum 4+0+3+1+3+9=20, even
        ' positions sum 0+6+8+3+3+3=23, total 3*23+20=89.
        mTotCalc = 3 * iSecondTot + iFirstTot

        ' Finds the smallest j that makes the total a multiple of ten, always within 0 to 9. For
        ' 89 that is j=1, giving 90.
        For j = 0 To 10

            Math.DivRem(mTotCalc + j, 10, sA)

            If sA = 0 Then

                Vu = j

                GoTo L3

            End If

        Next j

L3:
        ' The computed digit must equal the 13th digit; in the example both are 1, so 1 is
        ' returned.
        If Vu = EanBarcode(13) Then
            Return 1
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Returns 1 when the 12-character string carries a valid UPC-A check digit, otherwise 0; any
    ''' other length returns 0.
    ''' </summary>
    Public Function controllaseUPC(ByVal textboxAA As String)
        Dim igr As Integer
        Dim EanBarcode(12) As Integer

        Dim j As Integer

        Dim sA, Vu As Integer

        sA = 0
        Vu = 0

        Dim aA As Integer
        Dim aC As Integer
        'Classico b, inserisco un Lenght, nel caso lo schema non sia rispettato, ritorno 0
        If textboxAA.Length <> 12 Then
            Return 0
        End If

L2:
        For igr = 1 To 12
            EanBarcode(igr) = Int(textboxAA(igr - 1).ToString)
        Next
        aA = EanBarcode(1) + EanBarcode(3) + EanBarcode(5) + EanBarcode(7) + EanBarcode(9) + EanBarcode(11)
        aC = EanBarcode(2) + EanBarcode(4) + EanBarcode(6) + EanBarcode(8) + EanBarcode(10)
        Dim mTotCalc As Integer
        ' Here odd positions take weight 3 and only positions 2 to 10 are added plainly. For
        ' 036000291452: odd positions sum to 14, even positions to 16, total 3*14+16=58, so j=2
        ' gives 60.
        mTotCalc = 3 * aA + aC

        For j = 0 To 10

            Math.DivRem(mTotCalc + j, 10, sA)

            If sA = 0 Then

                Vu = j

                GoTo L3

            End If

        Next j

L3:
        ' The 12th digit is the check digit; 2 in the example matches, so 1 is returned.
        If Vu = EanBarcode(12) Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click

    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Principale.Audio("Click")
        ' TextBox46 is refreshed from the current ComboBox1 index before CondizioniVendita opens
        ' as an MDI child of Principale.
        TextBox46.Text = IDocchiale(ComboBox1.SelectedIndex)
        CondizioniVendita.MdiParent = Principale
        CondizioniVendita.Show()
    End Sub

    ''' <summary>
    ''' Checks CheckBox4 when the client in ID has at least one Scadenzario row of kind Acconto with
    ''' Fatto='N', and unchecks it otherwise; the other controllo methods follow the same pattern
    ''' for their own kind and checkbox.
    ''' </summary>
    Private Sub controlloAcconto()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta As Integer
        ' ID is joined into the SQL text, so it must hold a value the query accepts as a number.
        strSQL = "SELECT count(*) FROM Scadenzario WHERE Cliente=" & ID & " AND Campo2='Acconto' AND Fatto='N'"
        objCommand = NuovoComando(objConnection, strSQL)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()

        If qta > 0 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub controlloRate()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta As Integer
        strSQL = "SELECT count(*) FROM Scadenzario WHERE Cliente=" & ID & " AND Campo2='Rata' AND Fatto='N'"
        objCommand = NuovoComando(objConnection, strSQL)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()

        If qta > 0 Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub controlloRateScadute()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta As Integer
        ' Data< today leaves out entries due today.
        ' Counts open deposits and open instalments together, so either kind checks CheckBox6.
        strSQL = "SELECT count(*) FROM Scadenzario WHERE Cliente=" & ID & " AND (Campo2='Rata' OR Campo2='Acconto') AND Fatto='N' AND Data<?"
        objCommand = NuovoComando(objConnection, strSQL)
        objCommand.Parameters.AddWithValue("?", Date.Today)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()

        If qta > 0 Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        Principale.Audio("Click")
        ' The lambda picks the z-prefixed form when Remota is True and the local form otherwise,
        ' and Apri receives that choice as a function.
        Apri(Function() If(Remota, CType(zSituazionePagamenti, Form), SituazionePagamenti))
    End Sub

    ''' <summary>
    ''' Each of the five checks opens and closes the connection on its own, so their order does not
    ''' matter.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        Principale.Audio("Select")
        controlloAcconto()
        controlloRate()
        controlloRateScadute()
        controlloLavorazioni()
        controlloOrdinazioni()
    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        Principale.Audio("Click")
        Apri(Function() If(Remota, CType(zLavorazioniOrdinazioni, Form), LavorazioniOrdinazioni))
    End Sub

    Private Sub controlloLavorazioni()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta As Integer
        strSQL = "SELECT count(*) FROM Scadenzario WHERE Cliente=" & ID & " AND Campo2='Lavorazione' AND Fatto='N'"
        objCommand = NuovoComando(objConnection, strSQL)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()

        If qta > 0 Then
            CheckBox8.Checked = True
        Else
            CheckBox8.Checked = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub controlloOrdinazioni()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta As Integer
        strSQL = "SELECT count(*) FROM Scadenzario WHERE Cliente=" & ID & " AND Campo2='Ordinazione' AND Fatto='N'"
        objCommand = NuovoComando(objConnection, strSQL)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()

        If qta > 0 Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Principale.Audio("Click")

        ' Both fields filled opens the details; both empty gives one message; exactly one empty
        ' gives the message for that field.
        If ComboBox3.Text <> "" And TextBox47.Text <> "" Then
            Apri(Function() If(Remota, CType(zDettagliLenteDX, Form), DettagliLenteDX))
        ElseIf ComboBox3.Text = "" And TextBox47.Text = "" Then
            MsgBox("Nessuna lente selezionata.", MsgBoxStyle.Exclamation)
        Else
            If ComboBox3.Text = "" Then
                MsgBox("La lente DX non è stata selezionata.", MsgBoxStyle.Exclamation)
            End If
            If TextBox47.Text = "" Then
                MsgBox("La lente DX non è stata ancora salvata.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        Principale.Audio("Click")
        If ComboBox1.Text <> "" And TextBox46.Text <> "" Then
            Apri(Function() If(Remota, CType(zDettagliMontatura, Form), DettagliMontatura))
        ElseIf ComboBox1.Text = "" And TextBox46.Text = "" Then
            MsgBox("Nessuna montatura selezionata.", MsgBoxStyle.Exclamation)
        Else
            If ComboBox1.Text = "" Then
                MsgBox("La Montatura non è stata selezionata.", MsgBoxStyle.Exclamation)
            End If
            If TextBox46.Text = "" Then
                MsgBox("La Montatura selezionata non è stata salvata.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        Principale.Audio("Click")
        If ComboBox4.Text <> "" And TextBox48.Text <> "" Then
            Apri(Function() If(Remota, CType(zDettagliLenteDS, Form), DettagliLenteDS))

        ElseIf ComboBox4.Text = "" And TextBox48.Text = "" Then
            MsgBox("Nessuna lente selezionata.", MsgBoxStyle.Exclamation)
        Else
            If ComboBox4.Text = "" Then
                MsgBox("La lente SX non è stata selezionata.", MsgBoxStyle.Exclamation)
            End If
            If TextBox48.Text = "" Then
                MsgBox("La lente SX non è stata ancora salvata.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Principale.Audio("Click")
        Apri(Function() If(Remota, CType(zStampaConformita, Form), StampaConformita))
    End Sub

    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        Principale.Audio("Click")
        ' Copies the nine right-lens fields into their left-lens counterparts pair by pair, only
        ' after a Yes answer.
        If MsgBox("Copiare tutti i dati della LAC DX nella LAC SX?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            TextBox61.Text = TextBox72.Text
            TextBox60.Text = TextBox71.Text
            TextBox58.Text = TextBox69.Text
            TextBox57.Text = TextBox68.Text
            TextBox56.Text = TextBox67.Text
            TextBox53.Text = TextBox64.Text
            TextBox52.Text = TextBox63.Text
            TextBox86.Text = TextBox85.Text
            TextBox92.Text = TextBox91.Text
        End If
    End Sub

    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        ' Keeps CheckBox13 as the opposite of CheckBox12.
        If CheckBox12.Checked = True Then
            CheckBox13.Checked = False
        Else
            CheckBox13.Checked = True
        End If
    End Sub

    Private Sub Button5s_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5s.Click
        Principale.Audio("Click")
        stampa()
    End Sub

    Private Sub stampa()
        StampaTessera.MdiParent = Principale
        StampaTessera.Show()
    End Sub

    ''' <summary>
    ''' Shows Button31 only when exactly one Table19 row has CODICE='21P' and CampoA1='S'; it uses a
    ''' local connection that hides the field objConnection.
    ''' </summary>
    Private Sub Scheda21Punti()
        ' The modules' activation is the program's own, in the Access file, as Principale reads it.
        Dim objConnection As Common.DbConnection = ConnessioneAccess()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta As Integer
        strSQL = "SELECT Count(*) FROM Table19 WHERE (CODICE='21P' AND CampoA1='S')"
        objCommand = NuovoComando(objConnection, strSQL)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Zero matching rows and two or more both hide the button.
        If qta = 1 Then
            Button31.Visible = True
        Else
            Button31.Visible = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Enables Panel5 from two values: the Sblocco field of DatiSoftware row 0, and a count of
    ''' Table19 rows with CODICE='TF', CampoA1='C' and Note2 equal to Sblocco followed by X1X.
    ''' </summary>
    Private Sub ModuloFidelity()
        Dim objConnection As Common.DbConnection = ConnessioneAccess()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As Common.DbCommand
        Dim objCommand2 As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim objDataReader2 As Common.DbDataReader
        Dim strSQL As String
        Dim qta As Integer
        Dim sblocco As String
        strSQL = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        objCommand2 = NuovoComando(objConnection, strSQL)
        objDataReader2 = objCommand2.ExecuteReader
        objDataReader2.Read()
        sblocco = objDataReader2.Item(0)
        objDataReader2.Close()
        strSQL = "SELECT Count(*) FROM Table19 WHERE (CODICE='TF' AND CampoA1='C') and Note2=?"
        objCommand = NuovoComando(objConnection, strSQL)
        objCommand.Parameters.AddWithValue("?", sblocco & "X1X")
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Exactly one matching row enables the panel, and so does a Sblocco equal to the literal
        ' compared here.
        If qta = 1 Or sblocco = "0000000000" Then
            Panel5.Enabled = True
        Else
            Panel5.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Finds the next free 13-digit loyalty card number with a valid EAN-13 check digit and writes
    ''' it to TextBox49. An empty TessereFidelity table starts the search at 1100000000000;
    ''' otherwise it starts at the highest existing Codice. A failing statement jumps to L0, where
    ''' it is reported and logged.
    ''' </summary>
    Private Sub generaTessera()
        On Error GoTo L0
        Dim objCommand2 As Common.DbCommand
        Dim objDataReader2 As Common.DbDataReader
        Dim strSQL As String
        Dim qtaTfid As Object
        ' This start value is used only when TessereFidelity is empty; otherwise it is replaced by
        ' the highest Codice.
        Dim sbloccoTfid As Long = 1100000000000
        Dim TfidA(13) As Integer
        Dim jTfid As Integer
        Dim igrTfid As Integer
        Dim iiii As Integer
        Dim sATfid As Integer
        Dim VuTfid As Integer
        Dim aATfid As Integer
        Dim aCTfid As Integer
        Dim mTotCalcTfid As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT count(*) FROM TessereFidelity"
        objCommand2 = NuovoComando(objConnection, strSQL)
        objDataReader2 = objCommand2.ExecuteReader
        objDataReader2.Read()
        qtaTfid = objDataReader2.Item(0)
        objDataReader2.Close()
        If qtaTfid > 0 Then
            strSQL = "SELECT MAX(Codice) FROM TessereFidelity"
            Dim objCommand15 As Common.DbCommand
            Dim objDataReader15 As Common.DbDataReader
            objCommand15 = NuovoComando(objConnection, strSQL)
            objDataReader15 = objCommand15.ExecuteReader
            objDataReader15.Read()
            ' The value read must have at least 13 digits, because the digit loop below reads
            ' characters 1 to 13 of its text.
            sbloccoTfid = objDataReader15(0)
            objDataReader15.Close()
        End If
        aATfid = 0
        aCTfid = 0
        sATfid = 0
        VuTfid = 0
        ' The loop runs until a number passes both tests. Every failure sets the counter back to
        ' 0, and only success sets it to 3, so Next ends the loop.
        For igrTfid = 0 To 3
L2Tfid:
            ' TfidA(1..13) takes the candidate's digits; digits past the 13th are ignored.
            For iiii = 1 To 13
                TfidA(iiii) = Int(sbloccoTfid.ToString.Chars(iiii - 1).ToString)
            Next
            aATfid = TfidA(1) + TfidA(3) + TfidA(5) + TfidA(7) + TfidA(9) + TfidA(11)
            aCTfid = TfidA(2) + TfidA(4) + TfidA(6) + TfidA(8) + TfidA(10) + TfidA(12)
            ' The same EAN-13 weighting as controllaseEAN. For 1100000000000: odd positions 1,
            ' even positions 1, total 3*1+1=4, so the check digit is 6. Candidates then step by
            ' one until 1100000000006.
            mTotCalcTfid = 3 * aCTfid + aATfid
            For jTfid = 0 To 10
                Math.DivRem(mTotCalcTfid + jTfid, 10, sATfid)
                If sATfid = 0 Then
                    VuTfid = jTfid
                    GoTo L3Tfid
                End If
            Next jTfid
L3Tfid:
            ' A candidate with a wrong check digit is skipped without a database query.
            If VuTfid = TfidA(13) Then
                'Qui sei sicuro
                If controlloESISTENZA(sbloccoTfid) = 1 Then
                    Me.TextBox49.Text = sbloccoTfid
                    ' controlloESISTENZA returns 1 only for a code that is not yet stored. The
                    ' highest existing Codice therefore always fails here and the search moves
                    ' past it.
                    igrTfid = 3
                Else
                    sbloccoTfid = sbloccoTfid + 1
                    igrTfid = 0
                End If
            Else
                sbloccoTfid = sbloccoTfid + 1
                igrTfid = 0
            End If
        Next
L0:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim filePath = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when no TessereFidelity row has Codice equal to numero and 0 when one does, so 1
    ''' means the number is free. It closes objConnection each time, and errors go to the caller's
    ''' handler.
    ''' </summary>
    Public Function controlloESISTENZA(ByVal numero)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As Common.DbCommand
        Dim objDataReader As Common.DbDataReader
        Dim strSQL As String
        Dim qta
        strSQL = "SELECT count(*) FROM TessereFidelity WHERE Codice=?"
        objCommand = NuovoComando(objConnection, strSQL)
        ' Concatenating with an empty string passes the number as text.
        objCommand.Parameters.AddWithValue("?", "" & numero)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        qta = objDataReader.Item(0)
        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If qta > 0 Then
            Return 0
        Else
            Return 1
        End If
    End Function

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Each typed character is replaced by the character whose code Maius returns for the typed
        ' character's code.
        e.KeyChar = CChar(Convert.ToChar(Maius(Asc(e.KeyChar))).ToString)
    End Sub

End Class
