' Loads one delivery document's lines and customer data from MySQL into this form and keeps its
' buttons, radio buttons and date fields in step with user input. The line loader finds the
' document ID from the number in ComboBox7 and the year in ComboBox1. It fills DataGridView1 row
' by row and adds each row's amounts into DataGridView2, which has one row per rate, and into the
' single totals row of DataGridView3. The customer loader uses the same ID lookup on
' objConnectionbis. Both routines close their connections on exit, and both send errors to a
' message box and to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Math
Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the document's ContenutoDDT rows first, then adds that many rows to DataGridView1 in
    ''' one call and fills them from a single reader in the same order. Rows are written from index
    ''' 0, so the grid is expected to be empty beforehand. DataGridView2 and DataGridView3 are added
    ''' to rather than overwritten, so they are expected to start from cleared values.
    ''' </summary>
    Private Sub riempirighefattura()

        ' Any failing step jumps to chiudixerrore and skips everything after it. Rows that were
        ' already added and totals already summed stay in the grids.
        On Error GoTo chiudixerrore

        'Inizializzo le variabili necessarie
        Dim objCommand1 As New MySqlCommand
        Dim objCommand As MySqlCommand
        Dim drMyData As MySqlDataReader
        Dim objCmdSelect As MySqlCommand
        Dim drMyDirector As MySqlDataReader

        'definisco la connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand1.Connection = objConnection
        Dim aliq As Integer
        Dim sql As String
        Dim cmdMyCommands As MySqlCommand
        Dim drMyDatas As MySqlDataReader
        Dim y As Integer
        Dim numero As Integer

        Dim stringa As String
        Dim imponibileriga As Double
        Dim prezzonetto As Double
        Dim pezzi As Double

        'seleziono l'id
        sql = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        objCmdSelect = New MySqlCommand(sql, objConnection)
        objCmdSelect.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objCmdSelect.Parameters.AddWithValue("@anno", ComboBox1.Text)
        drMyDirector = objCmdSelect.ExecuteReader
        drMyDirector.Read()
        ' The reader is indexed without checking what Read returned. If no DDT matches, this line
        ' raises an error and control goes to the handler. When several rows match, only the first
        ' is used.
        Dim ID As Integer = drMyDirector(0)
        drMyDirector.Close()
        ' ID is an Integer, so only digits are concatenated into these two SQL strings.
        sql = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=" & ID & ""
        'mostra il numero di righe che va a leggere
        cmdMyCommands = New MySqlCommand(sql, objConnection)
        drMyDatas = cmdMyCommands.ExecuteReader
        drMyDatas.Read()
        numero = drMyDatas(0)
        drMyDatas.Close()
        ' With a count of zero no rows are added, and the method just closes the connection.
        If numero > 0 Then
            DataGridView1.Rows.Add(numero)
            sql = "SELECT * FROM ContenutoDDT WHERE Fattura=" & ID & ""
            objCommand = New MySqlCommand(sql, objConnection)
            drMyData = objCommand.ExecuteReader

            ''compilo le righe nel datagrid
            For y = 0 To numero - 1
                drMyData.Read()
                ' Reader columns map to cells as follows: column 3 goes to cell 0, column 4 to
                ' cell 1 (used below as the piece count), column 8 to cell 2, column 2 to cell 3,
                ' and column 5 to cell 4 (used below as the unit price).
                DataGridView1.Rows(y).Cells(0).Value = drMyData(3).ToString
                DataGridView1.Rows(y).Cells(1).Value = drMyData(4).ToString
                DataGridView1.Rows(y).Cells(2).Value = drMyData(8).ToString
                DataGridView1.Rows(y).Cells(3).Value = drMyData(2).ToString
                'arrotondo la quantità per troncarla se troppo lunga
                Dim quantità As Double = drMyData(5).ToString
                ' Rounds to 2 decimals with ties going away from zero, so 2.125 is shown as 2.13.
                DataGridView1.Rows(y).Cells(4).Value = Round(quantità, 2, MidpointRounding.AwayFromZero)
                ' Cell 5 holds pieces times unit price before discount and rate, for example 3 ×
                ' 2.50 = 7.50. This amount is summed into cell 0 of the rate row in DataGridView2.
                quantità = drMyData(4) * drMyData(5)
                DataGridView1.Rows(y).Cells(5).Value = Round(quantità, 2, MidpointRounding.AwayFromZero)
                ' Column 6 holds the rate as a fraction and is shown multiplied by 100, so 0.2
                ' becomes 20. A zero rate is written as the text "0".
                If drMyData(6) = 0 Then
                    DataGridView1.Rows(y).Cells(6).Value = "0"
                Else
                    DataGridView1.Rows(y).Cells(6).Value = drMyData(6) * 100
                End If

                ' Cell 7 holds the discount amount for the whole line, and it selects which
                ' formula fills cell 8 below.
                DataGridView1.Rows(y).Cells(7).Value = drMyData(7)
                'calcolo il totale al netto dello sconto se fisso o "di prezzoin percentuale"
                quantità = ((drMyData(4) * drMyData(5)) - drMyData(7)) + (((drMyData(4) * drMyData(5)) - drMyData(7)) * drMyData(6))

                If CDbl(DataGridView1.Rows(y).Cells(7).Value) <> 0 Then
                    'se lo sconto non è Int allora iva compresa
                    Dim aliquota As Integer
                    imponibileriga = CDbl(DataGridView1.Rows(y).Cells(4).Value)
                    prezzonetto = CDbl(DataGridView1.Rows(y).Cells(7).Value)
                    pezzi = CDbl(DataGridView1.Rows(y).Cells(1).Value)
                    ' Maps the rate shown in cell 6 to 0, 4, 10 or 20.
                    Select Case DataGridView1.Rows(y).Cells(6).Value
                        Case 0
                            aliquota = 0
                        Case 4
                            aliquota = 4
                        Case 10
                            aliquota = 10
                        Case 20
                            aliquota = 20
                    End Select

                    Dim prezzonettototale As Double = Round((imponibileriga * pezzi) - prezzonetto, 2, MidpointRounding.AwayFromZero)
                    Dim prezzoivaunitaria As Double = Round((prezzonettototale * aliquota) / 100, 2, MidpointRounding.AwayFromZero)
                    ' The rate is applied to the unit price after the discount is spread over the
                    ' pieces, and the discount is then taken off once from the whole line. With a
                    ' price of 10, 2 pieces, a discount of 4 and a rate of 20: the discount per
                    ' piece is 4/2 = 2, so the tax per piece is 8 × 20/100 = 1.6, and the line
                    ' total is (10 + 1.6) × 2 − 4 = 19.20.
                    Dim prezzotot2 = Round(((imponibileriga + ((imponibileriga - prezzonetto / pezzi) * aliquota / 100)) * pezzi) - prezzonetto, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(y).Cells(8).Value = prezzotot2

                Else
                    'se lo sconto è Int allora Iva Esclusa
                    Dim aliquota As Integer = 0
                    ' In this branch the rate is matched as text, so only exactly "Esente", "4",
                    ' "10" or "20" set a rate.
                    stringa = DataGridView1.Rows(y).Cells(6).Value.ToString
                    Select Case stringa

                        Case "Esente"

                            aliquota = 0
                        Case "4"

                            aliquota = 4
                        Case "10"
                            aliquota = 10
                        Case "20"
                            aliquota = 20

                    End Select
                    ' Here there is no discount, and the price is rounded before multiplying by the
                    ' pieces. With 10 per piece, rate 20 and 2 pieces: (10 + 2) * 2 = 24.00.
                    DataGridView1.Rows(y).Cells(8).Value = Round((DataGridView1.Rows(y).Cells(4).Value + (DataGridView1.Rows(y).Cells(4).Value * (aliquota / 100)) - DataGridView1.Rows(y).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(y).Cells(1).Value

                End If
                ' Chooses the DataGridView2 row from the rate text: row 0 for "Esente", 1 for "4",
                ' 2 for "10" and 3 for "20". Any other text keeps row 0, so DataGridView2 must
                ' have at least four rows.
                Dim riga As Integer = 0

                Select Case DataGridView1.Rows(y).Cells(6).Value.ToString
                    Case "Esente"
                        riga = 0
                        aliq = 0
                    Case "4"
                        riga = 1
                        aliq = 4
                    Case "10"
                        riga = 2
                        aliq = 10
                    Case "20"
                        riga = 3
                        aliq = 20
                End Select
                'dataGridView2
                DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(y).Cells(5).Value) * 1
                DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + (DataGridView1.Rows(y).Cells(7).Value * 1)
                DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(y).Cells(8).Value) * 1
                'datagridView3
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(y).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(y).Cells(8).Value * 1)


            Next
            ' Once the loop has consumed the reader it is closed, and the connection is closed
            ' just after.
            drMyData.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

        'In caso di Errore 
