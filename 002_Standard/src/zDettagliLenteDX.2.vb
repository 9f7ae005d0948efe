Imports System.Data
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System.IO
Imports System.Net.Mail
Imports System.Xml.XPath
Imports MySql.Data.MySqlClient
Imports System.Data.SqlTypes

Public Class zDettagliLenteDX

    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is built once from the main form's fields when this form is created;
    ''' later edits there have no effect here.
    ''' </summary>
    Dim objConnection As MySqlConnection = New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim IDLente
    Dim ID

    Private Sub DettagliLenteDX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lens key comes from the customer form, and all later reads and saves use it.
        IDLente = zSchedaCliente.TextBox47.Text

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
    ''' Fields are read by column position: 0 is the row ID and 2 to 15 map to the text boxes, so
    ''' the table's column order must not change. Only the first row for this lens is loaded.
    ''' </summary>
    Private Sub caricalente()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim count_str As String = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=@Lente"
        Dim myCount As New MySqlCommand(count_str, objConnection)
        myCount.Parameters.AddWithValue("@Lente", IDLente)
        Dim myReaderCount = myCount.ExecuteReader
        myReaderCount.Read()
        Dim NumeroTOtale As Integer = (myReaderCount.Item(0))
        myReaderCount.Close()
        ' The count comes first so that a lens with no saved details leaves the boxes empty
        ' instead of reading from an empty result.
        If NumeroTOtale > 0 Then

            Dim str As String = "SELECT * FROM DettaglioLenteDX WHERE Lente=@Lente"
            Dim myCommand As New MySqlCommand(str, objConnection)
            myCommand.Parameters.AddWithValue("@Lente", IDLente)
            Dim myReader = myCommand.ExecuteReader
            myReader.Read()
            ID = (myReader.Item(0))

            TextBox3.Text = (myReader.Item(2))
            TextBox4.Text = (myReader.Item(3))
            TextBox5.Text = (myReader.Item(4))
            TextBox6.Text = (myReader.Item(5))
            TextBox7.Text = (myReader.Item(6))
            TextBox8.Text = (myReader.Item(7))
            TextBox9.Text = (myReader.Item(8))
            TextBox10.Text = (myReader.Item(9))
            TextBox18.Text = (myReader.Item(10))
            TextBox21.Text = (myReader.Item(11))
            TextBox22.Text = (myReader.Item(12))
            TextBox23.Text = (myReader.Item(13))
            TextBox24.Text = (myReader.Item(14))
            TextBox29.Text = (myReader.Item(15))

            myReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        salva()

    End Sub

    ''' <summary>
    ''' The parameter names must match the placeholders in both the UPDATE and the INSERT, including
    ''' the column names Addd and ClesseFiltro as spelled.
    ''' </summary>
    Private Sub AggiungiParametriLente(ByVal cmd As MySqlCommand)

        cmd.Parameters.AddWithValue("@Lente", IDLente)
        cmd.Parameters.AddWithValue("@TipoLente", TextBox3.Text)
        cmd.Parameters.AddWithValue("@Fornitore", TextBox4.Text)
        cmd.Parameters.AddWithValue("@TipoIndice", TextBox5.Text)
        cmd.Parameters.AddWithValue("@Trattamento", TextBox6.Text)
        cmd.Parameters.AddWithValue("@Colorazione", TextBox7.Text)
        cmd.Parameters.AddWithValue("@Lotto", TextBox8.Text)
        cmd.Parameters.AddWithValue("@Sfero", TextBox9.Text)
        cmd.Parameters.AddWithValue("@Cyl", TextBox10.Text)
        cmd.Parameters.AddWithValue("@Asse", TextBox18.Text)
        cmd.Parameters.AddWithValue("@Addd", TextBox21.Text)
        cmd.Parameters.AddWithValue("@Dp", TextBox22.Text)
        cmd.Parameters.AddWithValue("@TI", TextBox23.Text)
        cmd.Parameters.AddWithValue("@Diametri", TextBox24.Text)
        cmd.Parameters.AddWithValue("@ClesseFiltro", TextBox29.Text)

    End Sub

    ''' <summary>
    ''' Updates every row for this lens if one exists, otherwise inserts one, then writes a line to
    ''' the Operazioni log.
    ''' </summary>
    Private Sub salva()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim count_str As String = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=@Lente"
        Dim myCount As New MySqlCommand(count_str, objConnection)
        myCount.Parameters.AddWithValue("@Lente", IDLente)
        Dim myReaderCount = myCount.ExecuteReader
        myReaderCount.Read()
        Dim NumeroTOtale As Integer = (myReaderCount.Item(0))
        myReaderCount.Close()
        Dim modificato As String
        If NumeroTOtale > 0 Then

            count_str = "UPDATE DettaglioLenteDX SET " & _
                                        "TipoLente=@TipoLente," & _
                                        "Fornitore=@Fornitore, " & _
                                        "TipoIndice=@TipoIndice," & _
                                        "Trattamento=@Trattamento," & _
                                        "Colorazione=@Colorazione,Lotto=@Lotto," & _
                                        "Sfero=@Sfero,Cyl=@Cyl,Asse=@Asse," & _
                                        "Addd=@Addd,Dp=@Dp,TI=@TI," & _
                                        "Diametri=@Diametri,ClesseFiltro=@ClesseFiltro " & _
                                        "WHERE Lente=@Lente"

            Dim myCommand As New MySqlCommand(count_str, objConnection)
            AggiungiParametriLente(myCommand)
            Dim myReader As MySqlDataAdapter = myCommand.ExecuteScalar

            modificato = "Modificato il"

        Else

            count_str = "INSERT INTO DettaglioLenteDX "
            count_str = count_str & " (Lente,TipoLente,Fornitore, TipoIndice,Trattamento,Colorazione, Lotto,"
            count_str = count_str & "Sfero,Cyl, Asse,Addd,Dp, TI,Diametri,ClesseFiltro) VALUES "
            count_str = count_str & "(@Lente,@TipoLente,@Fornitore,@TipoIndice," & _
                               "@Trattamento,@Colorazione,@Lotto,@Sfero," & _
                               "@Cyl,@Asse,@Addd,@Dp," & _
                               "@TI,@Diametri,@ClesseFiltro)"

            Dim myCommand As New MySqlCommand(count_str, objConnection)
            AggiungiParametriLente(myCommand)
            Dim myReader As MySqlDataAdapter = myCommand.ExecuteScalar

            modificato = "Salvato il"

        End If


        ' The connection is still open from the save, so this only reopens it if it was closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim UTENTE As String = Principale.TextBox6.Text

        Dim str As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        Dim myCommand1 As New MySqlCommand(str, objConnection)
        myCommand1.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' Hour, minute and second are not zero-padded, so 9:05:03 is written as 9:5:3.
        myCommand1.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        myCommand1.Parameters.AddWithValue("@Testo", modificato & " dettaglio Lente DX (" & TextBox12.Text & " " & TextBox13.Text & ") del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        myCommand1.Parameters.AddWithValue("@Utente", UTENTE)
        Dim myReader1 As MySqlDataAdapter = myCommand1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Dettagli Salvati.")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' This fires on every keystroke or scanned character, but the lookup only runs once the text
    ''' is exactly 12 or 13 characters with a valid check digit. And/Or do not short-circuit, so
    ''' both checks always run; each returns 0 on the wrong length before reading any digit.
    ''' </summary>
    Private Sub TextBox88_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox88.TextChanged

        'verifica se si tratta di codice EAN 13
        If (TextBox88.Text.Length = 12 And controllaseUPC(TextBox88.Text) = 1) Or (TextBox88.Text.Length = 13 And controllaseEAN(TextBox88.Text) = 1) Then

            riempiLENTEdamerce()

        End If
    End Sub

    ''' <summary>
    ''' Fills only lens type, supplier, cyl, tint, treatment and diameters from the stock item; the
    ''' other fields keep what was typed. Columns are read by position, so this depends on the
    ''' column order of Merce.
    ''' </summary>
    Private Sub riempiLENTEdamerce()

        On Error GoTo ex

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim count_str As String = "SELECT count(*) FROM Merce WHERE" & " CODBAR=@CODBAR AND Campo10='LENTE'"
        Dim myCount As New MySqlCommand(count_str, objConnection)
        myCount.Parameters.AddWithValue("@CODBAR", TextBox88.Text)
        Dim myReaderCount = myCount.ExecuteReader
        myReaderCount.Read()
        Dim NumeroTOtale = (myReaderCount.Item(0))
        myReaderCount.Close()
        If NumeroTOtale > 0 Then

            Dim str As String = "SELECT * FROM Merce WHERE CODBAR=@CODBAR AND Campo10='LENTE'"
            Dim myCommand As New MySqlCommand(str, objConnection)
            myCommand.Parameters.AddWithValue("@CODBAR", TextBox88.Text)
            Dim myReader = myCommand.ExecuteReader
            ' If several stock rows share the barcode, only the first one is used.
            myReader.Read()

            TextBox3.Text = (myReader.Item(3)).ToString
            TextBox4.Text = (myReader.Item(17)).ToString
            TextBox10.Text = (myReader.Item(6)).ToString
            TextBox7.Text = (myReader.Item(11)).ToString
            TextBox6.Text = (myReader.Item(5)).ToString
            TextBox24.Text = (myReader.Item(10)).ToString

            myReader.Close()
        Else
            MsgBox("LENTE non presente.", MsgBoxStyle.Exclamation)
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

ex:
        'mostro l'errore se presente
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                     "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends the error to Error.log in the program's startup folder.
            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & "\Error.log", True)
            objWriter.Write(DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString _
             & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number.ToString _
             & " Line:" & Erl & " in Form " & Me.Name.ToString _
             & " - Descrizione Tecnica: " & Err.Description.ToString _
             & vbCrLf)
            objWriter.Close()
        End If

    End Sub

    ''' <summary>
    ''' Checks an EAN-13 code and returns 1 if the 13th digit matches the computed check digit,
    ''' otherwise 0. Any length other than 13 returns 0. Each character must be a digit, or the
    ''' conversion raises an error. Example: 4006381333931 has odd positions 4+0+3+1+3+9=20 and even
    ''' positions 0+6+8+3+3+3=23, so 3*23+20=89; adding 1 reaches 90, so the check digit 1 matches.
    ''' </summary>
    Function controllaseEAN(ByVal textboxbb As String)

        Dim codc(13) As Integer
        If textboxbb.Length = 13 Then
            Dim i As Integer = 1
            Dim sommaEAN_pari As Integer
            Dim sommaEAN_dispari As Integer
            Dim ean As Integer
            Dim resto As Integer
            Dim cifra_controllo As Integer

            For i = 1 To 13
                codc(i) = Int(textboxbb(i - 1).ToString)
            Next i

            sommaEAN_dispari = codc(1) + codc(3) + codc(5) + codc(7) + codc(9) + codc(11)

            sommaEAN_pari = codc(2) + codc(4) + codc(6) + codc(8) + codc(10) + codc(12)

            ' In EAN-13 the even positions carry weight 3 and the odd positions weight 1.
            ean = 3 * sommaEAN_pari + sommaEAN_dispari

            ' The check digit is the smallest i that makes the sum a multiple of 10. One of 0 to 9
            ' always works, so i never reaches 10.
            For i = 0 To 10
                Math.DivRem(ean + i, 10, resto)
                If resto = 0 Then
                    cifra_controllo = i
                    Exit For
                End If
            Next i

            If cifra_controllo = codc(13) Then
                Return 1
            End If

            Return 0

        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Checks a UPC-A code and returns 1 if the 12th digit matches the computed check digit,
    ''' otherwise 0. Any length other than 12 returns 0. Example: 036000291452 has odd positions
    ''' 0+6+0+2+1+5=14 and even positions 3+0+0+9+4=16, so 3*14+16=58; adding 2 reaches 60, so the
    ''' check digit 2 matches.
    ''' </summary>
    Function controllaseUPC(ByVal textboxAA As String)

        Dim codc(12) As Integer
        If textboxAA.Length = 12 Then
            Dim i As Integer = 1
            Dim sommaUPC_pari As Integer
            Dim sommaUPC_dispari As Integer
            Dim upc As Integer
            Dim resto As Integer
            Dim cifra_controllo As Integer

            For i = 1 To 12
                codc(i) = Int(textboxAA(i - 1).ToString)
            Next i
            sommaUPC_dispari = codc(1) + codc(3) + codc(5) + codc(7) + codc(9) + codc(11)

            sommaUPC_pari = codc(2) + codc(4) + codc(6) + codc(8) + codc(10)

            ' Unlike EAN-13, UPC-A puts weight 3 on the odd positions.
            upc = 3 * sommaUPC_dispari + sommaUPC_pari

            For i = 0 To 10
                Math.DivRem(upc + i, 10, resto)
                If resto = 0 Then
                    cifra_controllo = i
                    Exit For
                End If
            Next i
            If cifra_controllo = codc(12) Then
                Return 1
            End If

            Return 0

        Else
            Return 0
        End If

    End Function

End Class
