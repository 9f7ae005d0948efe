' A Windows Form that loads a delivery document (DDT) from MySQL, using the number in ComboBox7
' and the year in ComboBox1 to find its ID. riempirighefattura fills DataGridView1 with one row
' per ContenutoDDT record and adds each row's amounts into a rate row of DataGridView2 (rows 0 to
' 3) and into row 0 of DataGridView3, so those grids need those rows already. riempicampicliente
' copies the matching ClienteDDT record into the text boxes and radio buttons. Both methods share
' objConnection, open it only when it is closed, and close it on success or in their error
' handler. The event handlers enable buttons and show or hide the radio group from field contents.
Partial Public Class zDelDDT
    Inherits System.Windows.Forms.Form

    Private Sub riempirighefattura()
        ' Any runtime error jumps to errore. On success, execution falls through into the same
        ' label with Err.Number at 0, so the handler does nothing.
        On Error GoTo errore
        Dim SQLString As String = ""
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection

        ' The number and year go in as parameters. If no DDT matches, Read returns False,
        ' reader(0) raises an error, and the handler runs.
        SQLString = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cmdn As New MySql.Data.MySqlClient.MySqlCommand(SQLString, objConnection)
        cmdn.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmdn.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        reader = cmdn.ExecuteReader
        reader.Read()
        Dim IDfattura As Integer = reader(0)
        reader.Close()

        ' IDfattura is an Integer, so the concatenation produces a plain numeric literal in the
        ' SQL.
        SQLString = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=" & IDfattura & ""

        'Controllo sulla query che mi restituisce il numero dei dati presenti (le righe della dtgv)
        Dim cmdnumerorighe As New MySql.Data.MySqlClient.MySqlCommand(SQLString, objConnection)

        Dim reader1 As MySql.Data.MySqlClient.MySqlDataReader
        reader1 = cmdnumerorighe.ExecuteReader
        reader1.Read()
        Dim numerorighe As Integer = reader1(0)
        reader1.Close()
        ' With zero lines, no grid rows are added and nothing is totalled, but the connection is
        ' still closed below.
        If numerorighe > 0 Then
            ' This adds numerorighe empty rows in one call. The loop then writes to indexes 0 to
            ' numerorighe-1, so DataGridView1 is expected to be empty on entry.
            DataGridView1.Rows.Add(numerorighe)
            SQLString = "SELECT * FROM ContenutoDDT WHERE Fattura=" & IDfattura & ""

            Dim cmdr1003 As New MySql.Data.MySqlClient.MySqlCommand(SQLString, objConnection)
            Dim reader3 As MySql.Data.MySqlClient.MySqlDataReader
            reader3 = cmdr1003.ExecuteReader
            Dim conta As Integer
            Dim contaiva As Integer
            Dim iva As Integer
            ' The loop reads exactly the count returned by the earlier query, not until Read
            ' returns False.
            For conta = 0 To numerorighe - 1
                Dim imp As Double
                reader3.Read()

                ' Example record: field4=3, field5=12.5, field6=0.1, field7=2 gives cell4=12.5,
                ' cell5=37.5, cell6=10 and cell7=2.
                DataGridView1.Rows(conta).Cells(0).Value = reader3(3).ToString
                DataGridView1.Rows(conta).Cells(1).Value = reader3(4).ToString

                DataGridView1.Rows(conta).Cells(2).Value = reader3(8).ToString

                DataGridView1.Rows(conta).Cells(3).Value = reader3(2).ToString
                ' The value passes through a string, so VB converts it back to Double using the
                ' current culture.
                imp = reader3(5).ToString
                DataGridView1.Rows(conta).Cells(4).Value = Math.Round(imp, 2, MidpointRounding.AwayFromZero)
                imp = (reader3(4) * reader3(5))
                DataGridView1.Rows(conta).Cells(5).Value = Math.Round(imp, 2, MidpointRounding.AwayFromZero)
                ' A zero fraction is stored as the string "0", not 0. "0" matches no Case at 115,
                ' so iva keeps the 0 set at 112 and the line is totalled in DataGridView2 row 0.
                If reader3(6) = 0 Then
                    DataGridView1.Rows(conta).Cells(6).Value = "0"
                Else
                    DataGridView1.Rows(conta).Cells(6).Value = reader3(6) * 100
                End If

                DataGridView1.Rows(conta).Cells(7).Value = reader3(7)
                imp = (reader3(4) * reader3(5)) - reader3(7) + (((reader3(4) * reader3(5)) - reader3(7)) * reader3(6))

                ' Only a line with a zero discount takes the Else branch below.
                If (CDbl(DataGridView1.Rows(conta).Cells(7).Value) <> 0) Then
                    Dim imponibile As Double
                    Dim sconto, PrzUnitIvato As Double
                    Dim ivalotto As Integer

                    imponibile = DataGridView1.Rows(conta).Cells(4).Value
                    sconto = DataGridView1.Rows(conta).Cells(7).Value
                    PrzUnitIvato = DataGridView1.Rows(conta).Cells(1).Value

                    Select Case DataGridView1.Rows(conta).Cells(6).Value
                        Case 0
                            ivalotto = 0
                        Case 4
                            ivalotto = 4
                        Case 10
                            ivalotto = 10
                        Case 20
                            ivalotto = 20
                    End Select

                    Dim PrzUnitIvato9 As Double = Math.Round((imponibile * PrzUnitIvato - sconto), 2, MidpointRounding.AwayFromZero)
                    Dim ImpositePerLottodiOltre11 As Double = Math.Round(PrzUnitIvato9 * ivalotto / 100, 2, MidpointRounding.AwayFromZero)

                    ' This simplifies to (cell4*cell1 - discount)*(1+rate/100), so the tax applies
                    ' to the discounted total. Example: (12.5*3 - 2)*1.10 = 39.05, and the
                    ' step-by-step form gives 13.68333*3 - 2 = 39.05.
                    Dim PrzUnitIvato3 = Math.Round((imponibile + ((imponibile - (sconto / PrzUnitIvato)) * ivalotto / 100)) * PrzUnitIvato - sconto, 2, MidpointRounding.AwayFromZero)

                    DataGridView1.Rows(conta).Cells(8).Value = PrzUnitIvato3
                Else
                    Dim aliquotariga As Integer = 0
                    Select Case DataGridView1.Rows(conta).Cells(6).Value.ToString

                        Case "Esente"
                            aliquotariga = 0
                        Case "4"
                            aliquotariga = 4
                        Case "10"
                            aliquotariga = 10
                        Case "20"
                            aliquotariga = 20
                    End Select

                    ' Here the discount is 0, so cell8 = cell4*(1+rate/100), rounded per unit and
                    ' only then multiplied by cell1. The product itself is not rounded. Example:
                    ' 12.5 at 10 gives 13.75, times 3 is 41.25.
                    DataGridView1.Rows(conta).Cells(8).Value = Math.Round((DataGridView1.Rows(conta).Cells(4).Value + (DataGridView1.Rows(conta).Cells(4).Value * (aliquotariga / 100))) - DataGridView1.Rows(conta).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(conta).Cells(1).Value

                End If
                ' Resetting iva each pass means a rate outside "4", "10" and "20" is totalled in
                ' row 0, not in the previous line's row.
                iva = 0


                Select Case DataGridView1.Rows(conta).Cells(6).Value.ToString
                    Case "Esente"
                        iva = 0
                        contaiva = 0
                    Case "4"
                        iva = 1
                        contaiva = 4
                    Case "10"
                        iva = 2
                        contaiva = 10
                    Case "20"
                        iva = 3
                        contaiva = 20
                End Select

                ' DataGridView2 row iva collects, per rate, the sum of cell5 in column 0, the
                ' discounts in column 2 and cell8 in column 3.
                DataGridView2.Rows(iva).Cells(0).Value = (DataGridView2.Rows(iva).Cells(0).Value + DataGridView1.Rows(conta).Cells(5).Value) * 1
                DataGridView2.Rows(iva).Cells(2).Value = DataGridView2.Rows(iva).Cells(2).Value + (DataGridView1.Rows(conta).Cells(7).Value * 1)
                DataGridView2.Rows(iva).Cells(3).Value = (DataGridView2.Rows(iva).Cells(3).Value + DataGridView1.Rows(conta).Cells(8).Value) * 1
                'Gestione calcolo totali.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(conta).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + ((DataGridView1.Rows(conta).Cells(8).Value) * 1)

            Next

            ' The reader stays open through the whole loop and must be closed before objConnection
            ' is closed or reused.
            reader3.Close()

        End If
        ' An error skips this close; the handler below closes the connection then.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            ' The connection is closed first so that it is not left open after a failure. The
            ' message is then shown, and the error is appended to Error.log in the application
            ' folder; AppendAllText creates the file if it is missing.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub


    Private Sub riempicampicliente()
        On Error GoTo errore

        Dim SQLString As String = ""
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        ' This is the same number-and-year lookup as in riempirighefattura. A missing DDT raises
        ' an error into the handler.
        SQLString = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cmdn As New MySql.Data.MySqlClient.MySqlCommand(SQLString, objConnection)
        cmdn.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmdn.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        reader = cmdn.ExecuteReader
        reader.Read()
        Dim IDfattura As Integer = reader(0)
        reader.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        SQLString = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & IDfattura & ""
        Dim cmdr1003 As New MySql.Data.MySqlClient.MySqlCommand(SQLString, objConnection)
        Dim reader3 As MySql.Data.MySqlClient.MySqlDataReader
        reader3 = cmdr1003.ExecuteReader
        ' A missing ClienteDDT row makes reader3(0) raise an error, so the text boxes keep their
        ' old contents.
        reader3.Read()
        ' Setting TextBox20 and TextBox19 raises their TextChanged events, which run
        ' controlloradiobutton. At that moment TextBox21 still holds its old value, so the
        ' visibility it picks can reflect stale data.
        TextBox20.Text = reader3(0).ToString
        TextBox19.Text = reader3(1).ToString
        TextBox21.Text = reader3(2).ToString
        TextBox3.Text = reader3(6).ToString
        TextBox4.Text = reader3(3).ToString
        TextBox5.Text = reader3(4).ToString
        TextBox7.Text = reader3(5).ToString
        TextBox18.Text = reader3(9).ToString
        TextBox8.Text = reader3(7).ToString
        TextBox9.Text = reader3(8).ToString
        TextBox22.Text = reader3(10).ToString
        ' This runs after the text boxes are filled, so the final radio choice comes from the
        ' stored Intestazione and overrides the one controlloradiobutton set. "R" selects
        ' RadioButton1; any other value, including empty, selects RadioButton2.
        If reader3(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        reader3.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        ' Button6 is enabled only when the line grid has rows and ComboBox4 has text. Both
        ' conditions are rechecked on each selection change.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Button3 follows whether ComboBox8 has any text.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' There are three cases. With all three boxes filled, the radio group is shown. With TextBox20
    ''' filled but TextBox19 or TextBox21 empty, the group is hidden with RadioButton1 checked. With
    ''' TextBox20 empty, it is hidden with RadioButton2 checked.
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


End Class
