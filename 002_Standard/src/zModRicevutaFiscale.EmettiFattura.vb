' emettifattura finds a RicevuteFiscali row by the number in ComboBox7 and the year in ComboBox1,
' then rewrites everything keyed to that row's ID: the main row, the IntestazioneRicevutaFiscale
' header, the ClienteRicevutaFiscale recipient, the ContenutoRicevutaFiscale lines taken from
' DataGridView1, the Table01 and Table03RF rows, and finally an Operazioni log entry. Every
' statement runs one after another on the shared objConnection, which the method opens if it is
' closed and closes in its Finally block. The ID is read first because every later statement is
' keyed to it. The remaining handlers restrict typing in TextBox15–17 and ComboBox1, and reset the
' number selection when a year is chosen.
Imports MySql.Data.MySqlClient

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day value written into RicevuteFiscali.Giorno. It is assigned only when TextBox1 is
    ''' non-empty, so an empty box reuses the value from an earlier call on this form, or 0 if there
    ''' was none.
    ''' </summary>
    Dim GIORNO%

    ''' <summary>
    ''' These controls are declared WithEvents so the handlers below can attach through their
    ''' Handles clauses. TextBox1 supplies GIORNO, ComboBox9 the month, TextBox15–17 the ST, SIN and
    ''' SIM amounts, and TextBox23 the Table01 CampoA8 value. CheckBox2 chooses between Anagrafica
    ''' data and the typed recipient fields.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The order of the steps matters. The ID lookup must succeed before any write, the old content
    ''' lines are deleted before the grid rows are inserted, and the log entry is written last so it
    ''' records only a save that reached that point.
    ''' </summary>
    Private Sub emettifattura()
        Dim annoc As Integer
        Dim CodiceRF As Integer

        Dim rrv As System.DateTime = Date.Now
        Dim giornoc As Integer = rrv.Date.Day
        Dim mesec As Integer = rrv.Date.Month
        annoc = rrv.Date.Year

        Dim cmdinsert As MySqlCommand
        Dim drinsert As MySqlDataReader
        Dim cm As MySqlCommand
        Dim cmdinserire3 As MySqlCommand

        Dim M1 As Double

        Try
        ' The connection is opened only when it is closed, so a connection that is already open is
        ' reused. The Finally block closes it whenever it is open, whoever opened it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmdconto As New MySqlCommand()
        cmdconto.Connection = objConnection

        Dim sq As String

        ' Numero and Anno identify the receipt. The result of Read is not checked, so a receipt
        ' with this number and year must already exist; otherwise reading column 0 throws and the
        ' method stops before writing anything.
        sq = "SELECT ID FROM RicevuteFiscali WHERE Numero=@Numero AND Anno=@Anno"
        Dim cmdcodiceRF As New MySqlCommand(sq, objConnection)
        cmdcodiceRF.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmdcodiceRF.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim drcodiceRF As MySqlDataReader
        drcodiceRF = cmdcodiceRF.ExecuteReader()
        drcodiceRF.Read()
        CodiceRF = drcodiceRF(0)
        drcodiceRF.Close()

        ' Converts the text to the Integer field. For example, "15" becomes 15, while text that is
        ' not a whole number raises a conversion error here, before the first UPDATE.
        If TextBox1.Text <> "" Then
            GIORNO = TextBox1.Text
        End If

        ' Giorno and ID are concatenated into the SQL as numbers, while the other columns are
        ' bound parameters. Numero and Anno are therefore written back with the same values used
        ' for the lookup.
        cmdinsert = New MySqlCommand("UPDATE RicevuteFiscali SET Numero=@Numero,Giorno=" & GIORNO & ",Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=" & CodiceRF & "", objConnection)
        cmdinsert.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmdinsert.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        cmdinsert.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmdinsert.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        cmdinsert.Parameters.AddWithValue("@ST", TextBox15.Text)
        cmdinsert.Parameters.AddWithValue("@SIN", TextBox16.Text)
        cmdinsert.Parameters.AddWithValue("@SIM", TextBox17.Text)

        drinsert = cmdinsert.ExecuteScalar()


        ' Counts the DatiFatture rows. The header is copied from that table only when exactly one
        ' row exists; with 0 rows or with 2 or more, every RS value stays empty.
        Dim cmdnumero2 As New MySqlCommand("SELECT count(*) FROM DatiFatture", objConnection)
        Dim drnumero3 As MySqlDataReader

        drnumero3 = cmdnumero2.ExecuteReader()
        drnumero3.Read()

        Dim qv As New Object

        qv = drnumero3(0)

        drnumero3.Close()


        Dim RINEW As MySqlCommand
        Dim DSTR As MySqlDataReader
        Dim RSNOME As String
        Dim RSVIA As String
        Dim RSNUM As String
        Dim RSCAP As String
        Dim RSCITTA As String
        Dim RSSTATO As String
        Dim RSPIVA As String
        Dim RSCF As String
        Dim RSREG As String
        Dim RSlogo As String

        RSNOME = ""
        RSVIA = ""
        RSNUM = ""
        RSCAP = ""
        RSCITTA = ""
        RSSTATO = ""
        RSPIVA = ""
        RSCF = ""
        RSREG = ""
        RSlogo = ""

        If qv = 1 Then
            ' Columns are read by position, 1 through 10, and column 0 is skipped. The column
            ' order of DatiFatture must therefore match Nome, Via, N, CAP, Citta, Stato, Piva, CF,
            ' Reg, Logo as bound below.
            RINEW = New MySqlCommand("SELECT * FROM DatiFatture", objConnection)
            DSTR = RINEW.ExecuteReader()
            DSTR.Read()
            RSNOME = DSTR(1).ToString()
            RSVIA = DSTR(2).ToString()
            RSNUM = DSTR(3).ToString()
            RSCAP = DSTR(4).ToString()
            RSCITTA = DSTR(5).ToString()
            RSSTATO = DSTR(6).ToString()
            RSPIVA = DSTR(7).ToString()
            RSCF = DSTR(8).ToString()
            RSREG = DSTR(9).ToString()
            RSlogo = DSTR(10).ToString()

            DSTR.Close()
        End If

        ' This UPDATE runs whatever qv was, so the header is always rewritten. When qv is not 1,
        ' every header column is set to an empty string.
        sq = "UPDATE IntestazioneRicevutaFiscale SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & CodiceRF & ""

        RINEW = New MySqlCommand(sq, objConnection)
        RINEW.Parameters.AddWithValue("@Nome", RSNOME)
        RINEW.Parameters.AddWithValue("@Via", RSVIA)
        RINEW.Parameters.AddWithValue("@N", RSNUM)
        RINEW.Parameters.AddWithValue("@CAP", RSCAP)
        RINEW.Parameters.AddWithValue("@Citta", RSCITTA)
        RINEW.Parameters.AddWithValue("@Stato", RSSTATO)
        RINEW.Parameters.AddWithValue("@Piva", RSPIVA)
        RINEW.Parameters.AddWithValue("@CF", RSCF)
        RINEW.Parameters.AddWithValue("@Reg", RSREG)
        RINEW.Parameters.AddWithValue("@Logo", RSlogo)


        DSTR = RINEW.ExecuteScalar()


        Dim esistericercato4 As Integer

        ' CLIENTE turns the selected index of ComboBox8 into an Anagrafica ID. The count checks
        ' that exactly one row has that ID before the row is read by position.
        sq = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim CMDRW = New MySqlCommand(sq, objConnection)
        Dim drr = CMDRW.ExecuteReader()
        drr.Read()

        esistericercato4 = drr(0)

        drr.Close()


        ' Both conditions must hold. An unchecked CheckBox2, or a count of 0 or 2, falls to the
        ' Else branch, which warns the user and takes the recipient from the on-screen fields
        ' instead.
        If esistericercato4 = 1 And CheckBox2.Checked Then


            Dim RPNOME As String
            Dim RPCOGNOME As String
            Dim RPPATENTE As String
            Dim RPVIA As String
            Dim RPNUM As String
            Dim RPCAP As String
            Dim RPCITTA As String
            Dim RPINTESTA As String
            Dim RPSTATO As String
            Dim RPSTATOPROV As String
            Dim RPPROVINCIA As String

            RPNOME = ""
            RPCOGNOME = ""
            RPPATENTE = ""
            RPVIA = ""
            RPNUM = ""
            RPCAP = ""
            RPCITTA = ""
            RPINTESTA = ""
            RPSTATO = ""
            RPPROVINCIA = ""


            sq = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""

            Dim STP10 As MySqlCommand
            Dim drcerca As MySqlDataReader

            STP10 = New MySqlCommand(sq, objConnection)

            drcerca = STP10.ExecuteReader()
            drcerca.Read()

            ' Anagrafica columns are taken by position and not in order. Via comes from column 8,
            ' N from 9, CAP from 10, Citta from 7, Stato from 11, RPSTATOPROV from 4, RPINTESTA
            ' from 17 and Provincia from 31, so reordering the table's columns changes what ends
            ' up in the recipient.
            RPNOME = drcerca(1).ToString()
            RPCOGNOME = drcerca(2).ToString()
            RPPATENTE = drcerca(3).ToString()
            RPVIA = drcerca(8).ToString()
            RPNUM = drcerca(9).ToString()
            RPCAP = drcerca(10).ToString()
            RPCITTA = drcerca(7).ToString()
            RPINTESTA = drcerca(17).ToString()
            RPSTATO = drcerca(11).ToString()
            RPSTATOPROV = drcerca(4).ToString()
            RPPROVINCIA = drcerca(31).ToString()

            drcerca.Close()

            Dim valint As String

            valint = ""

            ' Intestazione is stored as "R" when RadioButton1 is checked and "CN" otherwise. The
            ' Else branch applies the same rule.
            If RadioButton1.Checked Then
                valint = "R"
            Else
                valint = "CN"
            End If


            sq = "UPDATE ClienteRicevutaFiscale SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & CodiceRF & ""

            Dim STP53 As MySqlCommand
            STP53 = New MySqlCommand(sq, objConnection)
            STP53.Parameters.AddWithValue("@RagSociale", RPNOME)
            STP53.Parameters.AddWithValue("@Cognome", RPCOGNOME)
            STP53.Parameters.AddWithValue("@Nome", RPPATENTE)
            STP53.Parameters.AddWithValue("@Via", RPVIA)
            STP53.Parameters.AddWithValue("@N", RPNUM)
            STP53.Parameters.AddWithValue("@CAP", RPCAP)
            STP53.Parameters.AddWithValue("@Citta", RPCITTA)
            ' RPINTESTA is bound to Piva and RPSTATOPROV to CF, and RPPATENTE fills Nome. The Else
            ' branch uses the same pairing.
            STP53.Parameters.AddWithValue("@Piva", RPINTESTA)
            STP53.Parameters.AddWithValue("@CF", RPSTATOPROV)
            STP53.Parameters.AddWithValue("@Stato", RPSTATO)
            STP53.Parameters.AddWithValue("@Provincia", RPPROVINCIA)
            STP53.Parameters.AddWithValue("@Intestazione", valint)


            cmdinserire3 = STP53.ExecuteScalar()

        Else
            MsgBox("La Ricevuta Fiscale sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)

            Dim RPNOME As String
            Dim RPCOGNOME As String
            Dim RPPATENTE As String
            Dim RPVIA As String
            Dim RPNUM As String
            Dim RPCAP As String
            Dim RPCITTA As String
            Dim RPINTESTA As String
            Dim RPSTATO As String
            Dim RPSTATOPROV As String
            Dim RPPROVINCIA As String

            ' Here the text boxes take the place of Anagrafica: TextBox20 fills RagSociale,
            ' TextBox19 Cognome, TextBox21 Nome, TextBox8 Piva, TextBox9 CF, TextBox18 Stato and
            ' TextBox22 Provincia.
            RPNOME = TextBox20.Text
            RPCOGNOME = TextBox19.Text
            RPPATENTE = TextBox21.Text
            RPVIA = TextBox4.Text
            RPNUM = TextBox5.Text
            RPCAP = TextBox7.Text
            RPCITTA = TextBox3.Text
            RPINTESTA = TextBox8.Text
            RPSTATO = TextBox18.Text
            RPSTATOPROV = TextBox9.Text
            RPPROVINCIA = TextBox22.Text


            Dim valint As String = ""

            If RadioButton1.Checked Then
                valint = "R"
            Else
                valint = "CN"
            End If


            sq = "UPDATE ClienteRicevutaFiscale SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & CodiceRF & ""

            Dim STP53 As MySqlCommand
            STP53 = New MySqlCommand(sq, objConnection)
            STP53.Parameters.AddWithValue("@RagSociale", RPNOME)
            STP53.Parameters.AddWithValue("@Cognome", RPCOGNOME)
            STP53.Parameters.AddWithValue("@Nome", RPPATENTE)
            STP53.Parameters.AddWithValue("@Via", RPVIA)
            STP53.Parameters.AddWithValue("@N", RPNUM)
            STP53.Parameters.AddWithValue("@CAP", RPCAP)
            STP53.Parameters.AddWithValue("@Citta", RPCITTA)
            STP53.Parameters.AddWithValue("@Piva", RPINTESTA)
            STP53.Parameters.AddWithValue("@CF", RPSTATOPROV)
            STP53.Parameters.AddWithValue("@Stato", RPSTATO)
            STP53.Parameters.AddWithValue("@Provincia", RPPROVINCIA)
            STP53.Parameters.AddWithValue("@Intestazione", valint)


            cmdinserire3 = STP53.ExecuteScalar()
        End If


        Dim drcercae4 As MySqlDataAdapter
        Dim cmdeliminare5 As MySqlCommand

        ' Every existing line of the receipt is deleted before the grid rows are inserted, so the
        ' grid becomes the complete content. Without the delete, each save would add the lines
        ' again. An empty grid leaves the receipt with no lines.
        sq = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & CodiceRF & ""

        cmdeliminare5 = New MySqlCommand(sq, objConnection)
        drcercae4 = cmdeliminare5.ExecuteScalar()

        For rigacont As Integer = 0 To DataGridView1.RowCount - 1
            Dim pdescrizione1 As String = DataGridView1.Rows(rigacont).Cells(3).Value
            Dim pquantn As String = DataGridView1.Rows(rigacont).Cells(0).Value
            ' Cells 1, 4, 7 and 9 are turned into text with commas replaced by dots, so MySQL
            ' reads a decimal point. For example, "1,50" becomes "1.50".
            Dim pquantn1 = DataGridView1.Rows(rigacont).Cells(1).Value.ToString().Replace(",", ".")
            Dim pprezzo1 As String = DataGridView1.Rows(rigacont).Cells(2).Value
            Dim piva1 = DataGridView1.Rows(rigacont).Cells(4).Value.ToString().Replace(",", ".")
            Dim psconto1 = DataGridView1.Rows(rigacont).Cells(9).Value.ToString().Replace(",", ".")
            Dim devcategoria1 As String = DataGridView1.Rows(rigacont).Cells(6).Value
            Dim prz = DataGridView1.Rows(rigacont).Cells(7).Value.ToString().Replace(",", ".")
            Dim codice1 As String = DataGridView1.Rows(rigacont).Cells(2).Value
            ' M1 is cell 6 divided by 100, so 22 becomes 0.22. Converting it to a string follows
            ' the current culture and can give "0,22", which the Replace below turns into "0.22"
            ' before it is bound to AliquotaIVA.
            M1 = DataGridView1.Rows(rigacont).Cells(6).Value / 100


            Dim sconto3 As String = M1

            sconto3 = sconto3.Replace(",", ".")


            sq = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & CodiceRF & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"

            cm = New MySqlCommand(sq, objConnection)
            ' Cell 3 goes to Descrizione, cell 0 to Un, cell 1 to Quantità, cell 4 to PrezzoUni,
            ' cell 7 to Sconto, cell 2 to CODICE and cell 9 to Prez3. The cell-6 value goes to
            ' AliquotaIVA.
            cm.Parameters.AddWithValue("@Descrizione", pdescrizione1)
            cm.Parameters.AddWithValue("@Un", pquantn)
            cm.Parameters.AddWithValue("@Quantita", pquantn1)
            cm.Parameters.AddWithValue("@PrezzoUni", piva1)
            cm.Parameters.AddWithValue("@AliquotaIVA", sconto3)
            cm.Parameters.AddWithValue("@Sconto", prz)
            cm.Parameters.AddWithValue("@CODICE", codice1)
            cm.Parameters.AddWithValue("@Prez3", psconto1)

            drinsert = cm.ExecuteScalar()
        Next


        ' CampoA7 holds the receipt ID as quoted text. The count chooses between UPDATE and
        ' INSERT, so repeated saves overwrite the existing CampoA8 instead of adding another row.
        sq = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & CodiceRF & "'"

        Dim cmdcercamodrif As MySqlCommand

        cmdcercamodrif = New MySqlCommand(sq, objConnection)

        Dim drcercamodrif As MySqlDataReader

        drcercamodrif = cmdcercamodrif.ExecuteReader()

        drcercamodrif.Read()

        Dim numeromodrif43 As Integer

        numeromodrif43 = drcercamodrif.Item(0)

        drcercamodrif.Close()

        If numeromodrif43 > 0 Then
            Dim crv As String = TextBox23.Text

            Dim drcercadate5 As MySqlDataReader
            Dim cmddeli2 As MySqlCommand


            sq = "UPDATE Table01 SET CampoA8=@CampoA8 WHERE CampoA7='" & CodiceRF & "'"
            cmddeli2 = New MySqlCommand(sq, objConnection)
            cmddeli2.Parameters.AddWithValue("@CampoA8", crv)

            drcercadate5 = cmddeli2.ExecuteScalar()
        Else
            Dim cras As String = TextBox23.Text.ToString()


            sq = "INSERT INTO Table01 (CampoA7,CampoA8) VALUES ('" & CodiceRF & "',@CampoA8)"

            Dim cmdca As MySqlCommand
            Dim drca As MySqlDataAdapter
            cmdca = New MySqlCommand(sq, objConnection)
            cmdca.Parameters.AddWithValue("@CampoA8", cras)
            drca = cmdca.ExecuteScalar()

        End If


        Dim CBbancaLetteraCommerciale2 As String

        ' When ComboBox6 is visible, its text and TextBox13 are stored in Table03RF. When it is
        ' hidden, both columns are set to empty strings, clearing earlier values. Both paths only
        ' UPDATE, so nothing is written if no row has CODICE equal to the ID.
        If ComboBox6.Visible = True Then
            CBbancaLetteraCommerciale2 = ""
            Dim bcart41 As String = ""

            CBbancaLetteraCommerciale2 = ComboBox6.Text
            bcart41 = TextBox13.Text

            sq = "UPDATE Table03RF SET CampoA1=@CampoA1, Note1=@Note1 WHERE CODICE='" & CodiceRF & "'"

            Dim cmddeli2 As MySqlCommand
            Dim drcodice45 As MySqlDataAdapter
            cmddeli2 = New MySqlCommand(sq, objConnection)
            cmddeli2.Parameters.AddWithValue("@CampoA1", CBbancaLetteraCommerciale2)
            cmddeli2.Parameters.AddWithValue("@Note1", bcart41)
            drcodice45 = cmddeli2.ExecuteScalar()

        Else
            Dim CBbancaLetteraCommerciale3 As String = ""
            Dim campob3333 As String = ""

            sq = "UPDATE Table03RF SET CampoA1='" & CBbancaLetteraCommerciale3 & "', Note1='" & campob3333 & "' WHERE CODICE='" & CodiceRF & "'"

            Dim cmddeli2 As MySqlCommand
            Dim drcodice4545 As MySqlDataAdapter
            cmddeli2 = New MySqlCommand(sq, objConnection)
            drcodice4545 = cmddeli2.ExecuteScalar()

        End If


        ' The connection is checked again before logging so the Operazioni insert runs on an open
        ' connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'REGISTRO OPERAZIONI
        Dim utente12321 As String
        utente12321 = Principale.TextBox6.Text

        ' Data and Ora both start from DataMySql(Now.Date, "D"). Ora appends hour, minute and
        ' second without zero padding, so 9:05:03 is written as 9:5:3. Testo records the receipt
        ' number and year, and Utente comes from Principale.TextBox6.
        sq = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim cmdOpera As New MySqlCommand(sq, objConnection)
        cmdOpera.Parameters.AddWithValue("@Testo", "Modificata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cmdOpera.Parameters.AddWithValue("@Utente", utente12321)
        Dim drOpera As MySqlDataAdapter
        drOpera = cmdOpera.ExecuteScalar()


        'FINE REGISTRO OPERAZIONI

        Finally
        ' The Finally block runs whether the writes completed or threw, so an open connection is
        ' not left behind.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' There is no Catch, so an exception leaves the method after Finally and this block runs
        ' only after a normal finish. A non-zero Err.Number shows a message and appends one line
        ' to Error.log in the startup folder, with the day/month/year, an unpadded hour:minute,
        ' the error number, the Erl value and the description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() + "/" + DateTime.Now.Month.ToString() + "/" + DateTime.Now.Year.ToString + " Ora:" + DateTime.Now.Hour.ToString + ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If

    End Sub


    ''' <summary>
    ''' Digits, backspace (code 8) and comma (code 44) are let through. Any other key is marked
    ''' handled and dropped, so typing "a" leaves the box unchanged.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If Asc(e.KeyChar) <> 8 Then
                If Asc(e.KeyChar) <> 44 Then

                    e.Handled = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the default "0,00" on click so typed digits do not append to it. Any other value is
    ''' left as it is.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' This is the same filter as TextBox15, applied to the SIN amount.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If Asc(e.KeyChar) <> 8 Then
                If Asc(e.KeyChar) <> 44 Then

                    e.Handled = True
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click, as for TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' This is the same filter as TextBox15, applied to the SIM amount.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If Asc(e.KeyChar) <> 8 Then
                If Asc(e.KeyChar) <> 44 Then

                    e.Handled = True
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Clears the "0,00" placeholder on click, as for TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Every key is swallowed, so the year can only be picked from the list. ComboBox1.Text
    ''' therefore stays one of its items, which is what the Anno lookup relies on.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The "Selezionare" entry is ignored. Any other year enables ComboBox9 and calls riempimesi,
    ''' then disables and clears ComboBox7 before calling cancellafattura, so a number chosen under
    ''' the previous year is not kept with the new year.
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
End Class
