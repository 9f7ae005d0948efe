' Shows, and lets the user edit, one lens-detail record stored in the DettaglioLenteSX table of a
' MySQL database, together with customer and frame data copied from the zSchedaCliente form. On
' load, the lens key is read from that form before anything else, because both loading and saving
' filter on it. Saving does an insert or an update depending on whether a row for the key already
' exists, then writes a line to the Operazioni table. A valid 12-digit UPC or 13-digit EAN typed
' into the barcode box pre-fills some lens fields from the Merce table. All database methods share
' one MySQL connection field: each opens it when it is closed and closes it when done.
Imports System.ServiceModel
Imports System.Math
Imports System.Threading
Imports System.Data.OleDb
Imports System.ServiceModel.Channels
Imports MySql.Data.MySqlClient
Imports System.IO

Public Class zDettagliLenteDS
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False") ''Source , Database ,UID , PWD
    ''' <summary>
    ''' Shared by every query method in the form; it is built from Principale's text boxes when the
    ''' form is created, so changes made there later do not reach it.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Key of the lens record; every SELECT, UPDATE and INSERT on DettaglioLenteSX uses it as the
    ''' Lente value.
    ''' </summary>
    Dim IDLente
    Dim ID
    Private Sub zDettagliLenteDS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must be set before caricalente runs, otherwise the lookup would filter on an empty
        ' value.
        IDLente = zSchedaCliente.TextBox48.Text
        caricacliente()
        caricamontatura()
        caricalente()
    End Sub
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
    ''' <summary>
    ''' Counts the matching rows first and reads the record only when the count is above zero, so a
    ''' new lens leaves the fields blank. Only the first returned row is read. Columns are taken by
    ''' position, from 2 to 15, into the text boxes, so the table's column order must match; column
    ''' 1 is skipped.
    ''' </summary>
    Private Sub caricalente()
        ''Cerco la lente
        Dim sql As String
        Dim RicercaCliente As MySqlCommand
        Dim RicercaClienteR As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ii As Integer
        sql = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=@Lente"
        RicercaCliente = New MySqlCommand(sql, objConnection)
        RicercaCliente.Parameters.AddWithValue("@Lente", IDLente)
        RicercaClienteR = RicercaCliente.ExecuteReader
        RicercaClienteR.Read()
        ii = RicercaClienteR.Item(0)
        RicercaClienteR.Close()

        ' When the count is zero, no row is read and the boxes keep whatever the designer gave
        ' them.
        If ii > 0 Then
            sql = "SELECT * FROM DettaglioLenteSX WHERE Lente=@Lente"
            Dim RicercaClienteR1 As MySqlDataReader
            RicercaCliente = New MySqlCommand(sql, objConnection)
            RicercaCliente.Parameters.AddWithValue("@Lente", IDLente)
            RicercaClienteR1 = RicercaCliente.ExecuteReader
            RicercaClienteR1.Read()
            ID = RicercaClienteR1.Item(0)
            TextBox3.Text = RicercaClienteR1.Item(2)
            TextBox4.Text = RicercaClienteR1.Item(3)
            TextBox5.Text = RicercaClienteR1.Item(4)
            TextBox6.Text = RicercaClienteR1.Item(5)
            TextBox7.Text = RicercaClienteR1.Item(6)
            TextBox8.Text = RicercaClienteR1.Item(7)
            TextBox9.Text = RicercaClienteR1.Item(8)
            TextBox10.Text = RicercaClienteR1.Item(9)
            TextBox18.Text = RicercaClienteR1.Item(10)
            TextBox21.Text = RicercaClienteR1.Item(11)
            TextBox22.Text = RicercaClienteR1.Item(12)
            TextBox23.Text = RicercaClienteR1.Item(13)
            TextBox24.Text = RicercaClienteR1.Item(14)
            TextBox29.Text = RicercaClienteR1.Item(15)
            RicercaClienteR1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        salva()
    End Sub
    ''' <summary>
    ''' Binds all fifteen named parameters that both the UPDATE and the INSERT in salva expect. Each
    ''' statement must use exactly these names, and the text boxes map to the same columns that
    ''' caricalente fills by position.
    ''' </summary>
    Private Sub aggiungiParametriLente(ByVal comando As MySqlCommand)
        comando.Parameters.AddWithValue("@Lente", IDLente)
        comando.Parameters.AddWithValue("@TipoLente", TextBox3.Text)
        comando.Parameters.AddWithValue("@Fornitore", TextBox4.Text)
        comando.Parameters.AddWithValue("@TipoIndice", TextBox5.Text)
        comando.Parameters.AddWithValue("@Trattamento", TextBox6.Text)
        comando.Parameters.AddWithValue("@Colorazione", TextBox7.Text)
        comando.Parameters.AddWithValue("@Lotto", TextBox8.Text)
        comando.Parameters.AddWithValue("@Sfero", TextBox9.Text)
        comando.Parameters.AddWithValue("@Cyl", TextBox10.Text)
        comando.Parameters.AddWithValue("@Asse", TextBox18.Text)
        comando.Parameters.AddWithValue("@Addd", TextBox21.Text)
        comando.Parameters.AddWithValue("@Dp", TextBox22.Text)
        comando.Parameters.AddWithValue("@TI", TextBox23.Text)
        comando.Parameters.AddWithValue("@Diametri", TextBox24.Text)
        comando.Parameters.AddWithValue("@ClesseFiltro", TextBox29.Text)
    End Sub
    ''' <summary>
    ''' Works as an upsert keyed on IDLente: a count above zero leads to an UPDATE of every detail
    ''' column, otherwise a new row is inserted. Then one audit row is added to Operazioni. Its
    ''' Testo starts with "Modificato il" or "Salvato il", followed by fields 12 and 13 and the two
    ''' customer fields, and its Utente comes from Principale.TextBox6.
    ''' </summary>
    Private Sub salva()
        ''Cerco la lente
        Dim sql As String
        Dim RicercaCliente As MySqlCommand
        Dim RicercaClienteR As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ii As Integer
        sql = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=@Lente"
        RicercaCliente = New MySqlCommand(sql, objConnection)
        RicercaCliente.Parameters.AddWithValue("@Lente", IDLente)
        RicercaClienteR = RicercaCliente.ExecuteReader
        RicercaClienteR.Read()
        ii = RicercaClienteR.Item(0)
        RicercaClienteR.Close()
        Dim x As String
        Dim ctrl As MySqlCommand
        Dim rctrl As MySqlDataAdapter
        Dim comm As MySqlCommand
        Dim rst As MySqlDataAdapter
        ' If several rows share the same Lente, the UPDATE changes all of them.
        If ii > 0 Then
            sql = "UPDATE DettaglioLenteSX SET "
            sql = sql & "TipoLente=@TipoLente,Fornitore=@Fornitore, TipoIndice=@TipoIndice,"
            sql = sql & "Trattamento=@Trattamento,Colorazione=@Colorazione, Lotto=@Lotto,"
            sql = sql & "Sfero=@Sfero,Cyl=@Cyl, Asse=@Asse,"
            sql = sql & "Addd=@Addd,Dp=@Dp, TI=@TI,"
            sql = sql & "Diametri=@Diametri,ClesseFiltro=@ClesseFiltro "
            sql = sql & "WHERE Lente=@Lente"
            ctrl = New MySqlCommand(sql, objConnection)
            aggiungiParametriLente(ctrl)
            rctrl = ctrl.ExecuteScalar
            x = "Modificato il"
        Else
            sql = "INSERT INTO DettaglioLenteSX  (Lente,TipoLente,Fornitore, TipoIndice,Trattamento,Colorazione, Lotto,"
            sql = sql & "Sfero,Cyl, Asse,Addd,Dp, TI,Diametri,ClesseFiltro) VALUES "
            sql = sql & "(@Lente,@TipoLente,@Fornitore,@TipoIndice,"
            sql = sql & "@Trattamento,@Colorazione,@Lotto,@Sfero,"
            sql = sql & "@Cyl,@Asse,@Addd,@Dp,"
            sql = sql & "@TI,@Diametri,@ClesseFiltro)"
            comm = New MySqlCommand(sql, objConnection)
            aggiungiParametriLente(comm)
            rst = comm.ExecuteScalar
            x = "Salvato il"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim motivo As String
        motivo = Principale.TextBox6.Text

        ' The Ora value joins the date with hour, minute and second without zero padding, so
        ' 9:05:03 is written as 9:5:3. Only Testo and Utente are sent as parameters.
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) " & _
        "VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        ctrl = New MySqlCommand(sql, objConnection)
        ctrl.Parameters.AddWithValue("@Testo", x & " dettaglio Lente DS (" & TextBox12.Text & " " & TextBox13.Text & ") del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        ctrl.Parameters.AddWithValue("@Utente", motivo)
        rctrl = ctrl.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Dettagli Salvati.")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs on every keystroke but acts only at length 12 or 13 with a correct check digit. Because
    ''' And/Or do not short-circuit, both check functions are called every time, and each returns 0
    ''' when the length does not match.
    ''' </summary>
    Private Sub TextBox88_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox88.TextChanged
        ''Check cifra di controllo
        If (TextBox88.Text.Length = 12 And controllaseUPC(TextBox88.Text) = 1) Or (TextBox88.Text.Length = 13 And controllaseEAN(TextBox88.Text) = 1) Then
            riempiLENTEdamerce()
        End If

    End Sub
    ''' <summary>
    ''' Looks up goods whose CODBAR equals the typed code and whose Campo10 is 'LENTE'. It copies
    ''' six columns by position and uses ToString, so database nulls become empty text. Any runtime
    ''' error jumps to the errore label.
    ''' </summary>
    Private Sub riempiLENTEdamerce()
        ''Cerco la lente con lo stesso BarCode

        On Error GoTo errore
        Dim sql As String
        Dim RicercaCliente As MySqlCommand
        Dim RicercaClienteR As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ii
        sql = "SELECT count(*) FROM Merce WHERE CODBAR=@CodBar AND Campo10='LENTE'"
        RicercaCliente = New MySqlCommand(sql, objConnection)
        RicercaCliente.Parameters.AddWithValue("@CodBar", TextBox88.Text)
        RicercaClienteR = RicercaCliente.ExecuteReader
        RicercaClienteR.Read()
        ii = RicercaClienteR.Item(0)
        RicercaClienteR.Close()

        ' Only the first matching product is used; the other lens fields keep their current
        ' values.
        If ii > 0 Then
            sql = "SELECT * FROM Merce WHERE CODBAR=@CodBar AND Campo10='LENTE'"
            Dim RicercaClienteR1 As MySqlDataReader
            RicercaCliente = New MySqlCommand(sql, objConnection)
            RicercaCliente.Parameters.AddWithValue("@CodBar", TextBox88.Text)
            RicercaClienteR1 = RicercaCliente.ExecuteReader
            RicercaClienteR1.Read()
            TextBox3.Text = RicercaClienteR1.Item(3).ToString 'Tipo Lente
            TextBox4.Text = RicercaClienteR1.Item(17).ToString  ' Fornitore Lente
            TextBox10.Text = RicercaClienteR1.Item(6).ToString  ' CYL
            TextBox7.Text = RicercaClienteR1.Item(11).ToString  ' Colorazione
            TextBox6.Text = RicercaClienteR1.Item(5).ToString  ' Trattamento
            TextBox24.Text = RicercaClienteR1.Item(10).ToString  ' PREZZO LENTE
            RicercaClienteR1.Close()
        Else
            ' Bar Code lente non previsto

            MsgBox("LENTE non presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Skips the error handler on the normal path.
        GoTo fine
' Shows the error number, appends one line to Error.log in the application's startup folder (the
' True argument opens it for appending), and closes the shared connection so the next call can
' open it again.
errore:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
               "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
        objWriter.WriteLine(System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description)
        objWriter.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
fine:

    End Sub

    ''' <summary>
    ''' Returns 1 when a 13-character digit string has a valid EAN-13 check digit, otherwise 0.
    ''' Digits 1 to 12 are summed with weight 1 on odd positions and weight 3 on even positions. The
    ''' check digit is the smallest offset that brings the total to a multiple of 10. For example,
    ''' for 1234567890128: odd sum 26, even sum 22, total 3*22+26 = 92, offset 8, which matches the
    ''' last digit, so 1 is returned.
    ''' </summary>
    Public Function controllaseEAN(ByVal textboxbb As String)
        Dim CifraControllo As Integer
        Dim resto As Integer
        ' Uses indexes 1 to 13; index 0 is left unused so each position number equals its array
        ' index.
        Dim int_arr(13) As Integer
        If textboxbb.Length = 13 Then
            For i = 1 To 13
                ' Any non-digit character ends the check at once with 0, so Int below only ever
                ' receives a single digit.
                If textboxbb.Chars(i - 1) < "0"c Or textboxbb.Chars(i - 1) > "9"c Then Return 0
                int_arr(i) = Int(textboxbb.Chars(i - 1).ToString)
            Next i
            Dim parispedix As Integer
            Dim pariCifra As Integer
            Dim totale As Integer
            parispedix = int_arr(1) + int_arr(3) + int_arr(5) + int_arr(7) + int_arr(9) + int_arr(11)
            pariCifra = int_arr(2) + int_arr(4) + int_arr(6) + int_arr(8) + int_arr(10) + int_arr(12)
            totale = (3 * pariCifra) + parispedix
            ' An offset from 0 to 9 always reaches a multiple of 10, so the loop always exits
            ' before offset 10.
            For offset = 0 To 10
                Math.DivRem((totale + offset), 10, resto)
                If resto = 0 Then
                    CifraControllo = offset
                    Exit For
                End If
            Next
            If CifraControllo = int_arr(13) Then
                Return (1)
            Else
                Return (0)
            End If
        End If
        Return (0)
    End Function


    ''' <summary>
    ''' Returns 1 when a 12-character digit string has a valid UPC-A check digit, otherwise 0. The
    ''' weights are the reverse of the EAN ones: odd positions 1 to 11 count three times, even
    ''' positions 2 to 10 once. For example, for 123456789012: odd sum 26, even sum 20, total
    ''' 3*26+20 = 98, offset 2, which matches the 12th digit.
    ''' </summary>
    Public Function controllaseUPC(ByVal textboxAA As String)
        Dim CifraControllo As Integer
        Dim resto As Integer
        Dim int_arr(12) As Integer
        If textboxAA.Length = 12 Then
            For i = 1 To 12
                If textboxAA.Chars(i - 1) < "0"c Or textboxAA.Chars(i - 1) > "9"c Then Return 0
                int_arr(i) = Int(textboxAA.Chars(i - 1).ToString)
            Next i
            Dim parispedix As Integer
            Dim pariCifra As Integer
            Dim totale As Integer
            parispedix = int_arr(1) + int_arr(3) + int_arr(5) + int_arr(7) + int_arr(9) + int_arr(11)
            pariCifra = int_arr(2) + int_arr(4) + int_arr(6) + int_arr(8) + int_arr(10)
            totale = (3 * parispedix) + pariCifra
            For offset = 0 To 10
                Math.DivRem((totale + offset), 10, resto)
                If resto = 0 Then
                    CifraControllo = offset
                    Exit For
                End If
            Next
            ' Position 12 holds the check digit and is left out of both sums above.
            If CifraControllo = int_arr(12) Then
                Return (1)
            Else
                Return (0)
            End If
        End If
        Return (0)
    End Function
End Class
