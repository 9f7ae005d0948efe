' Saves the quote shown on the form into MySQL and drives the form's input controls. Button2 sets
' Immediata to 1 and checks that there are rows, a customer name and a payment method. It then
' calls emettifattura, which inserts the Preventivi row, reads back its ID and uses that ID as the
' key for the header, VAT-rate, customer, line-item and note rows, then writes an Operazioni log
' entry, all over the shared objConnection. On success Button2 asks for printing, clears the form,
' refills the customer list and fetches a new number, in that order. Button4 removes VAT from the
' total once, and the key and click handlers keep TextBox15–17 to digits and commas.
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by Button2 before it validates and saves, and reset to 0 only after a successful
    ''' save. While it is 1, emettifattura ignores ComboBox1 and looks up client ID 0, and a filled
    ''' TextBox20 forces the "R" heading.
    ''' </summary>
    Dim Immediata As Integer

    ''' <summary>
    ''' Its text is stored as the quote's note in Table01.CampoA6.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    Private Function emettifattura() As Boolean
        ' Any runtime error jumps to L0 and skips the remaining steps. Rows inserted before the
        ' error stay in the database, since nothing here wraps them in a transaction. True once
        ' all is saved; False after an error, which has been shown and logged.
        On Error GoTo L0
        Dim Numero1 As Integer
        Dim nome As String
        nome = ""
        Dim cogn As String
        cogn = ""
        Dim ind As String
        ind = ""
        Dim catt As String
        catt = ""
        Dim citt As String
        citt = ""
        Dim pprov As String
        pprov = ""
        Dim stato1 As String
        stato1 = ""
        Dim paese As String
        paese = ""
        Dim capp As String
        capp = ""
        Dim ragsoc As String
        ragsoc = ""

        Dim cmdNumFT As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmdNumFT.Connection = objConnection
        numerofattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' CInt raises an error for text that is not a whole number, which jumps to L0 before
        ' anything is inserted. The value is replaced further down by the Preventivi row ID.
        Numero1 = CInt(TextBox1.Text)
        Dim data1 As Date
        ' CDate parses with the current culture, and only day, month and year are kept. They are
        ' spliced into the SQL as plain integers, for example day 5 and month 3 become ",5,3,".
        data1 = CDate(TextBox2.Text)
        Dim gg1, mese1, anno1 As Integer
        gg1 = data1.Day
        mese1 = data1.Month
        anno1 = data1.Year
        Dim SQL1 As String = "INSERT INTO Preventivi (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) VALUES (@Numero," & gg1 & "," & mese1 & "," & anno1 & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA)"
        Dim cmd1 As New MySqlCommand(SQL1, objConnection)
        cmd1.Parameters.AddWithValue("@Numero", TextBox1.Text)
        cmd1.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        cmd1.Parameters.AddWithValue("@ST", TextBox15.Text)
        cmd1.Parameters.AddWithValue("@SIN", TextBox16.Text)
        cmd1.Parameters.AddWithValue("@SIM", TextBox17.Text)
        cmd1.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        Dim da1 As MySqlDataAdapter = cmd1.ExecuteScalar

        ' The new row's ID is found by quote number and year. All the rows inserted below use this
        ' ID, not the typed number, in their Fattura or IDFattura column. If several rows share
        ' number and year, the first row the server returns is taken.
        SQL1 = "SELECT ID FROM Preventivi WHERE Numero=@Numero AND Anno=" & anno1 & ""
        Dim cmd19 As New MySqlCommand(SQL1, objConnection)
        cmd19.Parameters.AddWithValue("@Numero", TextBox1.Text)
        Dim dr19 As MySqlDataReader = cmd19.ExecuteReader
        dr19.Read()
        Numero1 = dr19(0)
        dr19.Close()
        SQL1 = "SELECT count(*) FROM DatiPreventivi"
        Dim cmd11 As New MySqlCommand(SQL1, objConnection)
        Dim dr11 As MySqlDataReader = cmd11.ExecuteReader
        dr11.Read()
        Dim esiste1 As Object = dr11(0)
        dr11.Close()
        ' The company data is read only when DatiPreventivi holds exactly one row. With zero or
        ' several rows, the header is saved with empty strings.
        If esiste1 = 1 Then


            SQL1 = "SELECT * FROM DatiPreventivi"
            Dim cmd As New MySqlCommand(SQL1, objConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader

            dr.Read()
            nome = dr(1).ToString()
            cogn = dr(2).ToString()
            ind = dr(3).ToString()
            catt = dr(4).ToString()
            citt = dr(5).ToString()
            pprov = dr(6).ToString()
            stato1 = dr(7).ToString()
            paese = dr(8).ToString()
            capp = dr(9).ToString()
            ragsoc = dr(10).ToString()

            dr.Close()
        End If


        ' Columns 1 to 10 of DatiPreventivi fill Nome, Via, N, CAP, Citta, Stato, Piva, CF, Reg
        ' and Logo in that order, whatever the local variable names suggest.
        Dim SQL11 As String = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & Numero1 & ",@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
        Dim cmd111 As New MySqlCommand(SQL11, objConnection)
        cmd111.Parameters.AddWithValue("@Nome", nome)
        cmd111.Parameters.AddWithValue("@Via", cogn)
        cmd111.Parameters.AddWithValue("@N", ind)
        cmd111.Parameters.AddWithValue("@CAP", catt)
        cmd111.Parameters.AddWithValue("@Citta", citt)
        cmd111.Parameters.AddWithValue("@Stato", pprov)
        cmd111.Parameters.AddWithValue("@Piva", stato1)
        cmd111.Parameters.AddWithValue("@CF", paese)
        cmd111.Parameters.AddWithValue("@Reg", capp)
        cmd111.Parameters.AddWithValue("@Logo", ragsoc)
        Dim da11 As MySqlDataAdapter = cmd111.ExecuteScalar


        ' Copies the four VAT rates as they read on Principale when the quote is saved.
        SQL11 = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Numero1 & ",@IVA1,@IVA2,@IVA3,@IVA4)"
        Dim cmd112 As New MySqlCommand(SQL11, objConnection)
        cmd112.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
        cmd112.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
        cmd112.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
        cmd112.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
        Dim da12 As MySqlDataAdapter = cmd112.ExecuteScalar
        Dim IDCliente As String = ""
        ' From Button2 Immediata is 1, so IDCliente is always "0" there. The Anagrafica branch
        ' then runs only if a row with ID 0 exists.
        If Immediata = 0 And ComboBox1.SelectedIndex <> -1 Then
            IDCliente = CLIENTE(ComboBox1.SelectedIndex)
        Else
            IDCliente = 0
        End If

        SQL11 = "SELECT count(*) FROM Anagrafica WHERE ID=" & IDCliente & ""
        Dim cmd11a As New MySqlCommand(SQL11, objConnection)
        Dim dr11a As MySqlDataReader = cmd11a.ExecuteReader
        dr11a.Read()
        Dim esiste11 As Integer = dr11a(0)
        dr11a.Close()

        ' Exactly one matching client row is required. Zero or several matches fall through to the
        ' form fields below.
        If esiste11 = 1 Then
            SQL11 = "SELECT * FROM Anagrafica WHERE ID=" & IDCliente & ""
            Dim cmd13 As New MySqlCommand(SQL11, objConnection)
            Dim dr13 As MySqlDataReader = cmd13.ExecuteReader
            Dim cognome As String
            cognome = ""
            ' Anagrafica columns 1, 2, 3, 8, 9, 10, 7, 17, 4, 11 and 31 feed RagSociale, Cognome,
            ' Nome, Via, N, CAP, Citta, Piva, CF, Stato and Provincia in that order.
            dr13.Read()
            nome = dr13(1).ToString()
            cogn = dr13(2).ToString()
            ind = dr13(3).ToString()
            catt = dr13(8).ToString()
            citt = dr13(9).ToString()
            pprov = dr13(10).ToString()
            stato1 = dr13(7).ToString()
            paese = dr13(17).ToString()
            capp = dr13(4).ToString()
            ragsoc = dr13(31).ToString()
            cognome = dr13(11).ToString()
            dr13.Close()
            Dim qual1 As Object
            qual1 = ""
            ' The heading type is "R" when RadioButton1 is checked, otherwise "CN". An immediate
            ' save with a non-empty TextBox20 also yields "R".
            If RadioButton1.Checked Then
                qual1 = "R"
            Else
                qual1 = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then
                    qual1 = "R"
                End If
            End If


            SQL11 = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & Numero1 & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"
            Dim cmd14 As New MySqlCommand(SQL11, objConnection)
            cmd14.Parameters.AddWithValue("@RagSociale", nome)
            cmd14.Parameters.AddWithValue("@Cognome", cogn)
            cmd14.Parameters.AddWithValue("@Nome", ind)
            cmd14.Parameters.AddWithValue("@Via", catt)
            cmd14.Parameters.AddWithValue("@N", citt)
            cmd14.Parameters.AddWithValue("@CAP", pprov)
            cmd14.Parameters.AddWithValue("@Citta", stato1)
            cmd14.Parameters.AddWithValue("@Piva", paese)
            cmd14.Parameters.AddWithValue("@CF", capp)
            cmd14.Parameters.AddWithValue("@Stato", cognome)
            cmd14.Parameters.AddWithValue("@Provincia", ragsoc)
            cmd14.Parameters.AddWithValue("@Intestazione", qual1)
            Dim da14 As MySqlDataAdapter = cmd14.ExecuteScalar


        Else
            ' The warning appears only for a real client ID that no longer has a single Anagrafica
            ' row. For ID 0 the form data is used without a message.
            If IDCliente <> 0 Then

                MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            End If


            Dim qual1 As Object
            qual1 = ""
            ' Unlike the branch above, here only RadioButton1 decides between "R" and "CN".
            If RadioButton1.Checked Then
                qual1 = "R"
            Else
                qual1 = "CN"
            End If

            SQL11 = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & Numero1 & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"
            Dim cmd14 As New MySqlCommand(SQL11, objConnection)
            cmd14.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
            cmd14.Parameters.AddWithValue("@Cognome", TextBox19.Text)
            cmd14.Parameters.AddWithValue("@Nome", TextBox21.Text)
            cmd14.Parameters.AddWithValue("@Via", TextBox4.Text)
            cmd14.Parameters.AddWithValue("@N", TextBox5.Text)
            cmd14.Parameters.AddWithValue("@CAP", TextBox7.Text)
            cmd14.Parameters.AddWithValue("@Citta", TextBox3.Text)
            cmd14.Parameters.AddWithValue("@Piva", TextBox8.Text)
            cmd14.Parameters.AddWithValue("@CF", TextBox9.Text)
            cmd14.Parameters.AddWithValue("@Stato", TextBox18.Text)
            cmd14.Parameters.AddWithValue("@Provincia", TextBox22.Text)
            cmd14.Parameters.AddWithValue("@Intestazione", qual1)
            Dim da14 As MySqlDataAdapter = cmd14.ExecuteScalar
        End If

        Dim qquant As String
        Dim pprez As String
        Dim dddesc As String
        Dim ppercent2 As Double
        Dim aliquota As String
        Dim pprez2 As String
        Dim piva As String
        Dim pprezzo3, descont, ose As String
        ' Each grid row becomes one ContenutoPreventivo row. A Nothing value in cell 1, 4, 7 or 9
        ' raises an error on ToString, and control jumps to L0 with the earlier rows already
        ' stored.
        For picod = 0 To DataGridView1.RowCount - 1
            dddesc = DataGridView1.Rows(picod).Cells(3).Value
            qquant = DataGridView1.Rows(picod).Cells(0).Value
            pprez = DataGridView1.Rows(picod).Cells(1).Value.ToString().Replace(",", ".")
            descont = DataGridView1.Rows(picod).Cells(2).Value
            pprez2 = DataGridView1.Rows(picod).Cells(4).Value.ToString().Replace(",", ".")
            pprezzo3 = DataGridView1.Rows(picod).Cells(9).Value.ToString().Replace(",", ".")
            piva = DataGridView1.Rows(picod).Cells(6).Value
            ose = DataGridView1.Rows(picod).Cells(7).Value.ToString().Replace(",", ".")
            ' The VAT percent is stored as a fraction with a dot decimal. For example, a cell
            ' value of 22 gives 0.22, which the Italian culture prints as "0,22" and the Replace
            ' turns into "0.22".
            ppercent2 = DataGridView1.Rows(picod).Cells(6).Value / 100
            aliquota = CStr(ppercent2)
            aliquota = aliquota.Replace(",", ".")

            SQL11 = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & Numero1 & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
            Dim cmd As New MySqlCommand(SQL11, objConnection)
            cmd.Parameters.AddWithValue("@Descrizione", dddesc)
            cmd.Parameters.AddWithValue("@Un", qquant)
            ' Cell 0 goes to Un, comma-to-dot cell 1 to Quantità, cell 4 to PrezzoUni, cell 7 to
            ' Sconto, cell 2 to CODICE and cell 9 to Prez3.
            cmd.Parameters.AddWithValue("@Quantita", pprez)
            cmd.Parameters.AddWithValue("@PrezzoUni", pprez2)
            cmd.Parameters.AddWithValue("@AliquotaIVA", aliquota)
            cmd.Parameters.AddWithValue("@Sconto", ose)
            cmd.Parameters.AddWithValue("@CODICE", descont)
            cmd.Parameters.AddWithValue("@Prez3", pprezzo3)
            Dim da As MySqlDataAdapter = cmd.ExecuteScalar

        Next


        Dim note As String
        note = TextBox23.Text
        ' Numero1 is stored quoted in CampoA5, which links the note to the Preventivi ID.
        Dim SQL2 As String = "INSERT INTO Table01 (CampoA5,CampoA6) VALUES ('" & Numero1 & "',@CampoA6)"
        Dim cmd2 As New MySqlCommand(SQL2, objConnection)
        cmd2.Parameters.AddWithValue("@CampoA6", note)
        Dim da2 As MySqlDataAdapter = cmd2.ExecuteScalar
        Dim campo1, campo2 As String
        If ComboBox6.Visible Then
            campo1 = ""
            campo2 = ""
            ' The net effect on TextBox13 is that a typographic ’ ends up as a plain '. For
            ' example, "l’ora" becomes "l''ora" and then "l'ora".
            campo1 = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("’", "''")
            campo2 = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Aggiorno Tabella Operazioni


        Dim testo As String = Principale.TextBox6.Text
        ' Ora is the date plus unpadded hour, minute and second, for example " 9:5:7". Testo
        ' records the number and date as typed on the form, and Utente comes from
        ' Principale.TextBox6.
        SQL1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim cmd101 As New MySqlCommand(SQL1, objConnection)
        cmd101.Parameters.AddWithValue("@Testo", "Emessa il Preventivo N°" & TextBox1.Text & " del " & TextBox2.Text)
        cmd101.Parameters.AddWithValue("@Utente", testo)
        Dim da101 As MySqlDataAdapter = cmd101.ExecuteScalar


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The reset is skipped when an error jumps to L0. Immediata then stays 1.
        Immediata = 0
        ' The success path also falls through to L0, where Err.Number is 0, so only Exit Function
        ' runs.
        emettifattura = True


' On error the function returns its default False. The connection is closed, a message is shown,
' and a line is appended to Error.log in the startup folder in the form "d/m/yyyy Ora:h:m - Error
' Number: …".
L0:     If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strErrorLog As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(strErrorLog, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number.ToString() & " Line:" & Err.Erl.ToString() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

        Exit Function
    End Function
    Private Sub TextBox15_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only keys accepted by IsNumeric, Backspace (code 8) and comma (code 44) pass, so a dot
        ' or minus sign cannot be typed. The same rule applies to TextBox16 and TextBox17.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox15_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clears the "0,00" placeholder on click so the user can type at once. Any other value is
        ' left alone.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox16_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox17_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub zInsPreventivo_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        ' Shown fires once, on the form's first display, so controlloDS runs after the controls
        ' are visible.
        controlloDS()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Immediata = 1

        ' In VB, And binds tighter than Or, so the name test passes when TextBox20 is filled, or
        ' when both TextBox19 and TextBox21 are. Rows and a payment method are required in every
        ' case. For example, TextBox19 "Rossi" with TextBox20 and TextBox21 both empty fails.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then

            ' A failed save has already shown its own message, so the sub simply stops. The form
            ' is left as it was for another try.
            If Not emettifattura() Then Exit Sub
            MsgBox("Preventivo emesso")
            Me.richiedistampa()
            Me.cancellatutto()
            Me.riempicomboclienti()
            Me.numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere il Preventivo!!!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim totdoc, scorpo_d As Double
        totdoc = CDbl(TextBox12.Text)
        Dim qual As Integer
        Dim iva_qual As String
        iva_qual = ComboBox3.Text

        ' The first VAT rate whose text equals ComboBox3 wins. With no match, qual stays 0 and the
        ' total is divided by 1, so it is unchanged.
        Select Case iva_qual
            Case Principale.IVA1.Text : qual = Principale.IVA1.Text
            Case Principale.IVA2.Text : qual = Principale.IVA2.Text
            Case Principale.IVA3.Text : qual = Principale.IVA3.Text
            Case Principale.IVA4.Text : qual = Principale.IVA4.Text
        End Select
        ' Removes VAT from a gross total, for example 122 with a rate of 22 gives 122 / 1.22 =
        ' 100.
        scorpo_d = totdoc / (1 + (qual / 100))
        Math.Round(scorpo_d, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(scorpo_d, 3, MidpointRounding.AwayFromZero)
        ' Disabling the button keeps VAT from being removed twice. A second click would turn 100
        ' into 100 / 1.22 = 81.967.
        Button4.Enabled = False

    End Sub

End Class
