' Shows and saves the right-lens details of one lens, keyed by the value read from
' zSchedaCliente.TextBox47 when the form loads. On load, the customer and frame fields are copied
' from zSchedaCliente, and any existing DettaglioLenteDX row fills the lens fields. Saving updates
' that row or inserts a new one, then appends a line to the Operazioni table. Typing a 12-digit
' UPC or 13-digit EAN with a correct check digit into TextBox88 looks the code up in Merce and
' fills part of the lens fields. Each database method opens the shared MySQL connection if it is
' closed and closes it again when it finishes normally.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Public Class zDettagliLenteDX
    Private objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Built once when the form is created, so later edits to the address, database or credential
    ''' boxes on Principale do not reach this form.
    ''' </summary>
    Private objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")


    Private IDLente
    Private ID
    Private Sub zDettagliLenteDX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' IDLente must be set before caricalente runs, because that query filters on it.
        IDLente = zSchedaCliente.TextBox47.Text
        caricacliente()
        caricamontatura()
        caricalente()

    End Sub

    ''' <summary>
    ''' Copies the frame fields box for box from zSchedaCliente. TextBox18 is left out because on
    ''' this form it holds the axis loaded by caricalente.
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


    ''' <summary>
    ''' These customer names are reused in the log text written by salva.
    ''' </summary>
    Private Sub caricacliente()
        TextBox1.Text = zSchedaCliente.TextBox1.Text
        TextBox2.Text = zSchedaCliente.TextBox2.Text

    End Sub

    Private Sub caricalente()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' Counting first lets the method skip the second query when the lens has no saved details;
        ' the lens boxes are then left as they are.
        Dim strOLD As String = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=@Lente"
        Dim objCmd1 As New MySqlCommand(strOLD, objConnection)
        objCmd1.Parameters.AddWithValue("@Lente", IDLente)
        Dim objDr1 As MySqlDataReader = objCmd1.ExecuteReader()
        objDr1.Read()

        Dim risposta As Integer = objDr1(0)
        objDr1.Close()

        If risposta > 0 Then
            strOLD = "SELECT * FROM DettaglioLenteDX WHERE Lente=@Lente"
            objCmd1 = New MySqlCommand(strOLD, objConnection)
            objCmd1.Parameters.AddWithValue("@Lente", IDLente)
            objDr1 = objCmd1.ExecuteReader()
            ' Only the first matching row is read, and columns are taken by position. Column 0
            ' goes to ID, column 1 is skipped, and columns 2 to 15 fill the lens boxes in the same
            ' box order that parametriLente binds to TipoLente through ClesseFiltro.
            objDr1.Read()

            ID = objDr1(0)

            TextBox3.Text = objDr1(2)
            TextBox4.Text = objDr1(3)
            TextBox5.Text = objDr1(4)
            TextBox6.Text = objDr1(5)
            TextBox7.Text = objDr1(6)
            TextBox8.Text = objDr1(7)
            TextBox9.Text = objDr1(8)
            TextBox10.Text = objDr1(9)
            TextBox18.Text = objDr1(10)
            TextBox21.Text = objDr1(11)
            TextBox22.Text = objDr1(12)
            TextBox23.Text = objDr1(13)
            TextBox24.Text = objDr1(14)

            TextBox29.Text = objDr1(15)

            objDr1.Close()
        End If
        ' Closing here lets each later method find the connection closed and open it itself.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        salva()
    End Sub

    Private Sub parametriLente(ByVal objCmd As MySqlCommand)
        objCmd.Parameters.AddWithValue("@Lente", IDLente)
        objCmd.Parameters.AddWithValue("@TipoLente", TextBox3.Text)
        objCmd.Parameters.AddWithValue("@Fornitore", TextBox4.Text)
        objCmd.Parameters.AddWithValue("@TipoIndice", TextBox5.Text)
        objCmd.Parameters.AddWithValue("@Trattamento", TextBox6.Text)
        objCmd.Parameters.AddWithValue("@Colorazione", TextBox7.Text)
        objCmd.Parameters.AddWithValue("@Lotto", TextBox8.Text)
        objCmd.Parameters.AddWithValue("@Sfero", TextBox9.Text)
        objCmd.Parameters.AddWithValue("@Cyl", TextBox10.Text)
        objCmd.Parameters.AddWithValue("@Asse", TextBox18.Text)
        objCmd.Parameters.AddWithValue("@Addd", TextBox21.Text)
        objCmd.Parameters.AddWithValue("@Dp", TextBox22.Text)
        objCmd.Parameters.AddWithValue("@TI", TextBox23.Text)
        objCmd.Parameters.AddWithValue("@Diametri", TextBox24.Text)
        objCmd.Parameters.AddWithValue("@ClesseFiltro", TextBox29.Text)
    End Sub

    Private Sub salva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strOLD As String
        strOLD = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=@Lente"   'fa il conteggio per sapere se devo fare update o insert



        Dim objCmd1 As New MySqlCommand(strOLD, objConnection)
        objCmd1.Parameters.AddWithValue("@Lente", IDLente)
        Dim objDr1 As MySqlDataReader = objCmd1.ExecuteReader
        objDr1.Read()
        Dim risposta As Integer = objDr1(0)
        objDr1.Close()
        Dim oDataAdapter As MySqlDataAdapter
        Dim oDataAdapter1 As MySqlDataAdapter
        Dim oDataAdapterL As MySqlDataAdapter 'LOG

        Dim mod_sat As String

        If risposta > 0 Then 'UPDATE
            ' effettuo l'update


            strOLD = "UPDATE DettaglioLenteDX SET "
            strOLD = strOLD & "TipoLente=@TipoLente,Fornitore=@Fornitore, TipoIndice=@TipoIndice,"
            strOLD = strOLD & "Trattamento=@Trattamento,Colorazione=@Colorazione,Lotto=@Lotto,"
            strOLD = strOLD & "Sfero=@Sfero,Cyl=@Cyl,Asse=@Asse,"
            strOLD = strOLD & "Addd=@Addd,Dp=@Dp,TI=@TI,"
            strOLD = strOLD & "Diametri=@Diametri,ClesseFiltro=@ClesseFiltro "
            strOLD = strOLD & "WHERE Lente=@Lente"

            objCmd1 = New MySqlCommand(strOLD, objConnection)
            parametriLente(objCmd1)
            oDataAdapter = objCmd1.ExecuteScalar
            ' mod_sat remembers which branch ran, so the log line says whether the details were
            ' modified or newly saved.
            mod_sat = "Modificato il"
        Else

            strOLD = "INSERT INTO DettaglioLenteDX  (Lente,TipoLente,Fornitore, TipoIndice,Trattamento,Colorazione, Lotto,"
            strOLD = strOLD & "Sfero,Cyl, Asse,Addd,Dp, TI,Diametri,ClesseFiltro) VALUES "
            strOLD = strOLD & "(@Lente,@TipoLente,@Fornitore,@TipoIndice,"
            strOLD = strOLD & "@Trattamento,@Colorazione,@Lotto,@Sfero,"
            strOLD = strOLD & "@Cyl,@Asse,@Addd,@Dp,"
            strOLD = strOLD & "@TI,@Diametri,@ClesseFiltro)"

            objCmd1 = New MySqlCommand(strOLD, objConnection)
            parametriLente(objCmd1)
            oDataAdapter1 = objCmd1.ExecuteScalar()
            mod_sat = "Salvato il"
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim StringaUtente As String = Principale.TextBox6.Text

        strOLD = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        objCmd1 = New MySqlCommand(strOLD, objConnection)
        ' Ora puts the same date string before hour, minute and second without zero padding, so
        ' 09:05:03 is written as 9:5:3.
        objCmd1.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        objCmd1.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text names the frame from TextBox12 and TextBox13 and the customer from TextBox1
        ' and TextBox2, all copied from zSchedaCliente on load.
        objCmd1.Parameters.AddWithValue("@Testo", mod_sat & " dettaglio Lente DX (" & TextBox12.Text & " " & TextBox13.Text & ") del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        objCmd1.Parameters.AddWithValue("@Utente", StringaUtente)
        oDataAdapterL = objCmd1.ExecuteScalar


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The confirmation appears only after both writes succeed; an exception in any query
        ' leaves the method before this point.
        MsgBox("Dettagli Salvati.")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' VB And and Or do not short-circuit, so both checksum functions run on every change. Each
    ''' returns 0 for a wrong length, so only a valid 12-character UPC or a valid 13-character EAN
    ''' starts the lookup.
    ''' </summary>
    Private Sub TextBox88_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox88.TextChanged
        'quando scrivo il numero di codice a barre lo cerco subito sulla tabella merci

        If (TextBox88.Text.Length = 12 And controllaseUPC(TextBox88.Text) = 1) Or (TextBox88.Text.Length = 13 And controllaseEAN(TextBox88.Text) = 1) Then
            riempiLENTEdamerce()
        End If
    End Sub

    Private Sub riempiLENTEdamerce()
        ' A runtime error jumps to Chiudi. On success, execution falls into Chiudi with Err.Number
        ' 0 and nothing more happens.
        On Error GoTo Chiudi
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strOLD As String = "SELECT count(*) FROM Merce WHERE CODBAR=@CodBar AND Campo10='LENTE'"
        Dim objCmd1 As New MySqlCommand(strOLD, objConnection)
        objCmd1.Parameters.AddWithValue("@CodBar", TextBox88.Text)
        Dim objDr1 As MySqlDataReader = objCmd1.ExecuteReader
        objDr1.Read()
        Dim count = objDr1(0)
        objDr1.Close()
        If count > 0 Then
            strOLD = "SELECT * FROM Merce WHERE CODBAR=@CodBar AND Campo10='LENTE'"
            objCmd1 = New MySqlCommand(strOLD, objConnection)
            objCmd1.Parameters.AddWithValue("@CodBar", TextBox88.Text)
            objDr1 = objCmd1.ExecuteReader
            objDr1.Read()
            ' Merce columns are read by position, and ToString turns a database null into an empty
            ' string. Only the boxes bound to TipoLente, Fornitore, Cyl, Colorazione, Trattamento
            ' and Diametri are filled; the others keep their values.
            TextBox3.Text = objDr1(3).ToString
            TextBox4.Text = objDr1(17).ToString
            TextBox10.Text = objDr1(6).ToString
            TextBox7.Text = objDr1(11).ToString
            TextBox6.Text = objDr1(5).ToString
            TextBox24.Text = objDr1(10).ToString
            objDr1.Close()
        Else
            MsgBox("LENTE non presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Chiudi:
        If Err.Number = 0 Then

        Else
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error appends one line to Error.log beside the executable, giving
            ' day/month/year, hour:minute, error number, Erl and description. The connection is
            ' then closed so the next lookup can reopen it.
            Dim filelog As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filelog, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when the text is 13 digits whose last digit matches the computed check digit, and
    ''' 0 otherwise. The return type is undeclared, so callers compare the result with 1.
    ''' </summary>
    Public Function controllaseEAN(ByVal textboxbb As String) 'per controllare l'ean

        Dim S As Integer
        'S primo check somma cifre dispari , S2 cifre pari, totale, resto
        Dim ean(13), S2, T, R As Integer
        If textboxbb.Length = 13 Then 'se ha 13 cifre
            Dim indice As Integer
            For indice = 1 To 13
                ' Every character must be a digit; a letter or space makes the code invalid.
                ' Index 0 of ean is never used, so ean(1) is the first digit.
                If textboxbb.Chars(indice - 1) < "0"c Or textboxbb.Chars(indice - 1) > "9"c Then Return 0
                ean(indice) = Int(CStr(textboxbb.Chars(indice - 1)))
            Next

            'calcola il resto + il resto di quello moltiplicato per 3 (=Fix 10 - il risultato tenendo conto il risultato non può essere 
            '10 ma  0..

            S = ean(1) + ean(3) + ean(5) + ean(7) + ean(9) + ean(11)
            S2 = ean(2) + ean(4) + ean(6) + ean(8) + ean(10) + ean(12)
            ' Even positions carry weight 3. For 1234567890128 the odd sum is 1+3+5+7+9+1=26, the
            ' even sum is 2+4+6+8+0+2=22, and T=3*22+26=92.
            T = 3 * S2 + S

            ' Finds the smallest i that brings T to a multiple of ten. Ten consecutive values
            ' always contain one, so the loop exits by i=9 and S becomes the expected check digit:
            ' 8 for T=92, matching the final 8.
            For i = 0 To 10
                Math.DivRem((T + i), 10, R)
                If R = 0 Then
                    S = i               'il numero che bisogna aggiungere alla somma totale per avere un numero divisibile per 10
                    Exit For
                End If
            Next

            If S = ean(13) Then
                'se il resto è uguale ad i è giusto
                Return 1
            Else                    ' altrimenti è sbagliato
                Return 0
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Same scheme for 12-digit UPC, but odd positions carry weight 3, the plain sum covers
    ''' positions 2 to 10, and position 12 is the check digit.
    ''' </summary>
    Public Function controllaseUPC(ByVal textboxAA As String) 'per controllare l'upc

        Dim S As Integer
        'S primo check somma cifre dispari , S1 cifre pari, totale, resto
        Dim upc(12), S1, T, R As Integer

        If textboxAA.Length = 12 Then 'se ha 12 cifre
            Dim indice As Integer
            For indice = 1 To 12
                ' A non-digit character rejects the code before any value is read.
                If textboxAA.Chars(indice - 1) < "0"c Or textboxAA.Chars(indice - 1) > "9"c Then Return 0
                upc(indice) = Int(CStr(textboxAA.Chars(indice - 1)))
            Next

            S = upc(1) + upc(3) + upc(5) + upc(7) + upc(9) + upc(11)
            S1 = upc(2) + upc(4) + upc(6) + upc(8) + upc(10)
            ' For 123456789012, S=1+3+5+7+9+1=26, S1=2+4+6+8+0=20 and T=3*26+20=98. That gives
            ' i=2, so the final digit 2 makes the code valid.
            T = 3 * S + S1

            For i = 0 To 10
                Math.DivRem((T + i), 10, R)
                If R = 0 Then
                    S = i               'il numero che bisogna aggiungere alla somma totale per avere un numero divisibile per 10
                    Exit For
                End If
            Next
            If S = upc(12) Then
                'se il resto è uguale ad i è giusto
                Return 1
            Else                    ' altrimenti è sbagliato
                Return 0
            End If
        Else
            Return 0
        End If

    End Function
End Class
