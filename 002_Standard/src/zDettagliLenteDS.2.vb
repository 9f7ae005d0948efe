' Shows and edits one client's lens detail record. On load it takes the lens key and the client
' and frame fields from the zSchedaCliente form, then fills the lens fields from the
' DettaglioLenteSX row whose Lente matches that key. Saving counts the rows with that key to
' choose between UPDATE and INSERT, fills both from the same parameter builder, and then writes an
' entry to Operazioni. Typing a barcode that passes the UPC or EAN check digit test fills some
' lens fields from the matching Merce row tagged LENTE. Each database routine opens the shared
' MySQL connection only when it is closed.
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Public Class zDettagliLenteDS
    ''' <summary>
    ''' Both connection strings are built when the form instance is created, from the values then in
    ''' the Principale text boxes, so later edits to those boxes do not reach this instance. This
    ''' one points Jet OLE DB at the file path in Principale.TextBox5.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Principale.TextBox5.Text & ";" & "Persist Security Info=False")
    ''' <summary>
    ''' The single MySQL connection used by caricalente, salva and riempiLENTEdamerce; each of them
    ''' opens it only if it is closed.
    ''' </summary>
    Dim objConnection As MySqlConnection = New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Dim IDLente
    ''' <summary>
    ''' Set from column 0 of the loaded row; it stays empty when no row matches IDLente.
    ''' </summary>
    Dim ID

    Private Sub DettagliLenteDX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' IDLente must be set before caricalente runs, because its queries bind it as @Lente.
        IDLente = zSchedaCliente.TextBox48.Text
        caricacliente()
        caricamontatura()
        caricalente()
    End Sub
    ''' <summary>
    ''' Copies the frame fields as displayed on zSchedaCliente; TextBox12 and TextBox13 are reused
    ''' later in the Operazioni log text.
    ''' </summary>
    Private Sub caricamontatura()
        TextBox11.Text = zSchedaCliente.TextBox11.Text
        TextBox12.Text = zSchedaCliente.TextBox12.Text
        TextBox13.Text = zSchedaCliente.TextBox13.Text
        TextBox14.Text = zSchedaCliente.TextBox14.Text
        TextBox15.Text = zSchedaCliente.TextBox15.Text
        TextBox16.Text = zSchedaCliente.TextBox16.Text
        TextBox17.Text = zSchedaCliente.TextBox17.Text
        TextBox19.Text = zSchedaCliente.TextBox19.Text
        TextBox20.Text = zSchedaCliente.TextBox20.Text
    End Sub
    Private Sub caricacliente()
        TextBox1.Text = zSchedaCliente.TextBox1.Text
        TextBox2.Text = zSchedaCliente.TextBox2.Text


    End Sub
    Private Sub caricalente()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        ' Counting first means the row read runs only when a row exists; with zero rows the lens
        ' text boxes keep their current values.
        sql = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=@Lente"
        Dim objCommand = New MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Lente", IDLente)
        Dim lnRowAffetc As Integer
        Dim reader As MySqlDataReader
        reader = objCommand.ExecuteReader
        reader.Read()
        lnRowAffetc = reader(0)
        reader.Close()
        If lnRowAffetc > 0 Then
            sql = "SELECT * FROM DettaglioLenteSX WHERE Lente=@Lente"
            Dim objCommand2 As MySqlCommand = New MySqlCommand(sql, objConnection)
            objCommand2.Parameters.AddWithValue("@Lente", IDLente)
            Dim reader2 As MySqlDataReader
            reader2 = objCommand2.ExecuteReader
            reader2.Read()
            ' Column 1 is not read. Columns 2 to 15 fill TextBox3 to TextBox29 in the same order
            ' in which aggiungiParametriLente binds them, so changing one mapping means changing
            ' the other. Only the first matching row is read.
            ID = reader2(0)
            TextBox3.Text = reader2(2)
            TextBox4.Text = reader2(3)
            TextBox5.Text = reader2(4)
            TextBox6.Text = reader2(5)
            TextBox7.Text = reader2(6)
            TextBox8.Text = reader2(7)
            TextBox9.Text = reader2(8)
            TextBox10.Text = reader2(9)
            TextBox18.Text = reader2(10)
            TextBox21.Text = reader2(11)
            TextBox22.Text = reader2(12)
            TextBox23.Text = reader2(13)
            TextBox24.Text = reader2(14)
            TextBox29.Text = reader2(15)
            reader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        salva()
    End Sub
    ''' <summary>
    ''' Binds all fifteen parameters. The UPDATE and the INSERT in salva both use exactly these
    ''' names, so a placeholder added to either statement needs a matching line here.
    ''' </summary>
    Private Sub aggiungiParametriLente(ByVal objCommand As MySqlCommand)
        objCommand.Parameters.AddWithValue("@Lente", IDLente)
        objCommand.Parameters.AddWithValue("@TipoLente", TextBox3.Text)
        objCommand.Parameters.AddWithValue("@Fornitore", TextBox4.Text)
        objCommand.Parameters.AddWithValue("@TipoIndice", TextBox5.Text)
        objCommand.Parameters.AddWithValue("@Trattamento", TextBox6.Text)
        objCommand.Parameters.AddWithValue("@Colorazione", TextBox7.Text)
        objCommand.Parameters.AddWithValue("@Lotto", TextBox8.Text)
        objCommand.Parameters.AddWithValue("@Sfero", TextBox9.Text)
        objCommand.Parameters.AddWithValue("@Cyl", TextBox10.Text)
        objCommand.Parameters.AddWithValue("@Asse", TextBox18.Text)
        objCommand.Parameters.AddWithValue("@Addd", TextBox21.Text)
        objCommand.Parameters.AddWithValue("@Dp", TextBox22.Text)
        objCommand.Parameters.AddWithValue("@TI", TextBox23.Text)
        objCommand.Parameters.AddWithValue("@Diametri", TextBox24.Text)
        objCommand.Parameters.AddWithValue("@ClesseFiltro", TextBox29.Text)
    End Sub
    Private Sub salva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim lnRowAffetc As Integer
        Dim TextoOP As String
        ' The same count as in caricalente picks the statement. For example, a count of 1 gives an
        ' UPDATE and the text "Modificato il", while a count of 0 gives an INSERT and "Salvato
        ' il". The UPDATE changes every row that has that Lente.
        Dim sql As String = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=@Lente"
        Dim objCommand = New MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Lente", IDLente)
        Dim reader As MySqlDataReader
        reader = objCommand.ExecuteReader
        reader.Read()
        lnRowAffetc = reader(0)
        reader.Close()
        If lnRowAffetc > 0 Then
            sql = "UPDATE DettaglioLenteSX SET "
            sql += "TipoLente=@TipoLente,"
            sql += "Fornitore=@Fornitore, "
            sql += "TipoIndice=@TipoIndice,"
            sql += "Trattamento=@Trattamento,"
            sql += "Colorazione=@Colorazione, "
            sql += "Lotto=@Lotto,"
            sql += "Sfero=@Sfero,"
            sql += "Cyl=@Cyl, "
            sql += "Asse=@Asse,"
            sql += "Addd=@Addd,"
            sql += "Dp=@Dp, "
            sql += "TI=@TI,"
            sql += "Diametri=@Diametri,"
            sql += "ClesseFiltro=@ClesseFiltro "
            sql += "WHERE Lente=@Lente"
            Dim objCommand2 As MySqlCommand = New MySqlCommand(sql, objConnection)
            aggiungiParametriLente(objCommand2)
            Dim reader2 As MySqlDataAdapter
            reader2 = objCommand2.ExecuteScalar

            TextoOP = "Modificato il"

        Else
            sql = "INSERT INTO DettaglioLenteSX  (Lente,TipoLente,Fornitore, TipoIndice,Trattamento,Colorazione, Lotto,"
            sql += "Sfero,Cyl, Asse,Addd,Dp, TI,Diametri,ClesseFiltro) VALUES "
            sql += "(@Lente,@TipoLente,@Fornitore,@TipoIndice,"
            sql += "@Trattamento,@Colorazione,@Lotto,@Sfero,"
            sql += "@Cyl,@Asse,@Addd,@Dp,"
            sql += "@TI,@Diametri,@ClesseFiltro)"

            Dim objCommand2 As MySqlCommand = New MySqlCommand(sql, objConnection)
            aggiungiParametriLente(objCommand2)
            Dim reader2 As MySqlDataAdapter
            reader2 = objCommand2.ExecuteScalar
            TextoOP = "Salvato il"
        End If
        '---------------------------------------------------------------------------------------------------------------
        '--------------------------------------------------------------------------------------------------------------
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ut = Principale.TextBox6.Text
        ' Data and Ora both take the date from Principale.DataMySql; Ora adds the hour, minute and
        ' second without padding, so 09:05:07 is written as 9:5:7. Only Testo and Utente are bound
        ' as parameters.
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim objCommand4 As MySqlCommand = New MySqlCommand(sql, objConnection)
        ' With TextoOP "Salvato il", frame fields A and B and client X Y, the stored text is
        ' "Salvato il dettaglio Lente DS (A B) del Cliente: X Y".
        objCommand4.Parameters.AddWithValue("@Testo", TextoOP & " dettaglio Lente DS (" & TextBox12.Text & " " & TextBox13.Text & ") del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        objCommand4.Parameters.AddWithValue("@Utente", ut)
        Dim reader4 As MySqlDataAdapter
        reader4 = objCommand4.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Dettagli Salvati.")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub TextBox88_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox88.TextChanged
        ' Runs on every keystroke. Because And and Or do not short-circuit, both check functions
        ' run for any text; each one returns 0 for the wrong length, so a 13-character code never
        ' passes as UPC.
        If (((TextBox88.Text.Length = 12) And (controllaseUPC(TextBox88.Text) = 1)) Or ((TextBox88.Text.Length = 13) And (controllaseEAN(TextBox88.Text) = 1))) Then
            riempiLENTEdamerce()
        End If
    End Sub
    Private Sub riempiLENTEdamerce()
        ' Any runtime error jumps to ErrorTrap. A normal run also falls through into that label,
        ' where Err.Number is 0, so nothing is shown or logged.
        On Error GoTo ErrorTrap
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        ' Campo10='LENTE' limits the match to articles tagged as lenses; without it, a frame or
        ' other article with the same barcode could fill the lens fields.
        sql = "SELECT count(*) FROM Merce WHERE CODBAR=@CodBar AND Campo10='LENTE'"
        Dim objCommand = New MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@CodBar", TextBox88.Text)
        Dim reader As MySqlDataReader
        reader = objCommand.ExecuteReader
        reader.Read()
        Dim lnRowAffetc
        lnRowAffetc = reader(0)
        reader.Close()
        If lnRowAffetc > 0 Then
            sql = "SELECT * FROM Merce WHERE CODBAR=@CodBar AND Campo10='LENTE'"
            Dim objCommand2 As MySqlCommand = New MySqlCommand(sql, objConnection)
            objCommand2.Parameters.AddWithValue("@CodBar", TextBox88.Text)
            Dim reader2 As MySqlDataReader
            reader2 = objCommand2.ExecuteReader
            reader2.Read()


            ' Only six lens fields are filled, taken from the Merce columns named in the trailing
            ' comments; the other lens boxes keep what they held.
            TextBox3.Text = reader2(3).ToString()    'TIPO
            TextBox4.Text = reader2(17).ToString()    'FORNITORE
            TextBox10.Text = reader2(6).ToString()    'CYL
            TextBox7.Text = reader2(11).ToString()    'COLORE
            TextBox6.Text = reader2(5).ToString() 'TRATTAMENTO
            TextBox24.Text = reader2(10).ToString()    'DIAMETRO


            reader2.Close()
        Else
            MsgBox("LENTE non presente.", MsgBoxStyle.Exclamation)
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        '********************************************************************************
ErrorTrap:
        ' A nonzero Err.Number shows a message and then appends one line to Error.log in the
        ' startup folder. The date in that line is day/month/year without padding.
        If Err.Number Then
            'Display error message if any
            Dim asd() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf, "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(asd), MsgBoxStyle.OkOnly)
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim sdsa() As String = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", DateTime.Now.Hour, ":", DateTime.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            System.IO.File.AppendAllText(path, String.Concat(sdsa))
        End If
        '********************************************************************************
    End Sub
    ''' <summary>
    ''' Validates an EAN-13 code and returns 1 or 0. For example, with 1234567890128 the odd
    ''' positions sum to 1+3+5+7+9+1=26 and the even positions to 2+4+6+8+0+2=22. 3*22+26=92, adding
    ''' 8 reaches 100, and the last digit is 8, so the result is 1.
    ''' </summary>
    Public Function controllaseEAN(ByVal textboxbb As String)
        '  Indirizzo   =   Definisce la variabile come valore intero
        Dim Cifra(13) As Integer
        Dim Indirizzo, SommaDispari, SommaPari, Contatore, Resto, RestoSP As Integer
        If textboxbb.Length = 13 Then
            For i As Integer = 1 To 13
                ' A non-digit character returns 0 before the conversion, so Int only ever receives
                ' a single digit. Element 0 of Cifra is unused, so Cifra(i) matches position i.
                If textboxbb(i - 1) < "0"c Or textboxbb(i - 1) > "9"c Then Return 0
                Cifra(i) = Int(textboxbb(i - 1).ToString)
            Next
            ' Positions 1 to 12 are weighted 1 when odd and 3 when even; position 13 is the check
            ' digit.
            SommaDispari = Cifra(1) + Cifra(3) + Cifra(5) + Cifra(7) + Cifra(9) + Cifra(11)
            SommaPari = Cifra(2) + Cifra(4) + Cifra(6) + Cifra(8) + Cifra(10) + Cifra(12)
            RestoSP = 3 * SommaPari + SommaDispari
            ' Finds the smallest amount from 0 to 9 that brings the weighted sum to a multiple of
            ' ten. The loop always exits by Contatore 9, so 10 is never reached.
            For Contatore = 0 To 10
                Math.DivRem(RestoSP + Contatore, 10, Resto)
                If Resto = 0 Then
                    Indirizzo = Contatore
                    Exit For
                End If
            Next Contatore
            'Corretto
            If Indirizzo = Cifra(13) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Validates a 12-digit UPC code and returns 1 or 0. Here the odd positions get weight 3. For
    ''' example, with 123456789012 the odd positions sum to 26, giving 78, and the even positions 2
    ''' to 10 sum to 20. 98 needs 2 to reach 100, and the last digit is 2, so the result is 1.
    ''' </summary>
    Public Function controllaseUPC(ByVal textboxAA As String)
        '  Indirizzo   =   Definisce la variabile come valore intero
        Dim Cifra(12) As Integer
        Dim Indirizzo, SommaDispari, SommaPari, Contatore, Resto, RestoSP As Integer
        If textboxAA.Length = 12 Then
            For i As Integer = 1 To 12
                If textboxAA(i - 1) < "0"c Or textboxAA(i - 1) > "9"c Then Return 0
                Cifra(i) = Int(textboxAA(i - 1).ToString())
            Next
            SommaDispari = Cifra(1) + Cifra(3) + Cifra(5) + Cifra(7) + Cifra(9) + Cifra(11)
            SommaPari = Cifra(2) + Cifra(4) + Cifra(6) + Cifra(8) + Cifra(10)
            RestoSP = 3 * SommaDispari + SommaPari
            For Contatore = 0 To 10
                Math.DivRem(RestoSP + Contatore, 10, Resto)
                If Resto = 0 Then
                    Indirizzo = Contatore
                    Exit For
                End If
            Next Contatore
            ' Indirizzo starts at 0 and is always set by the loop above, so a sum that is already
            ' a multiple of ten needs a check digit of 0.
            If Indirizzo = Cifra(12) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function
End Class
