' Supports a goods-receiving form. It proposes an unused in-house barcode whose last digit is a
' valid check digit, prepares field captions and VAT choices when the form appears, relabels the
' detail fields by product category, and adds a received quantity to a per-network stock table.
' Barcode generation and the lookup helpers share objConnection: each opens it only if it is
' closed and closes it before returning. The chosen barcode ends up in TextBox1, which the stock
' update reads as its key together with NomeLocale. On display the setup steps run in a fixed
' order: the 2.0 flag, then captions, then the price-list code, then the VAT list.
Partial Public Class zCaricoMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the main form's
    ''' address, database, user and password boxes; later edits to those boxes do not reach this
    ''' connection.
    ''' </summary>
    Dim objConnection3 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim NomeLocale As String
    ''' <summary>
    ''' Holds 1 when exactly one 2.0 code is present in Table19, otherwise 0; controllo2_0 sets it
    ''' each time the form is shown.
    ''' </summary>
    Dim controlloDUE_ZERO As Integer

    ''' <summary>
    ''' Builds a 13-digit code in the 100 prefix range. It starts from the highest stored 13-digit
    ''' CODBAR beginning with 100, or from 1000000000000 if there is none, and steps up by one until
    ''' a number has a correct check digit in position 13 and is absent from Merce, then writes it
    ''' to TextBox1. From an empty table the first result is 1000000000009.
    ''' </summary>
    Private Sub geberaCODBAR()
        Dim cd13 As Int64 = 1000000000000
        Dim dispari(13) As Integer 'cifre pari e dispari
        Dim s As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ As String
        ' Counting first avoids reading MAX over no rows, which would yield NULL and could not be
        ' assigned to the Int64 start value.
        SQ = "SELECT count(*) FROM Merce WHERE CODBAR LIKE '100%' AND length(CODBAR)=13"
        Dim ncod As New MySql.Data.MySqlClient.MySqlCommand(SQ, objConnection)
        Dim track9 As MySql.Data.MySqlClient.MySqlDataReader
        track9 = ncod.ExecuteReader()
        track9.Read()
        Dim cercaCODBAR = track9.Item(0)
        track9.Close()

        If cercaCODBAR > 0 Then
            Dim SQ9 As String
            SQ9 = "SELECT MAX(CODBAR) FROM Merce WHERE CODBAR LIKE '100%' AND length(CODBAR)=13"
            Dim command9 As New MySql.Data.MySqlClient.MySqlCommand(SQ9, objConnection)
            'apro reader
            Dim reader9 As MySql.Data.MySqlClient.MySqlDataReader
            reader9 = command9.ExecuteReader()
            reader9.Read()
            ' The stored code is converted to Int64. Because the first candidate is that existing
            ' code, the first pass either fails the check digit or fails the existence test, so
            ' the search always moves past it.
            cd13 = reader9.Item(0)
            reader9.Close()
        End If

        ' The connection is closed before the search because controlloESISTENZA opens and closes
        ' it for every candidate.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Dim tm1 As Integer
        ' X works as a retry flag rather than a counter. Each rejection resets it to 0, so Next
        ' brings it to 1 and the search continues until a code is accepted; success sets it to 3,
        ' so Next ends the loop.
        For X = 0 To 3
            For Q = 1 To 13
                ' Splits the candidate into digits using 1-based positions, so dispari(1) is the
                ' leading digit and index 0 is never used.
                dispari(Q) = Int(cd13.ToString().Chars(Q - 1).ToString)
            Next
            Dim somma_dispari As Integer = dispari(1) + dispari(3) + dispari(5) + dispari(7) + dispari(9) + dispari(11)
            Dim somma_pari As Integer = dispari(2) + dispari(4) + dispari(6) + dispari(8) + dispari(10) + dispari(12)
            ' Weights digits in odd positions by 1 and even positions by 3 over the first twelve,
            ' as in EAN-13. For 1000000000009 the odd sum is 1 and the even sum is 0, so tm1 is 1.
            tm1 = 3 * somma_pari + somma_dispari

            ' Finds the smallest i that brings tm1 up to a multiple of 10; that i is the expected
            ' check digit, and one is always found between 0 and 9. With tm1 = 1, dd becomes 0 at
            ' i = 9.
            For i = 0 To 10
                Dim dd As Integer
                Math.DivRem(tm1 + i, 10, dd)
                If dd = 0 Then
                    s = i
                    Exit For
                End If
            Next i

            ' A candidate is accepted only when its last digit equals the computed check digit and
            ' controlloESISTENZA returns 1, meaning no row has that code.
            If s = dispari(13) Then

                'il codice non esiste nel magazzino, può essere alienato
                If controlloESISTENZA(cd13) = 1 Then
                    TextBox1.Text = cd13
                    X = 3
                Else
                    cd13 = cd13 + 1
                    X = 0
                End If
            Else
                cd13 = cd13 + 1
                X = 0
            End If
        Next
    End Sub
     
    ''' <summary>
    ''' Runs the same search for 12-digit codes starting at 100000000000, with the check digit in
    ''' position 12. The weights are swapped: among the first eleven digits, odd positions count 3
    ''' and even positions count 1, as in UPC-A.
    ''' </summary>
    Private Sub geberaCODBAR2()
        Dim cd12 As Int64 = 100000000000
        Dim dispari(12) As Integer 'cifre pari e dispari
        Dim s As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ As String
        SQ = "SELECT count(*) FROM Merce WHERE CODBAR LIKE '100%' AND length(CODBAR)=12"
        Dim ncod As New MySql.Data.MySqlClient.MySqlCommand(SQ, objConnection)
        Dim track9 As MySql.Data.MySqlClient.MySqlDataReader
        track9 = ncod.ExecuteReader()
        track9.Read()
        Dim cercaCODBAR = track9.Item(0)
        track9.Close()

        If cercaCODBAR > 0 Then
            Dim SQ9 As String
            SQ9 = "SELECT MAX(CODBAR) FROM Merce WHERE CODBAR LIKE '100%' AND length(CODBAR)=12"
            Dim command9 As New MySql.Data.MySqlClient.MySqlCommand(SQ9, objConnection)
            'apro reader
            Dim reader9 As MySql.Data.MySqlClient.MySqlDataReader
            reader9 = command9.ExecuteReader()
            reader9.Read()
            cd12 = reader9.Item(0)
            reader9.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Dim tm1 As Integer
        For X = 0 To 3
            For Q = 1 To 12
                dispari(Q) = Int(cd12.ToString().Chars(Q - 1).ToString)
            Next
            Dim somma_dispari As Integer = dispari(1) + dispari(3) + dispari(5) + dispari(7) + dispari(9) + dispari(11)
            Dim somma_pari As Integer = dispari(2) + dispari(4) + dispari(6) + dispari(8) + dispari(10)
            ' For 100000000007 the odd sum is 1, so tm1 is 3 and the check digit found below is 7,
            ' which matches the last digit; this is the first code produced when no 12-digit 100
            ' code exists.
            tm1 = 3 * somma_dispari + somma_pari

            For i = 0 To 10
                Dim dd As Integer
                Math.DivRem(tm1 + i, 10, dd)
                If dd = 0 Then
                    s = i
                    Exit For
                End If
            Next i

            If s = dispari(12) Then

                'il codice non esiste nel magazzino, può essere alienato
                If controlloESISTENZA(cd12) = 1 Then
                    TextBox1.Text = cd12
                    X = 3
                Else
                    cd12 = cd12 + 1
                    X = 0
                End If
            Else
                cd12 = cd12 + 1
                X = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns 1 when no Merce row has CODBAR equal to the given number and 0 when at least one
    ''' does. The number is passed as its string form through a parameter, and the result is
    ''' untyped, so callers compare it with 1.
    ''' </summary>
    Function controlloESISTENZA(ByVal numero As Object) 'CONTROLLA ESISTENZA CODICE NEL DB
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ8 As String = "SELECT count(*) FROM Merce WHERE CODBAR=@codbar"
        Dim ncod8 As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection)
        ncod8.Parameters.AddWithValue("@codbar", Convert.ToString(numero))
        Dim track8 As MySql.Data.MySqlClient.MySqlDataReader
        track8 = ncod8.ExecuteReader()
        track8.Read()
        Dim cercaCODBAR = track8.Item(0)
        track8.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If cercaCODBAR > 0 Then
            Return 0
        Else
            Return 1
        End If
    End Function
 
    ''' <summary>
    ''' Reads the 2.0 flag first. Captions from Table04 are loaded only when the main window title
    ''' does not contain Ottica, the barcode is copied from the price-list grid unless CaricoINS
    ''' reads Menu, and the VAT choices are filled last.
    ''' </summary>
    Private Sub zCaricoMerce_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        controllo2_0()
        If Principale.Text.Contains("Ottica") = False Then
            AssegnaDatiMerce()
        End If

        If Principale.CaricoINS.Text = "Menu" Then

        Else
            CaricaDaListino()
        End If

        riempiiva()

    End Sub

    ''' <summary>
    ''' Fills the VAT dropdown with the four rates shown on the main form; items are appended, so
    ''' each further call adds them again.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox4.Items.Add(Principale.IVA1.Text)
        ComboBox4.Items.Add(Principale.IVA2.Text)
        ComboBox4.Items.Add(Principale.IVA3.Text)
        ComboBox4.Items.Add(Principale.IVA4.Text)
    End Sub

    ''' <summary>
    ''' Takes column 1 of the selected row in the price-list browser as the barcode, so that grid
    ''' must have a current row.
    ''' </summary>
    Private Sub CaricaDaListino()
        TextBox1.Text = SfogliaListini.DataGridView1.Item(1, SfogliaListini.DataGridView1.CurrentRow.Index).Value
    End Sub

    ''' <summary>
    ''' Loads six field captions from columns 2 to 7 of the Table04 row with ID 1, trimmed of
    ''' surrounding spaces, into Label5, Label6, Label7, Label10, Label11 and Label12 in that order.
    ''' Any blank caption falls back to Dato 01 to Dato 06, and so do all six when the row is
    ''' missing.
    ''' </summary>
    Private Sub AssegnaDatiMerce()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ8 As String = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""
        Dim ncod8 As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection)
        Dim track8 As MySql.Data.MySqlClient.MySqlDataReader
        track8 = ncod8.ExecuteReader()
        track8.Read()
        Dim cercaCODBAR As Integer = track8.Item(0)
        track8.Close()

        If cercaCODBAR > 0 Then

            SQ8 = "SELECT * FROM Table04 WHERE ID=" & 1 & ""
            Dim ncod As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection)
            Dim track9 As MySql.Data.MySqlClient.MySqlDataReader
            track9 = ncod.ExecuteReader()
            track9.Read()
            Label5.Text = track9.Item(2).ToString.TrimStart(" ").TrimEnd(" ")
            If Label5.Text = "" Then
                Label5.Text = "Dato 01"
            End If
            Label6.Text = track9.Item(3).ToString.TrimStart(" ").TrimEnd(" ")
            If Label6.Text = "" Then
                Label6.Text = "Dato 02"
            End If
            Label7.Text = track9.Item(4).ToString.TrimStart(" ").TrimEnd(" ")
            If Label7.Text = "" Then
                Label7.Text = "Dato 03"
            End If
            Label10.Text = track9.Item(5).ToString.TrimStart(" ").TrimEnd(" ")
            If Label10.Text = "" Then
                Label10.Text = "Dato 04"
            End If
            Label11.Text = track9.Item(6).ToString.TrimStart(" ").TrimEnd(" ")
            If Label11.Text = "" Then
                Label11.Text = "Dato 05"
            End If
            Label12.Text = track9.Item(7).ToString.TrimStart(" ").TrimEnd(" ")
            If Label12.Text = "" Then
                Label12.Text = "Dato 06"
            End If
            track9.Close()
        Else

            Label5.Text = "Dato 01"
            Label6.Text = "Dato 02"
            Label7.Text = "Dato 03"
            Label10.Text = "Dato 04"
            Label11.Text = "Dato 05"
            Label12.Text = "Dato 06"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets controlloDUE_ZERO to 1 only when exactly one Table19 row has CODICE 2.0. Zero rows and
    ''' duplicates both leave it at 0, since Nothing assigned to an Integer is 0.
    ''' </summary>
    Private Sub controllo2_0()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQ8 As String = "SELECT count(*) FROM Table19 WHERE CODICE='" & "2.0" & "'"
        Dim ncod8 As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection)
        Dim track8 As MySql.Data.MySqlClient.MySqlDataReader
        track8 = ncod8.ExecuteReader()
        track8.Read()
        Dim cercaCODBAR = track8.Item(0)
        track8.Close()

        If cercaCODBAR = 1 Then
            controlloDUE_ZERO = 1
        Else
            controlloDUE_ZERO = Nothing
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
     
     
    ''' <summary>
    ''' Uppercases each typed letter from a to z before it reaches the box, so the category names
    ''' matched in TextBox12_TextChanged can be typed in lower case.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    ''' <summary>
    ''' Shifts ASCII codes 97 to 122 down by 32, so 97 (a) becomes 65 (A); any other code is
    ''' returned unchanged.
    ''' </summary>
    Function Maius(ByVal KeyAscii As Integer)
        Maius = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
    End Function

    ''' <summary>
    ''' Resets three captions to Calibro, Ponte and Asta on every change, then overrides them for
    ''' LAC, LENTE and SOLUZIONE, replacing whatever AssegnaDatiMerce loaded into these labels. The
    ''' VAT choice becomes the second rate for LAC, LENTE, SOLUZIONE and VISTA and the fourth for
    ''' SOLE; any other text leaves it as it is. Matching is exact and case-sensitive.
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged
        Label5.Text = "Calibro"
        Label10.Text = "Ponte"
        Label6.Text = "Asta"

        Select Case TextBox12.Text
            Case "LAC"
                Label5.Text = "Materiale"
                Label6.Text = "R.Base"
                Label10.Text = "Diametro"
                ComboBox4.Text = Principale.IVA2.Text
            Case "LENTE"
                Label5.Text = "Trattamento"
                Label6.Text = "Cilindro"
                Label10.Text = "Diametri"
                ComboBox4.Text = Principale.IVA2.Text
            Case "SOLUZIONE"
                Label5.Text = "-"
                Label6.Text = "-"
                Label10.Text = "-"
                ComboBox4.Text = Principale.IVA2.Text
            Case "VISTA"
                ComboBox4.Text = Principale.IVA2.Text
            Case "SOLE"
                ComboBox4.Text = Principale.IVA4.Text
        End Select
    End Sub

    ''' <summary>
    ''' Picking a category in ComboBox3 copies it into TextBox12, which triggers the relabelling
    ''' above.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        TextBox12.Text = ComboBox3.Text
    End Sub

    ''' <summary>
    ''' Adds the quantity in TextBox13 to the stock row for the barcode in TextBox1 and for
    ''' NomeLocale, in the table named TAB followed by IDRete. When no such row exists, it creates
    ''' one instead.
    ''' </summary>
    Private Sub sincronizza()
        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If

        Dim SQ8 As String

        ' A table name cannot be a parameter, so IDRete is concatenated into the SQL, while the
        ' barcode and location are passed as parameters.
        SQ8 = "SELECT count(*) FROM `TAB" & IDRete & "` WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"
        Dim ncod8 As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection3)
        ncod8.Parameters.AddWithValue("@codbar", TextBox1.Text)
        ncod8.Parameters.AddWithValue("@nomelocale", NomeLocale)
        Dim track8 As MySql.Data.MySqlClient.MySqlDataReader
        track8 = ncod8.ExecuteReader()

        track8.Read()
        Dim cercaCODBAR As Integer = track8.Item(0)
        track8.Close()

        If cercaCODBAR > 0 Then

            SQ8 = "SELECT Qt FROM `TAB" & IDRete & "` WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"
            Dim ncod As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection3)
            ncod.Parameters.AddWithValue("@codbar", TextBox1.Text)
            ncod.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Dim track9 As MySql.Data.MySqlClient.MySqlDataReader
            track9 = ncod.ExecuteReader()
            track9.Read()

            ' Only the first matching row's Qt is read; if several rows match, the UPDATE below
            ' sets all of them to this one total.
            Dim qtnum As Double = track9.Item(0)

            track9.Close()

            ' Multiplying the text by 1 converts it to a number using the current culture, and
            ' non-numeric text raises an exception here. For example, Qt 4 plus 2,5 received gives
            ' 6,5 under a comma-decimal culture, and the comma replacement below writes it to SQL
            ' as 6.5.
            Dim num As Double = qtnum + (TextBox13.Text * 1)

            ' Data is written as today's year-month-day, with month and day not zero-padded.
            SQ8 = "UPDATE `TAB" & IDRete & "` SET `Qt`='" & num.ToString.Replace(",", ".") & " ', Data='" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "' WHERE `CodBar`=@codbar AND `NomeLocale`= @nomelocale"
            Dim command As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection3)
            command.Parameters.AddWithValue("@codbar", TextBox1.Text)
            command.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Dim adapterA As MySql.Data.MySqlClient.MySqlDataAdapter
            adapterA = command.ExecuteScalar()
        Else
            ' ID is sent as NULL, and the quantity gets the same comma-to-dot conversion and date
            ' format as the update above.
            SQ8 = "INSERT INTO `TAB" & IDRete & "` (`ID`, `Qt`, `CodBar`, `Descr`, `NomeLocale`, `Data`) VALUES "
            SQ8 = SQ8 & "(NULL,'" & (TextBox13.Text * 1).ToString.Replace(",", ".") & "',@codbar,@descr,@nomelocale,'" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "');"
            Dim command As New MySql.Data.MySqlClient.MySqlCommand(SQ8, objConnection3)
            command.Parameters.AddWithValue("@codbar", TextBox1.Text)
            command.Parameters.AddWithValue("@descr", TextBox3.Text)
            command.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Dim adapterA As MySql.Data.MySqlClient.MySqlDataAdapter
            adapterA = command.ExecuteScalar()
        End If

        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If


    End Sub

    ''' <summary>
    ''' Keeps Button5 enabled exactly when Button3 is, so the print queue can only be opened while
    ''' Button3 is available.
    ''' </summary>
    Private Sub Button3_EnabledChanged(sender As Object, e As EventArgs) Handles Button3.EnabledChanged
        If Button3.Enabled = True Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the barcode print queue form as a child window of the main MDI form.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        zCodaStampaCodBar.MdiParent = Principale
        zCodaStampaCodBar.Show()
    End Sub

    ''' <summary>
    ''' Swallowing every key stops typing in the VAT box, so its value comes only from the list or
    ''' from the category rules in TextBox12_TextChanged.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged

    End Sub

End Class
