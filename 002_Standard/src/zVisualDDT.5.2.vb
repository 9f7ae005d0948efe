' Part of the zVisualDDT form that saves edits to an existing DDT record in MySQL and handles a
' few of its input controls. emettifattura finds the record's ID from the number and year combo
' boxes and updates its DDT row. It then rewrites the IntestazioneDDT header, the ClienteDDT
' customer row and the ContenutoDDT line items. Finally it appends an entry to Operazioni, and all
' of this runs on the shared objConnection. The key and mouse handlers limit three amount boxes to
' digits, backspace and comma, and the year combo resets the month and number selections.
Imports MySql.Data.MySqlClient
Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects objConnection to be closed on entry, because Open on an already open ADO.NET
    ''' connection throws. The handler's Close puts it back in that state on both success and
    ''' failure.
    ''' </summary>
    Private Sub emettifattura()

        ' Any runtime error jumps to HandlerError. Only the line-item replacement runs in a transaction, so other statements that
        ' have already run stay in the database when a later step fails.
        On Error GoTo HandlerError
        Dim Nome As String
        Dim Indir As String
        Dim Num As String
        Dim Cap As String
        Dim Citta As String
        Dim Stato As String
        Dim Prov As Object
        Dim Piva As String
        Dim CF As String
        Dim Reg As String
        Dim Pagam As String
        Dim IVA As Double
        Dim Transazione As MySqlTransaction = Nothing


        Dim comando As New MySqlCommand
        objConnection.Open()
        comando.Connection = objConnection
        Dim DataOggi As Date
        DataOggi = Date.Now.Date
        Dim GIO, MES, ANNO As Integer
        GIO = DataOggi.Day
        MES = DataOggi.Month
        ANNO = DataOggi.Year


        Dim nf As MySqlCommand
        ' The ID found here keys every later write: the DDT row, and the Fattura column of the
        ' header, customer and line-item tables.
        nf = New MySqlCommand("SELECT ID FROM DDT WHERE Numero=@Numero AND Anno=@Anno", objConnection)
        nf.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        nf.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim rdC As MySqlDataReader

        rdC = nf.ExecuteReader()
        ' Read's result is not checked, so if no DDT matches the number and year, Item(0) raises
        ' an error and the handler runs with nothing yet changed.
        rdC.Read()
        Dim ID As Integer
        ID = rdC.Item(0)
        rdC.Close()

        Dim Comando1 As MySqlCommand
        ' Number and year are written back with the same text used to find the row, so the same
        ' row is still found by them afterwards. Day comes from the GIORNO member, month from
        ' ComboBox9, and the three totals are stored as typed.
        Comando1 = New MySqlCommand("UPDATE DDT SET Numero=@Numero,Giorno=@Giorno,Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=@ID", objConnection)
        Comando1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Comando1.Parameters.AddWithValue("@Giorno", GIORNO)
        Comando1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Comando1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Comando1.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        Comando1.Parameters.AddWithValue("@ST", TextBox15.Text)
        Comando1.Parameters.AddWithValue("@SIN", TextBox16.Text)
        Comando1.Parameters.AddWithValue("@SIM", TextBox17.Text)
        Comando1.Parameters.AddWithValue("@ID", ID)
        Dim ADATTa As MySqlDataAdapter
        ADATTa = Comando1.ExecuteScalar


        Dim iNTE As MySqlCommand
        ' Only the first row of DatiDDT is read, by column position, so reordering that table's
        ' columns shifts which value lands in each header field.
        iNTE = New MySqlCommand("SELECT * FROM DatiDDT", objConnection)
        Dim rdB As MySqlDataReader
        rdB = iNTE.ExecuteReader()
        rdB.Read()
        Nome = rdB.Item(1).ToString
        Indir = rdB.Item(2).ToString
        Num = rdB.Item(3).ToString
        Cap = rdB.Item(4).ToString
        Citta = rdB.Item(5).ToString
        Stato = rdB.Item(6).ToString
        Piva = rdB.Item(7).ToString
        CF = rdB.Item(8).ToString
        Reg = rdB.Item(9).ToString
        Pagam = rdB.Item(10).ToString

        rdB.Close()
        Dim comando2 As MySqlCommand
        comando2 = New MySqlCommand("UPDATE IntestazioneDDT SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=@Fattura", objConnection)
        comando2.Parameters.AddWithValue("@Nome", Nome)
        comando2.Parameters.AddWithValue("@Via", Indir)
        comando2.Parameters.AddWithValue("@N", Num)
        comando2.Parameters.AddWithValue("@CAP", Cap)
        comando2.Parameters.AddWithValue("@Citta", Citta)
        comando2.Parameters.AddWithValue("@Stato", Stato)
        comando2.Parameters.AddWithValue("@Piva", Piva)
        comando2.Parameters.AddWithValue("@CF", CF)
        comando2.Parameters.AddWithValue("@Reg", Reg)
        comando2.Parameters.AddWithValue("@Logo", Pagam)
        comando2.Parameters.AddWithValue("@Fattura", ID)
        Dim datAd As MySqlDataAdapter
        ' The header row for this ID is overwritten with the current DatiDDT values each time the
        ' record is saved.
        datAd = comando2.ExecuteScalar

        ' CLIENTE must hold an ID for every entry of ComboBox8 at the same index. A SelectedIndex
        ' of -1 or one past the array's end raises an error and goes to the handler.
        Comando1 = New MySqlCommand("SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & "", objConnection)
        Dim rds As MySqlDataReader

        ' The count decides whether the customer can be re-read from Fornitori: exactly 1 copies
        ' the stored data, while 0, or more than one row with this ID, falls to the form-field
        ' branch.
        rds = Comando1.ExecuteReader()
        rds.Read()
        Dim Conteggio As Object = rds.Item(0)
        rds.Close()


        If Conteggio = 1 Then
            Comando1 = New MySqlCommand("SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & "", objConnection)
            Dim rdF As MySqlDataReader
            rdF = Comando1.ExecuteReader()
            rdF.Read()
            ' Fornitori is read by column position; note province comes from column 31 and state
            ' from column 11, not next to the other address fields.
            Nome = rdF.Item(1).ToString
            Indir = rdF.Item(2).ToString
            Num = rdF.Item(3).ToString
            Cap = rdF.Item(4).ToString
            Citta = rdF.Item(5).ToString
            Piva = rdF.Item(6).ToString
            CF = rdF.Item(7).ToString
            Prov = rdF.Item(31).ToString
            Stato = rdF.Item(11).ToString

            rdF.Close()


            Dim int1 As Object = ""

            ' The Intestazione flag is "R" when RadioButton1 is checked and "CN" otherwise; both
            ' branches set it the same way.
            If RadioButton1.Checked = True Then
                int1 = "R"
            Else
                int1 = "CN"
            End If


            Comando1 = New MySqlCommand("UPDATE ClienteDDT SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Prov=@Prov,Intestazione=@Intestazione  WHERE Fattura=@Fattura", objConnection)
            Comando1.Parameters.AddWithValue("@Nome", Nome)
            Comando1.Parameters.AddWithValue("@Via", Indir)
            Comando1.Parameters.AddWithValue("@N", Num)
            Comando1.Parameters.AddWithValue("@CAP", Cap)
            Comando1.Parameters.AddWithValue("@Citta", Citta)
            Comando1.Parameters.AddWithValue("@Piva", Piva)
            Comando1.Parameters.AddWithValue("@CF", CF)
            Comando1.Parameters.AddWithValue("@Stato", Stato)
            Comando1.Parameters.AddWithValue("@Prov", Prov)
            Comando1.Parameters.AddWithValue("@Intestazione", int1)
            Comando1.Parameters.AddWithValue("@Fattura", ID)
            Dim G As MySqlDataAdapter
            G = Comando1.ExecuteScalar
        Else

            ' The customer row is then filled from the text boxes currently on screen instead of
            ' from Fornitori.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)


            Dim int1 As Object = ""

            If RadioButton1.Checked = True Then
                int1 = "R"
            Else
                int1 = "CN"
            End If

            Comando1 = New MySqlCommand("UPDATE ClienteDDT SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Prov=@Prov,Intestazione=@Intestazione WHERE Fattura=@Fattura", objConnection)
            Comando1.Parameters.AddWithValue("@Nome", ComboBox1.Text)
            Comando1.Parameters.AddWithValue("@Via", TextBox8.Text)
            Comando1.Parameters.AddWithValue("@N", TextBox3.Text)
            Comando1.Parameters.AddWithValue("@CAP", TextBox4.Text)
            Comando1.Parameters.AddWithValue("@Citta", TextBox5.Text)
            Comando1.Parameters.AddWithValue("@Piva", TextBox7.Text)
            Comando1.Parameters.AddWithValue("@CF", TextBox9.Text)
            Comando1.Parameters.AddWithValue("@Stato", TextBox18.Text)
            Comando1.Parameters.AddWithValue("@Prov", TextBox22.Text)
            Comando1.Parameters.AddWithValue("@Intestazione", int1)
            Comando1.Parameters.AddWithValue("@Fattura", ID)
            Dim G As MySqlDataAdapter
            G = Comando1.ExecuteScalar

        End If

        ' Only the delete and re-insert of line items share this transaction, so the item list is
        ' either fully replaced or left as it was. The DDT, header and customer updates above are
        ' already stored either way.
        Transazione = objConnection.BeginTransaction()
        Comando1 = New MySqlCommand("DELETE FROM ContenutoDDT WHERE Fattura=" & ID & "", objConnection)
        Comando1.Transaction = Transazione
        Dim ADATT As MySqlDataAdapter
        ADATT = Comando1.ExecuteScalar


        ' Each grid row becomes one ContenutoDDT row. Cells are read by index (3 description, 0
        ' unit, 1 quantity, 4 and 7 for the price and discount fields, 6 VAT), so column order in
        ' the grid matters.
        For i As Integer = 0 To DataGridView1.RowCount - 1
            Dim DESC, UN, QTB, PREUN, VAT, SCT As String
            DESC = DataGridView1.Rows(i).Cells(3).Value
            UN = DataGridView1.Rows(i).Cells(0).Value
            QTB = DataGridView1.Rows(i).Cells(1).Value
            PREUN = DataGridView1.Rows(i).Cells(2).Value
            SCT = DataGridView1.Rows(i).Cells(4).Value
            VAT = DataGridView1.Rows(i).Cells(6).Value

            Dim scontoass As String = DataGridView1.Rows(i).Cells(7).Value

            ' VAT text maps to a rate: "4" to 0.04, "10" to 0.1, "20" to 0.2, "Esente" to 0. Any
            ' other text leaves IVA unchanged, so a row with "22" after a row with "10" is stored
            ' at 0.1, and on the first row it stays 0.
            If VAT = "4" Then
                IVA = 0.04
            End If
            If VAT = "10" Then
                IVA = 0.1
            End If
            If VAT = "20" Then
                IVA = 0.2
            End If
            If VAT = "Esente" Then
                IVA = 0
            End If


            Comando1 = New MySqlCommand("INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto)", objConnection)
            Comando1.Transaction = Transazione
            Comando1.Parameters.AddWithValue("@Fattura", ID)
            Comando1.Parameters.AddWithValue("@Descrizione", DESC)
            Comando1.Parameters.AddWithValue("@Un", UN)
            Comando1.Parameters.AddWithValue("@Quantita", QTB)
            Comando1.Parameters.AddWithValue("@PrezzoUni", SCT)
            ' CStr formats with the current culture, so the stored rate text follows the machine's
            ' decimal separator.
            Comando1.Parameters.AddWithValue("@AliquotaIVA", CStr(IVA))
            Comando1.Parameters.AddWithValue("@Sconto", scontoass)
            ADATT = Comando1.ExecuteScalar
        Next
        Transazione.Commit()
        ' Clearing the reference after Commit stops the handler from calling Rollback on an
        ' already committed transaction if the Operazioni insert below fails.
        Transazione = Nothing
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim OPERDES As String
        OPERDES = Principale.TextBox6.Text

        ' Data and Ora are built as literal text. The time parts are not zero-padded, so 9:05:03
        ' is written as "9:5:3" after the date.
        Comando1 = New MySqlCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);", objConnection)
        ' The log text names the record by the number and year combo values, for example
        ' "Modificata la Fattura N°12 del 2023" when 12 and 2023 are selected; the operator comes
        ' from Principale.TextBox6.
        Comando1.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        Comando1.Parameters.AddWithValue("@Utente", OPERDES)
        Dim ADATTT As MySqlDataAdapter
        ADATTT = Comando1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        rds.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error is appended as one line to Error.log in the application's startup folder,
            ' with day/month/year, hour:minute, error number and description.
            System.IO.File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & DateTime.Now.Minute _
                                         & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)


        End If

        Exit Sub

HandlerError:
        ' Rollback is attempted only while the transaction is still pending and the connection is
        ' open, which undoes a partial line-item replacement. Any earlier updates stay stored.
        If Transazione IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then Transazione.Rollback()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & DateTime.Now.Minute _
                                         & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)


        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Any key other than a digit, backspace (code 8) or comma is swallowed, so "12,50" can be
        ' typed but "." or letters cannot. The number of commas is not limited.
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> Asc(",")) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick

        ' Clicking clears the "0,00" placeholder so typing starts from an empty box; any other
        ' content is left as it is.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> Asc(",")) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick

        ' Same placeholder clearing as TextBox15.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> Asc(",")) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick

        ' Same placeholder clearing as TextBox15.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' "Selezionare" is the placeholder entry, and choosing it changes nothing.
        If ComboBox1.Text = "Selezionare" Then Exit Sub

        ' A new year enables the month combo and refills it through riempimesi. It also clears and
        ' disables the number combo, so a number must be chosen again after the month, and
        ' cancellafattura runs last.
        ComboBox9.Enabled = True
        riempimesi()
        ComboBox7.Enabled = False
        ComboBox7.Text = ""
        cancellafattura()


    End Sub
End Class
