' Saves the edits to an existing invoice when Button6 is clicked, and applies small input rules on
' the same form. emettifattura finds the invoice's ID from its number, year and numbering. With
' that ID it rewrites the Fatture row and refreshes the issuer header from DatiFatture. It then
' writes the recipient, taken from the Anagrafica record or from the form's text boxes, replaces
' every line item with the rows of DataGridView1, and updates Table01, Table03 and the Operazioni
' log. All statements run on the shared objConnection, which is opened here when closed, and a
' runtime error jumps to one handler that shows a message and appends to Error.log.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level day value. It keeps its previous value between saves, so when TextBox1 is empty
    ''' the UPDATE writes whatever it last held, or 0 if it was never set.
    ''' </summary>
    Dim GIORNO As Integer

    ''' <summary>
    ''' These are declared WithEvents so the Handles clauses below can bind to them. TextBox15 to
    ''' TextBox17 supply ST, SIN and SIM, and ComboBox9 supplies the month.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Saves first, then runs the online update. The confirmation and the
    ''' NumerazioniDateContabilità.ricerca refresh run whatever emettifattura did, because that
    ''' method handles its own errors.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        ' The Text is compared with the number 0, so VB converts it to a number. A value such as
        ' "1" turns on the online update, while "0" skips it and leaves the form open.
        If Principale.TextBoxFOL.Text <> 0 Then
            UpFatturaOnLine()
        End If
        MsgBox("Fattura modificata")
        NumerazioniDateContabilità.ricerca()
        If Principale.TextBoxFOL.Text <> 0 Then
            ' The online invoices are unlocked only when neither InsFattura nor DelFattura is
            ' visible. The form closes only in online mode.
            If InsFattura.Visible = False And DelFattura.Visible = False Then
                SbloccaFattureOnline()
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. The ID must be read before any write, and the issuer header is written
    ''' before the same local variables are reused for the recipient. The old line items are deleted
    ''' before the grid rows are reinserted.
    ''' </summary>
    Private Sub emettifattura()

        Dim Anno As Integer
        Dim DataF As Date
        Dim GiornoOggi As Integer
        Dim Mese As Integer

        Dim RagSociale_F As String = ""
        Dim Prov_F As String = ""
        Dim Cognome_F As String = ""
        Dim Nome_F As String = ""
        Dim Via_F As String = ""
        Dim N_F As String = ""
        Dim Cap_F As String = ""
        Dim Citta_F As String = ""
        Dim Nazione_F As String = ""
        Dim Piva_F As String = ""
        Dim Cf_F As String = ""
        Dim Reg_F As String = ""
        Dim REAUfficio_F As String = ""
        Dim REANumero_F As String = ""
        Dim REAStatoLiquidazione_F As String = ""
        Dim logo As String = ""

        Dim comando, xcomando, comando_1 As OleDbCommand
        Dim comando1, comando_3 As String
        Dim réponse1, réponse1_1, réponse1_4, réponse1_5 As OleDbDataReader

        Dim adattatore_1 As OleDbDataAdapter

        Dim prova As Double
        Dim Contatore As Integer
        Dim FATTURA_REF As Integer
        Dim comando_2 As OleDbCommand
        Dim contacontenuto As Integer
        Dim comando_4, comando_5 As OleDbCommand
        Dim réponse1_2 As OleDbDataReader
        Dim risultato_1 As Object
        Dim CAMPO_A_2_2 As String
        Dim xcomando1, xcomando_2 As OleDbCommand
        Dim adattatore, adattatore_2, adattatore_3 As OleDbDataAdapter

        ' Any runtime error from here on jumps to GestioneErrori and skips the remaining
        ' statements. Statements that already ran are not undone in this method.
        On Error GoTo GestioneErrori
        comando = New OleDbCommand
        ' The shared connection is opened only when it is closed. All commands below are bound to
        ' it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        DataF = Date.Now().Date
        GiornoOggi = DataF.Day
        Mese = DataF.Month
        Anno = DataF.Year()
        Dim IPC As Integer = 0
        ' IPC is stored as the integer 1 or 0, while MarchioCE is stored as the text "SI" or "NO".
        If CheckBox4.Checked = True Then
            IPC = 1
        End If
        Dim MARCHIOCE As String = "NO"
        If CheckBox5.Checked = True Then
            MARCHIOCE = "SI"
        End If

        ' The invoice is located by number, year and numbering. If no row matches, Item(0) throws,
        ' and control reaches the error handler before anything has been written.
        comando_1 = New OleDbCommand("SELECT ID FROM Fatture WHERE Numero=? AND Anno=? AND Numerazione=?", objConnection)
        comando_1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        comando_1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        comando_1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        réponse1_1 = comando_1.ExecuteReader
        réponse1_1.Read()
        FATTURA_REF = réponse1_1.Item(0)
        réponse1_1.Close()

        If TextBox1.Text <> "" Then
            ' The text is converted implicitly, so "15" gives 15. Non-numeric text raises an error
            ' and goes to the handler.
            GIORNO = (TextBox1.Text)
        End If
        ' OLE DB binds ? placeholders by position, not by name. The AddWithValue calls must
        ' therefore stay in the same order as the columns, ending with @ID.
        xcomando = New OleDbCommand("UPDATE Fatture SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=?,IPC=?,MarchioCE=? WHERE ID=?", objConnection)
        xcomando.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        xcomando.Parameters.AddWithValue("@Giorno", GIORNO)
        xcomando.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        xcomando.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        xcomando.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        xcomando.Parameters.AddWithValue("@ST", TextBox15.Text)
        xcomando.Parameters.AddWithValue("@SIN", TextBox16.Text)
        xcomando.Parameters.AddWithValue("@SIM", TextBox17.Text)
        xcomando.Parameters.AddWithValue("@IPC", IPC)
        xcomando.Parameters.AddWithValue("@MarchioCE", MARCHIOCE)
        xcomando.Parameters.AddWithValue("@ID", FATTURA_REF)

        ' ExecuteScalar is used here only to run the statement. An UPDATE returns no row, so the
        ' cast receives Nothing.
        adattatore_1 = CType(xcomando.ExecuteScalar(), OleDbDataAdapter)

        ' The company data is used only when DatiFatture holds exactly one row. With 0 or 2 rows,
        ' every issuer field stays "" and the header is written blank.
        comando1 = "SELECT count(*) FROM DatiFatture"
        comando_1 = New OleDbCommand(comando1, objConnection)
        réponse1 = comando_1.ExecuteReader
        réponse1.Read()
        risultato_1 = réponse1.Item(0)
        réponse1.Close()

        If risultato_1 = 1 Then ' CONSIDERA I DATI FATTURA DELLA AZIENDA PER LE FATTURE


            comando1 = "SELECT * FROM DatiFatture"
            xcomando = New OleDbCommand(comando1, objConnection)
            réponse1_1 = xcomando.ExecuteReader
            réponse1_1.Read()

            ' Values are read by column position: 1 to 10, then 14 to 16. Column 0 and columns 11
            ' to 13 are not read.
            Nome_F = réponse1_1.Item(1).ToString()
            Via_F = réponse1_1.Item(2).ToString()
            N_F = réponse1_1.Item(3).ToString()
            Cap_F = réponse1_1.Item(4).ToString()
            Citta_F = réponse1_1.Item(5).ToString()
            Nazione_F = réponse1_1.Item(6).ToString()
            Piva_F = réponse1_1.Item(7).ToString()
            Cf_F = réponse1_1.Item(8).ToString()
            Reg_F = réponse1_1.Item(9).ToString()
            logo = réponse1_1.Item(10).ToString()


            REAUfficio_F = réponse1_1.Item(14).ToString()
            REANumero_F = réponse1_1.Item(15).ToString()
            REAStatoLiquidazione_F = réponse1_1.Item(16).ToString()

            réponse1_1.Close()

        End If

        ' The header row is tied to the invoice through Fattura = FATTURA_REF. If no such row
        ' exists, the UPDATE changes nothing.
        comando_3 = "UPDATE IntestazioneFattura SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=?,REAUfficio=?,REANumero=?,REAStatoLiquidazione=? WHERE Fattura=?"


        comando_5 = New OleDbCommand(comando_3, objConnection)
        comando_5.Parameters.AddWithValue("@Nome", Nome_F)
        comando_5.Parameters.AddWithValue("@Via", Via_F)
        comando_5.Parameters.AddWithValue("@N", N_F)
        comando_5.Parameters.AddWithValue("@CAP", Cap_F)
        comando_5.Parameters.AddWithValue("@Citta", Citta_F)
        comando_5.Parameters.AddWithValue("@Stato", Nazione_F)
        comando_5.Parameters.AddWithValue("@Piva", Piva_F)
        comando_5.Parameters.AddWithValue("@CF", Cf_F)
        comando_5.Parameters.AddWithValue("@Reg", Reg_F)
        comando_5.Parameters.AddWithValue("@Logo", logo)
        comando_5.Parameters.AddWithValue("@REAUfficio", REAUfficio_F)
        comando_5.Parameters.AddWithValue("@REANumero", REANumero_F)
        comando_5.Parameters.AddWithValue("@REAStatoLiquidazione", REAStatoLiquidazione_F)
        comando_5.Parameters.AddWithValue("@Fattura", FATTURA_REF)
        adattatore_2 = CType(comando_5.ExecuteScalar(), OleDbDataAdapter)

        ' CLIENTE is indexed by the selected position in ComboBox8. That position must be inside
        ' CLIENTE's bounds, and no selection gives -1.
        comando1 = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        xcomando_2 = New OleDbCommand(comando1, objConnection)
        réponse1_4 = xcomando_2.ExecuteReader
        réponse1_4.Read()


        ' The customer record is used only when exactly one Anagrafica row has that ID and
        ' CheckBox2 is ticked. Otherwise the visible text boxes are used. réponse1_4 stays open
        ' until near the end of the method.
        If réponse1_4.Item(0) = 1 And CheckBox2.Checked = True Then
            ' CONSIDERA I DATI DERIVANTI DALLA SCHEDA CLIENTE

            comando1 = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            xcomando = New OleDbCommand(comando1, objConnection)
            réponse1_5 = xcomando.ExecuteReader
            réponse1_5.Read()

            ' These are column positions in Anagrafica; the province comes from column 31.
            RagSociale_F = réponse1_5.Item(1).ToString()
            ' Nome_F, Via_F and the other variables shared with the issuer are overwritten here.
            ' This is harmless only because the header UPDATE has already run.
            Cognome_F = réponse1_5.Item(2).ToString()
            Nome_F = réponse1_5.Item(3).ToString()
            Via_F = réponse1_5.Item(8).ToString()
            N_F = réponse1_5.Item(9).ToString()
            Cap_F = réponse1_5.Item(10).ToString()
            Citta_F = réponse1_5.Item(7).ToString()
            Piva_F = réponse1_5.Item(17).ToString()
            Cf_F = réponse1_5.Item(4).ToString()
            Prov_F = réponse1_5.Item(31).ToString()
            Nazione_F = réponse1_5.Item(11).ToString()

            réponse1_5.Close()


            'eseguo l'operazione

            Dim varia12 As Object = ""
            ' Intestazione is "R" when RadioButton1 is checked, and "CN" otherwise. Both branches
            ' use the same rule.
            If RadioButton1.Checked = True Then
                varia12 = "R"
            Else
                varia12 = "CN"
            End If

            comando_3 = "UPDATE ClienteFattura SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=?"
            xcomando1 = New OleDbCommand(comando_3, objConnection)
            xcomando1.Parameters.AddWithValue("@RagSociale", RagSociale_F)
            xcomando1.Parameters.AddWithValue("@Cognome", Cognome_F)
            xcomando1.Parameters.AddWithValue("@Nome", Nome_F)
            xcomando1.Parameters.AddWithValue("@Via", Via_F)
            xcomando1.Parameters.AddWithValue("@N", N_F)
            xcomando1.Parameters.AddWithValue("@CAP", Cap_F)
            xcomando1.Parameters.AddWithValue("@Citta", Citta_F)
            xcomando1.Parameters.AddWithValue("@Piva", Piva_F)
            xcomando1.Parameters.AddWithValue("@CF", Cf_F)
            xcomando1.Parameters.AddWithValue("@Stato", Nazione_F)
            xcomando1.Parameters.AddWithValue("@Provincia", Prov_F)
            xcomando1.Parameters.AddWithValue("@Intestazione", varia12)
            xcomando1.Parameters.AddWithValue("@Fattura", FATTURA_REF)
            adattatore_3 = CType(xcomando1.ExecuteScalar(), OleDbDataAdapter)
        Else
            ' The warning appears both when the customer ID is not found and when CheckBox2 is
            ' unticked. It comes before the form values are saved.
            MsgBox("La fattura sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            ' CONSIDERA I DATI INSERITI NELLA FINESTRA
            RagSociale_F = TextBox20.Text
            Cognome_F = TextBox19.Text
            Nome_F = TextBox21.Text
            Via_F = TextBox4.Text
            N_F = TextBox5.Text
            Cap_F = TextBox7.Text
            Citta_F = TextBox3.Text
            Piva_F = TextBox8.Text
            Cf_F = TextBox9.Text
            Prov_F = TextBox22.Text
            Nazione_F = TextBox18.Text

            Dim varia12 As Object = ""
            If RadioButton1.Checked = True Then
                varia12 = "R"
            Else
                varia12 = "CN"
            End If

            'eseguo l'operazione

            comando_3 = "UPDATE ClienteFattura SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=?"
            xcomando1 = New OleDbCommand(comando_3, objConnection)
            xcomando1.Parameters.AddWithValue("@RagSociale", RagSociale_F)
            xcomando1.Parameters.AddWithValue("@Cognome", Cognome_F)
            xcomando1.Parameters.AddWithValue("@Nome", Nome_F)
            xcomando1.Parameters.AddWithValue("@Via", Via_F)
            xcomando1.Parameters.AddWithValue("@N", N_F)
            xcomando1.Parameters.AddWithValue("@CAP", Cap_F)
            xcomando1.Parameters.AddWithValue("@Citta", Citta_F)
            xcomando1.Parameters.AddWithValue("@Piva", Piva_F)
            xcomando1.Parameters.AddWithValue("@CF", Cf_F)
            xcomando1.Parameters.AddWithValue("@Stato", Nazione_F)
            xcomando1.Parameters.AddWithValue("@Provincia", Prov_F)
            xcomando1.Parameters.AddWithValue("@Intestazione", varia12)
            xcomando1.Parameters.AddWithValue("@Fattura", FATTURA_REF)
            adattatore_3 = CType(xcomando1.ExecuteScalar(), OleDbDataAdapter)

        End If

        ' Line items are replaced, not edited. All existing rows for the invoice are deleted, and
        ' the loop below inserts one row per grid row. If an insert fails partway, only the rows
        ' inserted before it remain.
        comando_3 = "DELETE FROM ContenutoFattura WHERE Fattura=" & FATTURA_REF & ""
        comando_4 = New OleDbCommand(comando_3, objConnection)
        adattatore = CType(comando_4.ExecuteScalar(), OleDbDataAdapter)


        ' With zero grid rows, the loop body never runs and the invoice is left with no line
        ' items.
        For contacontenuto = 0 To (DataGridView1.RowCount - 1)

            ' Grid column mapping is cell 0 to Un, 1 to Quantità, 2 to CODICE, 3 to Descrizione, 4
            ' to PrezzoUni, 7 to Sconto and 9 to Prez3. Cell 6 holds the VAT percentage.
            Dim prova5 As String = DataGridView1.Rows(contacontenuto).Cells(3).Value
            Dim prova8 As String = DataGridView1.Rows(contacontenuto).Cells(0).Value
            Dim prova9 As String = DataGridView1.Rows(contacontenuto).Cells(1).Value
            Dim prova10 As String = DataGridView1.Rows(contacontenuto).Cells(2).Value
            Dim prova12 As String = DataGridView1.Rows(contacontenuto).Cells(4).Value
            Dim prova18 As String = DataGridView1.Rows(contacontenuto).Cells(9).Value
            Dim prova15 As String = DataGridView1.Rows(contacontenuto).Cells(6).Value
            Dim prova17 As String = DataGridView1.Rows(contacontenuto).Cells(7).Value
            Dim prova2 As String = DataGridView1.Rows(contacontenuto).Cells(2).Value

            ' The VAT percentage is turned into a fraction. A cell holding 22 gives 0.22, and CStr
            ' then formats it with the current culture, for example "0,22" under an Italian
            ' locale.
            prova = (DataGridView1.Rows(contacontenuto).Cells(6).Value) / 100


            comando_3 = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (?,?,?,?,?,?,?,?,?)"
            comando_2 = New OleDbCommand(comando_3, objConnection)
            comando_2.Parameters.AddWithValue("@Fattura", FATTURA_REF)
            ' If(x, "") turns a Nothing cell into an empty string, so the parameter always carries
            ' a value.
            comando_2.Parameters.AddWithValue("@Descrizione", If(prova5, ""))
            comando_2.Parameters.AddWithValue("@Un", If(prova8, ""))
            comando_2.Parameters.AddWithValue("@Quantita", If(prova9, ""))
            comando_2.Parameters.AddWithValue("@PrezzoUni", If(prova12, ""))
            comando_2.Parameters.AddWithValue("@AliquotaIVA", CStr(prova))
            comando_2.Parameters.AddWithValue("@Sconto", If(prova17, ""))
            comando_2.Parameters.AddWithValue("@CODICE", If(prova2, ""))
            comando_2.Parameters.AddWithValue("@Prez3", If(prova18, ""))

            adattatore_1 = CType(comando_2.ExecuteScalar(), OleDbDataAdapter)

        Next

        ' Table01 is keyed by CampoA1 holding the invoice ID as text. The count decides whether
        ' TextBox23's text is updated in place or inserted as a new row.
        comando1 = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & FATTURA_REF & "'"
        xcomando_2 = New OleDbCommand(comando1, objConnection)
        réponse1_2 = xcomando_2.ExecuteReader
        réponse1_2.Read()

        Contatore = réponse1_2.Item(0)
        réponse1_2.Close()
        If Contatore > 0 Then

            CAMPO_A_2_2 = TextBox23.Text
            ' Single quotes are doubled so the text stays one SQL literal. For example, l'ordine
            ' is written as l''ordine.
            CAMPO_A_2_2 = CAMPO_A_2_2.Replace("'", "''")

            comando_3 = "UPDATE Table01 SET CampoA2='" & CAMPO_A_2_2 & "' WHERE CampoA1='" & FATTURA_REF & "'"
            comando_2 = New OleDbCommand(comando_3, objConnection)
            adattatore_2 = CType(comando_2.ExecuteScalar(), OleDbDataAdapter)
        Else
            CAMPO_A_2_2 = TextBox23.Text
            CAMPO_A_2_2 = CAMPO_A_2_2.ToString().Replace("'", "''")

            comando_3 = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('" & FATTURA_REF & "','" & CAMPO_A_2_2 & "')"

            comando_2 = New OleDbCommand(comando_3, objConnection)
            adattatore_2 = CType(comando_2.ExecuteScalar(), OleDbDataAdapter)
        End If


        ' When ComboBox6 is hidden, the Table03 fields for this invoice are set to empty strings.
        ' Both branches only UPDATE, so nothing is created if no row has CODICE equal to the ID.
        If ComboBox6.Visible = True Then
            Dim CAMPO_A_1_3_1 As String = ""
            Dim Note_1_3 As String = ""
            CAMPO_A_1_3_1 = ComboBox6.Text
            CAMPO_A_1_3_1 = CAMPO_A_1_3_1.Replace("'", "''")
            Note_1_3 = TextBox13.Text
            Note_1_3 = Note_1_3.Replace("'", "''")
            comando_3 = "UPDATE Table03 SET CampoA1='" & CAMPO_A_1_3_1 & "', Note1='" & Note_1_3 & "' WHERE CODICE='" & FATTURA_REF & "'"
            xcomando1 = New OleDbCommand(comando_3, objConnection)
            adattatore_3 = CType(xcomando1.ExecuteScalar(), OleDbDataAdapter)
        Else


            Dim CAMPO_A_1_3_1 As String = ""
            Dim Note_1_3 As String = ""

            comando_3 = "UPDATE Table03 SET CampoA1='" & CAMPO_A_1_3_1 & "', Note1='" & Note_1_3 & "' WHERE CODICE='" & FATTURA_REF & "'"
            xcomando1 = New OleDbCommand(comando_3, objConnection)
            adattatore_3 = CType(xcomando1.ExecuteScalar(), OleDbDataAdapter)
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim varia18 As String = Principale.TextBox6.Text

        ' Each save adds one Operazioni entry. Ora is built without zero padding, so 9:05 is
        ' stored as "9:5". Data is today's date converted with CStr.
        comando_3 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        comando_4 = New OleDbCommand(comando_3, objConnection)
        comando_4.Parameters.AddWithValue("@Data", CStr(Now.Date))
        comando_4.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        comando_4.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        comando_4.Parameters.AddWithValue("@Utente", varia18)
        adattatore_1 = CType(comando_4.ExecuteScalar(), OleDbDataAdapter)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        réponse1_4.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The success path also falls through to this label. With Err.Number equal to 0, nothing here
' runs.
GestioneErrori:
        If Err.Number <> 0 Then ' Controlla se vi sono errori.
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' gestisco gli errori
            Dim PathLogErrori As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(PathLogErrori, _
                DateTime.Now.Day.ToString() & "/" & _
                DateTime.Now.Month.ToString() & "/" & _
                DateTime.Now.Year.ToString() & " Ora:" & _
                DateTime.Now.Hour & ":" & _
                DateTime.Now.Minute & _
                " - Error Number: " & _
                Err.Number & " Line:" & Err.Erl & _
                " in Form " & Me.Name.ToString() & _
                " - Descrizione Tecnica: " & Err.Description() & vbCrLf)

        End If

    End Sub

    ''' <summary>
    ''' Only digits, backspace (8) and comma (44) are accepted, so amounts are typed as "12,50". Any
    ''' other key is discarded.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the "0,00" placeholder so the user can type a new amount without deleting it
    ''' first. Any other text is left alone.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' All typing is blocked, so the year can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Choosing a real year enables the month list and refills it, then clears and disables the
    ''' number. Because emettifattura looks the invoice up by ComboBox7, a number must be picked
    ''' again before saving.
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

End Class
