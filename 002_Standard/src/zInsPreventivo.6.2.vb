' Saves a quote entered on this form into the MySQL database and keeps the form's three amount
' boxes to plain decimal input. Button2 checks the entered data, sets the shared Immediata flag to
' 1 and calls emettifattura, which writes every table through the shared objConnection. After a
' successful save it runs richiedistampa, cancellatutto, riempicomboclienti and numerofattura, in
' that order. The save also reads values from the Principale form and the CLIENTE array.
Imports MySql.Data.MySqlClient
Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

#Region "EmettiFattura"
    ''' <summary>
    ''' Writes one quote across several tables in a fixed order: header, letterhead, VAT, customer,
    ''' item lines, note, log. Every later insert is keyed on the header ID read back at the start.
    ''' Each statement runs on its own with no transaction, so earlier rows stay written if a later
    ''' one fails. True once all is saved; False after an error, which has been shown and logged.
    ''' </summary>
    Private Function emettifattura() As Boolean
        ' Any runtime error jumps to the Err label, so a failure partway leaves earlier inserts
        ' written and returns the Boolean default False, because True is only assigned at the end.
        On Error GoTo Err
        Dim Eseguito As String
        Dim Rag2 As String
        Dim Cognome2 As String
        Dim Nome2 As String
        Dim Indirizzo2 As String
        Dim Citta2 As String
        Dim CAP2 As String
        Dim Stato2 As String
        Dim CF2 As String
        Dim Piva2 As String
        Dim Provincia2 As String
        ' The letterhead values start empty so the IntestazionePreventivi insert still has ten
        ' values when DatiPreventivi does not hold exactly one row.
        Rag2 = ""
        Cognome2 = ""
        Nome2 = ""
        Indirizzo2 = ""
        Citta2 = ""
        CAP2 = ""
        Stato2 = ""
        CF2 = ""
        Piva2 = ""
        Provincia2 = ""
        Dim CommandSQL2 As MySqlCommand
        CommandSQL2 = New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        CommandSQL2.Connection = objConnection
        ' numerofattura runs before TextBox1 is read as the quote number below.
        numerofattura()
        Dim NumeroDiFatt As Integer
        Dim myReader As MySqlDataReader
        Dim myReader2 As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' If TextBox1 is not a whole number, CInt raises an error and control reaches the handler
        ' before anything is inserted.
        NumeroDiFatt = CInt(TextBox1.Text)
        ' The implicit String-to-Date conversion also raises on unparseable text, again before any
        ' write, so day, month and year come from a valid date.
        Dim ot As Date = TextBox2.Text
        Dim giornoDataCarico As Integer
        Dim meseDataCarico As Integer
        Dim annoDataCarico As Integer
        giornoDataCarico = ot.Day
        meseDataCarico = ot.Month
        annoDataCarico = ot.Year
        ' Day, month and year are joined into the SQL as integers, while the text values go in as
        ' parameters.
        Eseguito = "INSERT INTO Preventivi (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) VALUES (@Numero," & giornoDataCarico & "," & meseDataCarico & "," & annoDataCarico & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA)"
        Dim scriviPreventivo As New MySqlCommand(Eseguito, objConnection)
        scriviPreventivo.Parameters.AddWithValue("@Numero", TextBox1.Text)
        scriviPreventivo.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        scriviPreventivo.Parameters.AddWithValue("@ST", TextBox15.Text)
        scriviPreventivo.Parameters.AddWithValue("@SIN", TextBox16.Text)
        scriviPreventivo.Parameters.AddWithValue("@SIM", TextBox17.Text)
        scriviPreventivo.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        Dim DataAdapter As MySqlDataAdapter
        DataAdapter = scriviPreventivo.ExecuteScalar
        Dim FatturaInt As Integer
        ' The new header's ID is found by number and year. If several rows match, the first row
        ' returned is used. If none match, reading column 0 raises and the header row stays
        ' written.
        Eseguito = "SELECT ID FROM Preventivi WHERE Numero=@Numero AND Anno=" & annoDataCarico & ""
        Dim cercaFattura As New MySqlCommand(Eseguito, objConnection)
        cercaFattura.Parameters.AddWithValue("@Numero", TextBox1.Text)
        myReader2 = cercaFattura.ExecuteReader
        myReader2.Read()
        FatturaInt = myReader2(0)
        myReader2.Close()
        Eseguito = "SELECT count(*) FROM DatiPreventivi"
        Dim ControllaFattura As New MySqlCommand(Eseguito, objConnection)
        myReader = ControllaFattura.ExecuteReader()
        myReader.Read()
        Dim Trovate As Object
        Trovate = myReader(0)
        myReader.Close()
        ' The letterhead is copied only when DatiPreventivi has exactly one row; with zero or
        ' several rows the empty strings set above are stored.
        If Trovate = 1 Then
            Eseguito = "SELECT * FROM DatiPreventivi"
            Dim ControllaFattura2 As New MySqlCommand(Eseguito, objConnection)
            Dim myreader4 As MySqlDataReader
            myreader4 = ControllaFattura2.ExecuteReader
            myreader4.Read()
            Rag2 = myreader4(1).ToString
            Cognome2 = myreader4(2).ToString
            Nome2 = myreader4(3).ToString
            Indirizzo2 = myreader4(4).ToString
            Citta2 = myreader4(5).ToString
            CAP2 = myreader4(6).ToString
            Stato2 = myreader4(7).ToString
            CF2 = myreader4(8).ToString
            Piva2 = myreader4(9).ToString
            Provincia2 = myreader4(10).ToString
            myreader4.Close()
        End If
        ' The ten values read from DatiPreventivi columns 1 to 10 are bound in read order to Nome,
        ' Via, N, CAP, Citta, Stato, Piva, CF, Reg and Logo.
        Eseguito = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & FatturaInt & ",@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
        Dim Nat As New MySqlCommand(Eseguito, objConnection)
        Nat.Parameters.AddWithValue("@Nome", Rag2)
        Nat.Parameters.AddWithValue("@Via", Cognome2)
        Nat.Parameters.AddWithValue("@N", Nome2)
        Nat.Parameters.AddWithValue("@CAP", Indirizzo2)
        Nat.Parameters.AddWithValue("@Citta", Citta2)
        Nat.Parameters.AddWithValue("@Stato", CAP2)
        Nat.Parameters.AddWithValue("@Piva", Stato2)
        Nat.Parameters.AddWithValue("@CF", CF2)
        Nat.Parameters.AddWithValue("@Reg", Piva2)
        Nat.Parameters.AddWithValue("@Logo", Provincia2)
        Dim DataAdapter2 As MySqlDataAdapter
        DataAdapter2 = Nat.ExecuteScalar
        ' The four VAT rates are copied from the Principale form at the moment of saving, so later
        ' changes there do not alter this quote.
        Eseguito = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & FatturaInt & ",@IVA1,@IVA2,@IVA3,@IVA4)"
        Dim Nat2 As New MySqlCommand(Eseguito, objConnection)
        Nat2.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
        Nat2.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
        Nat2.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
        Nat2.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
        Dim DataAdapter3 As MySqlDataAdapter
        DataAdapter3 = Nat2.ExecuteScalar
        Dim ClienteFall As String
        ClienteFall = ""
        ' With Immediata 0 the customer ID comes from CLIENTE at the combo's selected index. With
        ' Immediata 1, as set by Button2, it is 0, which routes to the typed-in fields unless an
        ' Anagrafica row with ID 0 exists.
        If Immediata = 0 Then
            ClienteFall = CLIENTE(ComboBox1.SelectedIndex)
        Else
            ClienteFall = 0
        End If
        Eseguito = "SELECT count(*) FROM Anagrafica WHERE ID=" & ClienteFall & ""
        Dim ControllaAna As New MySqlCommand(Eseguito, objConnection)
        Dim myreader3 As MySqlDataReader
        myreader3 = ControllaAna.ExecuteReader
        myreader3.Read()
        Dim TrovataAna As Integer
        TrovataAna = myreader3(0)
        myreader3.Close()
        ' The stored customer record is used only when exactly one row has this ID; otherwise the
        ' values typed into the form's text boxes are saved.
        If TrovataAna = 1 Then
            Dim CodiceCli As String
            Dim Nome As String
            Dim Cognome As String
            Dim Rag As String
            Dim Indirizzo As String
            Dim Citta As String
            Dim CAP As String
            Dim Stato As String
            Dim CF As String
            Dim Piva As String
            Dim Sito As Object

            Eseguito = "SELECT * FROM Anagrafica WHERE ID=" & ClienteFall & ""
            Dim ControllaAna2 As New MySqlCommand(Eseguito, objConnection)
            Dim myreader5 As MySqlDataReader
            myreader5 = ControllaAna2.ExecuteReader
            myreader5.Read()
            ' Anagrafica columns are read by position. The eleven values are then bound, in this
            ' read order, to the ClientePreventivo parameters from @RagSociale to @Provincia.
            CodiceCli = myreader5(1).ToString
            Rag = myreader5(2).ToString
            Nome = myreader5(3).ToString
            Cognome = myreader5(8).ToString
            Indirizzo = myreader5(9).ToString
            Citta = myreader5(10).ToString
            CAP = myreader5(7).ToString
            Stato = myreader5(17).ToString
            CF = myreader5(4).ToString
            Sito = myreader5(31).ToString
            Piva = myreader5(11).ToString
            myreader5.Close()
            Dim Intestaz As Object
            Intestaz = ""
            ' Intestazione is "R" when RadioButton1 is checked, otherwise "CN". In immediate mode
            ' a non-empty TextBox20 also gives "R".
            If RadioButton1.Checked = True Then
                Intestaz = "R"
            Else
                Intestaz = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then
                    Intestaz = "R"
                End If
            End If
            Eseguito = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & FatturaInt & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"
            Dim DataAdapter5 As MySqlDataAdapter
            Dim Nat3 As New MySqlCommand(Eseguito, objConnection)
            Nat3.Parameters.AddWithValue("@RagSociale", CodiceCli)
            Nat3.Parameters.AddWithValue("@Cognome", Rag)
            Nat3.Parameters.AddWithValue("@Nome", Nome)
            Nat3.Parameters.AddWithValue("@Via", Cognome)
            Nat3.Parameters.AddWithValue("@N", Indirizzo)
            Nat3.Parameters.AddWithValue("@CAP", Citta)
            Nat3.Parameters.AddWithValue("@Citta", CAP)
            Nat3.Parameters.AddWithValue("@Piva", Stato)
            Nat3.Parameters.AddWithValue("@CF", CF)
            Nat3.Parameters.AddWithValue("@Stato", Piva)
            Nat3.Parameters.AddWithValue("@Provincia", Sito)
            Nat3.Parameters.AddWithValue("@Intestazione", Intestaz)
            DataAdapter5 = Nat3.ExecuteScalar
        Else
            ' The warning appears only for a real customer ID that has no Anagrafica row. In
            ' immediate mode the ID is 0, so the typed data are saved silently.
            If ClienteFall <> 0 Then
                MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            End If
            Dim Intestaz As Object
            Intestaz = ""
            If RadioButton1.Checked = True Then
                Intestaz = "R"
            Else
                Intestaz = "CN"
            End If
            Eseguito = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & FatturaInt & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"
            Dim DataAdapter7 As MySqlDataAdapter
            Dim Nat5 As New MySqlCommand(Eseguito, objConnection)
            Nat5.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
            Nat5.Parameters.AddWithValue("@Cognome", TextBox19.Text)
            Nat5.Parameters.AddWithValue("@Nome", TextBox21.Text)
            Nat5.Parameters.AddWithValue("@Via", TextBox4.Text)
            Nat5.Parameters.AddWithValue("@N", TextBox5.Text)
            Nat5.Parameters.AddWithValue("@CAP", TextBox7.Text)
            Nat5.Parameters.AddWithValue("@Citta", TextBox3.Text)
            Nat5.Parameters.AddWithValue("@Piva", TextBox8.Text)
            Nat5.Parameters.AddWithValue("@CF", TextBox9.Text)
            Nat5.Parameters.AddWithValue("@Stato", TextBox18.Text)
            Nat5.Parameters.AddWithValue("@Provincia", TextBox22.Text)
            Nat5.Parameters.AddWithValue("@Intestazione", Intestaz)
            DataAdapter7 = Nat5.ExecuteScalar

        End If
        Dim ArtI As String
        Dim Conter5 As Integer
        Dim iva1 As Double
        Dim ArtI2 As String
        ' Each grid row becomes one ContenutoPreventivo line keyed on the header ID. An empty grid
        ' inserts no lines, though Button2 only calls this with at least one row.
        For Conter5 = 0 To DataGridView1.RowCount - 1 Step 1
            ArtI2 = DataGridView1.Rows(Conter5).Cells(3).Value
            ArtI = DataGridView1.Rows(Conter5).Cells(0).Value
            ' Decimal commas are turned into dots so the numeric text suits the database. For
            ' example "2,5" in the quantity cell is stored as "2.5".
            Dim Conta As String = DataGridView1.Rows(Conter5).Cells(1).Value.ToString.Replace(",", ".")
            Dim ArtC As String = DataGridView1.Rows(Conter5).Cells(2).Value
            Dim APre1 As String = DataGridView1.Rows(Conter5).Cells(4).Value.ToString.Replace(",", ".")
            Dim APre As String = DataGridView1.Rows(Conter5).Cells(9).Value.ToString.Replace(",", ".")
            Dim AMisura As String = DataGridView1.Rows(Conter5).Cells(6).Value
            Dim IVA As String = DataGridView1.Rows(Conter5).Cells(7).Value.ToString.Replace(",", ".")
            ' The rate is cell 6 divided by 100, so 22 becomes 0.22. If the conversion to text
            ' writes "0,22", the comma is then replaced to give "0.22". A non-numeric cell 6
            ' raises and ends the save at this row.
            iva1 = DataGridView1.Rows(Conter5).Cells(6).Value / 100
            Dim Iva1I As String
            Iva1I = iva1
            Iva1I = Iva1I.Replace(",", ".")
            Eseguito = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & FatturaInt & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
            Dim ListaArt As New MySqlCommand(Eseguito, objConnection)
            ListaArt.Parameters.AddWithValue("@Descrizione", ArtI2)
            ListaArt.Parameters.AddWithValue("@Un", ArtI)
            ListaArt.Parameters.AddWithValue("@Quantita", Conta)
            ListaArt.Parameters.AddWithValue("@PrezzoUni", APre1)
            ListaArt.Parameters.AddWithValue("@AliquotaIVA", Iva1I)
            ListaArt.Parameters.AddWithValue("@Sconto", IVA)
            ListaArt.Parameters.AddWithValue("@CODICE", ArtC)
            ListaArt.Parameters.AddWithValue("@Prez3", APre)
            Dim DataAdapter6 As MySqlDataAdapter
            DataAdapter6 = ListaArt.ExecuteScalar
        Next

        'TABELLA ESTERNA
        'TABELLA ESTERNA
        Dim bodyT As String
        bodyT = TextBox23.Text
        ' The header ID is written as quoted text next to the body text from TextBox23.
        Eseguito = "INSERT INTO Table01 (CampoA5,CampoA6) VALUES ('" & FatturaInt & "',@CampoA6)"
        Dim zero2 As New MySqlCommand(Eseguito, objConnection)
        zero2.Parameters.AddWithValue("@CampoA6", bodyT)
        Dim DataAdapter4 As MySqlDataAdapter
        DataAdapter4 = zero2.ExecuteScalar
        ' Apostrophes in TextBox13, both straight and typographic, are doubled into tespag and
        ' then turned back into single straight ones. As a result TextBox13 ends with straight
        ' apostrophes where it had typographic ones.
        If ComboBox6.Visible = True Then
            Dim testofattura2 As String
            testofattura2 = ""
            Dim tespag As String
            tespag = ""
            testofattura2 = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("’", "''")
            tespag = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim OPE As String
        OPE = Principale.TextBox6.Text
        ' The log time is built as hour:minute:second without zero padding, so 9:05:03 is written
        ' as 9:5:3.
        Eseguito = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim Rapp As New MySqlCommand(Eseguito, objConnection)
        ' The log text repeats the quote number and the date exactly as typed in TextBox1 and
        ' TextBox2.
        Rapp.Parameters.AddWithValue("@Testo", "Emessa il Preventivo N°" & TextBox1.Text & " del " & TextBox2.Text)
        Rapp.Parameters.AddWithValue("@Utente", OPE)
        Dim DataAdapter8 As MySqlDataAdapter
        DataAdapter8 = Rapp.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Immediata is reset only on success, so the next call uses the customer combo again
        ' unless Button2 sets immediate mode anew.
        Immediata = 0
        emettifattura = True
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString + "/" + Now.Month.ToString + "/" + Now.Year.ToString + " Ora:" & Now.Hour & ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        End If
        Exit Function