chiudixerrore:
        ' Only the ID reader is closed here before the connection, then the error is reported.
        If drMyDirector IsNot Nothing AndAlso Not drMyDirector.IsClosed Then drMyDirector.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        'Errore generico
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfile As String = Application.StartupPath & "\Error.log"
            ' The log line records day/month/year, hour:minute, Err.Number, the Erl() value, the
            ' form name and Err.Description, and is appended to any existing file.
            File.AppendAllText(pathfile, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub

    ''' <summary>
    ''' Looks up the same document ID and copies the first ClienteDDT row into the customer text
    ''' boxes. The reader indexes follow the order of the SELECT list.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo chiudixerrore

        'Inizializzo le variabili necessarie
        Dim objCommand1 As New MySqlCommand
        Dim objCommand As MySqlCommand
        Dim drMyData As MySqlDataReader
        Dim objCmdSelect As MySqlCommand
        Dim drMyDirector As MySqlDataReader

        'definisco la connessione
        If objConnectionbis.State = ConnectionState.Closed Then
            ' Both queries run on objConnectionbis. Both connections are closed at the end and in
            ' the handler.
            objConnectionbis.Open()
        End If
        objCommand1.Connection = objConnection
        Dim sql As String

        'seleziono l'id
        sql = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        objCmdSelect = New MySqlCommand(sql, objConnectionbis)
        objCmdSelect.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objCmdSelect.Parameters.AddWithValue("@anno", ComboBox1.Text)
        drMyDirector = objCmdSelect.ExecuteReader
        drMyDirector.Read()
        Dim ID As Integer = drMyDirector(0)
        drMyDirector.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & ID & ""
        objCommand = New MySqlCommand(sql, objConnectionbis)
        drMyData = objCommand.ExecuteReader

        ' If the document has no customer row, reading the fields raises an error and control goes
        ' to the handler.
        drMyData.Read()
        TextBox20.Text = drMyData(0).ToString
        TextBox19.Text = drMyData(1).ToString
        TextBox21.Text = drMyData(2).ToString
        TextBox3.Text = drMyData(6).ToString
        TextBox4.Text = drMyData(3).ToString
        TextBox5.Text = drMyData(4).ToString
        TextBox7.Text = drMyData(5).ToString
        TextBox18.Text = drMyData(9).ToString
        TextBox8.Text = drMyData(7).ToString
        TextBox9.Text = drMyData(8).ToString
        TextBox22.Text = drMyData(10).ToString
        ' This runs after the text boxes are filled, and their TextChanged handlers call
        ' controlloradiobutton, which also checks a radio button. Setting the radio button last
        ' lets the stored value win. "R" checks RadioButton1; anything else, including NULL (which
        ' gives empty text), checks RadioButton2.
        If drMyData(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        drMyData.Close()

        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
        'In caso di Errore 
chiudixerrore:
        If drMyDirector IsNot Nothing AndAlso Not drMyDirector.IsClosed Then drMyDirector.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        'Errore generico
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathfile, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()

        ' Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False

        End If
    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        ' Button3, which opens zModFornitore, needs text in ComboBox8.
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub


    ''' <summary>
    ''' There are three cases. When TextBox20, TextBox19 and TextBox21 all have text, the picture,
    ''' the label and both radio buttons are shown. When TextBox20 has text but one of the others is
    ''' empty, they are hidden and RadioButton1 is checked. When TextBox20 is empty, they are hidden
    ''' and RadioButton2 is checked.
    ''' </summary>
    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Replaces the gross price in TextBox12 with its net value for the rate in ComboBox3. For
    ''' example, 122 at rate "20" gives 122 / 1.2 = 101.67. Empty or non-numeric text leaves the box
    ''' unchanged, and unmatched rate text uses 0, which only rounds the value.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBox12.Text = "" Then Exit Sub
        Dim Prezzo As Double
        If Not Double.TryParse(TextBox12.Text, Prezzo) Then Exit Sub
        Dim aliquota As Integer
        Dim cat As String = ComboBox3.Text
        Dim prezzonetto As Double
        Select Case cat
            Case "Esente"

                aliquota = 0
            Case "4"

                aliquota = 4
            Case "10"
                aliquota = 10
            Case "20"
                aliquota = 20

        End Select
        prezzonetto = (Prezzo) / (1 + (aliquota / 100))
        Round(prezzonetto, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Round(prezzonetto, 2, MidpointRounding.AwayFromZero)


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zModFornitore.Show()

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        ' Lets only digits and Backspace (character code 8) through; every other key is marked
        ' handled and dropped.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Caps the day in TextBox1 by the month in ComboBox9: 30 for months 4, 6, 9 and 11, 29 for
        ' month 2, and 31 otherwise. For example, month 4 with "31" typed becomes "30". Writing
        ' the capped text raises TextChanged again, but that second pass is already within the
        ' limit.
        If (Val(ComboBox9.Text) = 11 Or Val(ComboBox9.Text) = 9 Or Val(ComboBox9.Text) = 4 Or Val(ComboBox9.Text) = 6) And TextBox1.Text <> "" Then
            If TextBox1.Text > 30 Then
                TextBox1.Text = "30"
            End If
        ElseIf TextBox1.Text <> "" Then
            If Val(ComboBox9.Text) = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If TextBox1.Text > 31 Then
                    TextBox1.Text = "31"
                End If
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or, so this reads as (Button3 enabled And ComboBox4 filled) Or
        ' TextBox20 filled Or (TextBox21 And TextBox19 filled).
        If Button3.Enabled And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False

        End If

        ' aggiornatotali gets the current row with -1 before modificariga and without it
        ' afterwards, so the two calls bracket the edit. These calls run before On Error Resume
        ' Next, so an error here, such as having no current row, is not suppressed.
        aggiornatotali(DataGridView1.CurrentRow.Index, -1)
        modificariga()
        aggiornatotali(DataGridView1.CurrentRow.Index)
        Button2.Visible = False

        Dim Tot As Double
        Dim totale As Double
        ' From here on, a failed conversion leaves Tot or totale at 0 and execution continues.
        On Error Resume Next
        Tot = CDbl(TextBox14.Text) * 1
        totale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        ' Button5 needs every field filled and TextBox14 not above price times TextBox10. For
        ' example, a price of 5 and a value of 3 give 15, so 16 in TextBox14 disables the button.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not Tot > totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False

        End If
    End Sub
End Class