' Closes the connection and shows the error number. It then appends a line to Error.log in the
' program's startup folder with the date, hour:minute, error number, form name and description.
' The function returns False.
Err:    'This is where you would put code to handle a possible error 
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString + "/" + Now.Month.ToString + "/" + Now.Year.ToString + " Ora:" & Now.Hour & ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        End If
    End Function

#End Region

#Region "Calcola"

    ''' <summary>
    ''' Only digits, backspace (code 8) and the comma (code 44) get through, so decimals must be
    ''' typed with a comma, matching the "0,00" default.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' se non e' un numero non accetta
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Clicking clears the "0,00" default so a new amount can be typed without deleting it first.
    ''' Any other value is left alone.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' se non e' un numero non accetta
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' se non e' un numero non accetta
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub

#End Region

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' controlloDS runs each time the Shown event fires, which is when the form is first displayed.
    ''' </summary>
    Private Sub InsFattura_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()
    End Sub

    ''' <summary>
    ''' Immediate mode is set before validation and stays set if validation or the save fails.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Immediata = 1
        ' And binds tighter than Or, so a quote needs grid rows, a payment choice, and either
        ' TextBox20 or both TextBox19 and TextBox21. For example, only TextBox19 filled is
        ' rejected.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            ' On failure the error has already been shown, so nothing is printed and the form
            ' keeps its data for another attempt.
            If Not emettifattura() Then Exit Sub
            MsgBox("Preventivo emesso")
            ' Printing is requested before cancellatutto runs, and numerofattura runs last to
            ' prepare the next quote.
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere il Preventivo!!!", MsgBoxStyle.Critical)
        End If
    End Sub
End Class
