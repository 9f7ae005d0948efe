' Loads a saved order, picked by number in ComboBox7 and year in ComboBox1, from MySQL into the
' form. riempirighefattura fills DataGridView1 with one row per order line and computed amounts,
' and adds running totals per rate in DataGridView2 and overall totals in DataGridView3.
' riempicampicliente fills the customer boxes and radio buttons. Both methods first resolve the
' order ID with the same parameterized lookup, then query by that ID over the shared
' objConnection, which they open if closed and close at the end. After each line,
' sistemadecimaliLOAD pads the shown amounts to two comma decimals, and the handlers at the end
' enable or hide controls as the year, customer combo and name boxes change.
Imports MySql.Data.MySqlClient

Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are appended and then written from index 0, so DataGridView1 is expected to be empty on
    ''' entry. DataGridView2 needs at least four rows and DataGridView3 at least one, because totals
    ''' are added to whatever those cells already hold and nothing in this method clears them.
    ''' </summary>
    Private Sub riempirighefattura()
        On Error GoTo L0
        Dim objCommand As New MySqlCommand
        Dim ssql As String
        Dim rivacliente As Double = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        Dim mysqlc As MySqlCommand
        Dim r As MySqlDataReader
        Dim fattura As Integer


        ssql = "SELECT ID FROM Ordinazioni WHERE (Numero=@numero AND Anno=@anno)"
        mysqlc = New MySqlCommand(ssql, objConnection)
        mysqlc.Parameters.AddWithValue("@numero", ComboBox7.Text)
        mysqlc.Parameters.AddWithValue("@anno", ComboBox1.Text)
        r = mysqlc.ExecuteReader
        ' If no order matches the number and year, Read returns False and reading r(0) raises,
        ' which sends control to L0.
        r.Read()
        fattura = r(0)
        r.Close()

        Dim righedafare As Integer

        ssql = "SELECT count(*) FROM ContenutoOrdinazione WHERE Fattura=" & fattura & ""
        mysqlc = New MySqlCommand(ssql, objConnection)
        r = mysqlc.ExecuteReader
        r.Read()
        righedafare = r(0)
        ' The grid gets one row per counted line.
        If righedafare > 0 Then DataGridView1.Rows.Add(righedafare)
        r.Close()

        Dim ds As MySqlDataReader
        Dim pietro As MySqlCommand
        Dim i As Integer
        ' The lines come from a second query, and the loop below calls Read exactly righedafare
        ' times, using the count taken above rather than the result of Read.
        ssql = "SELECT * FROM ContenutoOrdinazione WHERE Fattura=" & fattura & ""
        pietro = New MySqlCommand(ssql, objConnection)
        ds = pietro.ExecuteReader
        For i = 0 To righedafare - 1
            Dim nettoivato As Double
            ds.Read()
            DataGridView1.Rows(i).Cells(0).Value = ds.Item(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = ds.Item(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = ds.Item(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = ds.Item(2).ToString

            ' The unit value from column 10 is kept unrounded in lordoivaoriginale for the net
            ' calculations below; cell 4 only shows it rounded to two places.
            Dim lordoiva As Double = ds.Item(10).ToString
            Dim lordoivaoriginale As Double = ds.Item(10).ToString


            DataGridView1.Rows(i).Cells(4).Value = Math.Round(lordoiva, 2, MidpointRounding.AwayFromZero)
            ' Cell 5 is column 4, the quantity also shown in cell 1, times the unit value; for
            ' example 3 × 10.125 = 30.375, which rounds away from zero to 30.38.
            lordoiva = ds.Item(4) * ds.Item(10)
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(lordoiva, 2, MidpointRounding.AwayFromZero)

            ' Column 6 holds a fraction: cell 6 shows it as a percentage (0.25 → 25), which later
            ' picks the totals row, while rivacliente keeps the fraction.
            If ds.Item(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                rivacliente = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = ds.Item(6) * 100
                rivacliente = ds.Item(6)
            End If

            DataGridView1.Rows(i).Cells(7).Value = ds.Item(7)
            'Lordoiva senza sconto cliente con sconto indicato nel contenuto
            lordoiva = (ds.Item(4) * ds.Item(5)) - ds.Item(7) + (((ds.Item(4) * ds.Item(5)) - ds.Item(7)) * ds.Item(6))
            Dim piva As Integer
            ' Only a line with no discount takes the Else branch.
            If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                'Calcolo il netto iva senza sconto cliente
                Dim uni As Double
                Dim totsconti As Double
                Dim quantita As Double
                'uni= unitario lordoiva
                uni = lordoivaoriginale
                'totsconti= totali sconti compreso quello del cliente include perfino il contenuto
                totsconti = DataGridView1.Rows(i).Cells(7).Value
                'quantita= quantità
                quantita = DataGridView1.Rows(i).Cells(1).Value
                'rivc= rivenditore cliente
                piva = rivacliente * 100
                'totale lordo= (prezzo unitario lordo * quantità) - totale sconti
                Dim totalelordoprovv As Double
                Dim totalenetto As Double
                totalelordoprovv = uni * quantita
                'unias = unitario a scalare 
                Dim unias As Double
                unias = Math.Round(totalelordoprovv - totsconti, 2, MidpointRounding.AwayFromZero)
                'totale item = (totale lordo) - (sconto rivenditore x rivenditore)
                totalenetto = Math.Round((unias * piva) / 100, 2, MidpointRounding.AwayFromZero)
                'Calcolo unitario netto senza sconto1 
                Dim nettounitario
                'il netto unitariosenza sconti cliente è uguale a
                'Imponibile * 1+((IMPONIBILE-SCONTORIGHE)*%riv/100)
                nettounitario = uni + (((uni) - totsconti / quantita) * piva / 100)
                totalenetto = (nettounitario * quantita) - totsconti
                totalenetto = Math.Round(totalenetto, 2, MidpointRounding.AwayFromZero)
                'il totale senza sconto cliente =
                'Imponibile - (imponibile -sconto riga) /100 * percrivenditore
                nettoivato = Math.Round(totalenetto, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(i).Cells(8).Value = nettoivato

            Else
                ' Without a discount, the unit value is raised by the whole percentage and rounded
                ' to cents before it is multiplied by the quantity, so the product is not rounded
                ' again; for example 10 with 25 gives 12.5 × 3 = 37.5.
                Dim prova As Integer
                prova = (rivacliente * 100)
                DataGridView1.Rows(i).Cells(8).Value = Math.Round((lordoivaoriginale + ((lordoivaoriginale * (prova / 100))) - DataGridView1.Rows(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
            End If

            ' If cell 6 matches none of FIVA1 to FIVA4, indice stays 0 and the line's amounts are
            ' added to the first row of DataGridView2.
            Dim indice As Integer = 0
            Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                Case FIVA1
                    indice = 0
                    piva = FIVA1
                Case FIVA2
                    indice = 1
                    piva = FIVA2
                Case FIVA3
                    indice = 2
                    piva = FIVA3
                Case FIVA4
                    indice = 3
                    piva = FIVA4
            End Select
            'Somma totali imponibili scorporati

            DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            'Somme totali degli sconti
            DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
            'Somma totali imponibili scorporati senza rivenditore
            DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

            'Totale degli sconti di riga
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
            'Totale degli imponibili senza sconto cliente scorporati di omaggio
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)
            'Chiamata alla funzione che sistema i decimali

            sistemadecimaliLOAD(i)
        Next
        ds.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' A successful run also falls through to L0; Err.Number is then 0, so the handler body is skipped.
L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Apertura file di LOG
            Dim logPath As String = Application.StartupPath & "\Error.log"
            ' Only the first two of the 18 slots are filled; Join with an empty separator writes
            ' them as one entry appended to Error.log in the startup folder.
            Dim logLines(17) As String
            logLines(0) = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute
            logLines(1) = " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(logPath, Join(logLines, ""))
        End If
    End Sub
    ''' <summary>
    ''' Pads amounts held as text with a comma separator to two decimals. With one comma and one
    ''' digit after it, "0" is added (12,2 → 12,20); a trailing comma gets "00"; two or more digits
    ''' are left alone; no comma, or more than one, gets ",00" (12 → 12,00).
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)

        Dim aa As String = ""
        ' The number in the cell becomes a string under the current culture, so the comma checks
        ' only line up where that culture writes decimals with a comma.
        Dim arrayRigheB As String = DataGridView1.Rows(riga).Cells(4).Value
        If UBound(Split(arrayRigheB, ",")) = 1 Then
            If arrayRigheB.LastIndexOf(",") = arrayRigheB.Length - 2 Then
                aa = "0"
            ElseIf arrayRigheB.LastIndexOf(",") = arrayRigheB.Length - 1 Then
                aa = "00"
            Else
                aa = ""
            End If
        Else
            aa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = arrayRigheB & aa


        Dim arrayRigheC As String = DataGridView1.Rows(riga).Cells(5).Value
        aa = ""
        If UBound(Split(arrayRigheC, ",")) = 1 Then
            If arrayRigheC.LastIndexOf(",") = arrayRigheC.Length - 2 Then
                aa = "0"
            ElseIf arrayRigheC.LastIndexOf(",") = arrayRigheC.Length - 1 Then
                aa = "00"
            Else
                aa = ""
            End If
        Else
            aa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = arrayRigheC & aa


        Dim arrayRigheD As String = DataGridView1.Rows(riga).Cells(7).Value
        aa = ""
        If UBound(Split(arrayRigheD, ",")) = 1 Then
            If arrayRigheD.LastIndexOf(",") = arrayRigheD.Length - 2 Then
                aa = "0"
            ElseIf arrayRigheD.LastIndexOf(",") = arrayRigheD.Length - 1 Then
                aa = "00"
            Else
                aa = ""
            End If
        Else
            aa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = arrayRigheD & aa

        Dim arrayRigheE As String = DataGridView1.Rows(riga).Cells(8).Value
        aa = ""
        If UBound(Split(arrayRigheE, ",")) = 1 Then
            If arrayRigheE.LastIndexOf(",") = arrayRigheE.Length - 2 Then
                aa = "0"
            ElseIf arrayRigheE.LastIndexOf(",") = arrayRigheE.Length - 1 Then
                aa = "00"
            Else
                aa = ""
            End If
        Else
            aa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = arrayRigheE & aa


        Dim arraycolonneA As String = ""
        Dim a As Integer
        Dim b As Integer = 0

        ' Pads rows 0 to 3 of DataGridView2 in cells 0, 2 and 3; cell 1 is skipped by the jump to
        ' prossimo. Values that are already padded, such as 12,20, pass through unchanged, so
        ' repeating this for every line keeps them as they are.
        For a = 0 To 3
            For b = 0 To 3
                If b = 1 Then
                    GoTo prossimo
                End If
                arraycolonneA = DataGridView2.Rows(a).Cells(b).Value

                aa = ""
                If UBound(Split(arraycolonneA, ",")) = 1 Then
                    If arraycolonneA.LastIndexOf(",") = arraycolonneA.Length - 2 Then
                        aa = "0"
                    ElseIf arraycolonneA.LastIndexOf(",") = arraycolonneA.Length - 1 Then
                        aa = "00"
                    Else
                        aa = ""
                    End If
                Else
                    aa = ",00"
                End If
                DataGridView2.Rows(a).Cells(b).Value = arraycolonneA & aa
prossimo:
            Next
        Next

        arraycolonneA = ""
        ' Pads both total cells in the first row of DataGridView3.
        For b = 0 To 1

            arraycolonneA = DataGridView3.Rows(0).Cells(b).Value

            aa = ""
            If UBound(Split(arraycolonneA, ",")) = 1 Then
                If arraycolonneA.LastIndexOf(",") = arraycolonneA.Length - 2 Then
                    aa = "0"
                ElseIf arraycolonneA.LastIndexOf(",") = arraycolonneA.Length - 1 Then
                    aa = "00"
                Else
                    aa = ""
                End If
            Else
                aa = ",00"
            End If
            DataGridView3.Rows(0).Cells(b).Value = arraycolonneA & aa

        Next
    End Sub

    ''' <summary>
    ''' Fills the customer fields from the first ClienteOrdinazione row of the order. If the order
    ''' or the customer row is missing, Read returns False and the next index raises, which goes to
    ''' L0.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo L0
        Dim objCommand As New MySqlCommand
        Dim ssql As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        Dim mysqlc As MySqlCommand
        Dim r As MySqlDataReader
        Dim fattura As Integer


        ssql = "SELECT ID FROM Ordinazioni WHERE (Numero=@numero AND Anno=@anno)"
        mysqlc = New MySqlCommand(ssql, objConnection)
        mysqlc.Parameters.AddWithValue("@numero", ComboBox7.Text)
        mysqlc.Parameters.AddWithValue("@anno", ComboBox1.Text)
        r = mysqlc.ExecuteReader
        r.Read()
        fattura = r(0)
        r.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ssql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & fattura & ""
        mysqlc = New MySqlCommand(ssql, objConnection)
        r = mysqlc.ExecuteReader
        r.Read()
        ' Columns are taken by their position in the SELECT list, not in order; for example Città
        ' (index 6) fills TextBox3.
        TextBox20.Text = r(0).ToString
        TextBox19.Text = r(1).ToString
        TextBox21.Text = r(2).ToString
        TextBox3.Text = r(6).ToString
        TextBox4.Text = r(3).ToString
        TextBox5.Text = r(4).ToString
        TextBox7.Text = r(5).ToString
        TextBox18.Text = r(9).ToString
        TextBox8.Text = r(7).ToString
        TextBox9.Text = r(8).ToString
        TextBox22.Text = r(10).ToString
        ' This runs after TextBox20 and TextBox19 are set, and their TextChanged handlers call
        ' controlloradiobutton, which may check a radio button. Setting the choice here lets
        ' Intestazione decide: "R" checks RadioButton1 and anything else checks RadioButton2.
        If r(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        r.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        If Err.Number <> 0 Then
            ' Besides closing the connection, this handler also closes a reader the failure left
            ' open.
            If r IsNot Nothing AndAlso Not r.IsClosed Then r.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Apertura file di LOG
            Dim logPath As String = Application.StartupPath & "\Error.log"
            Dim logLines(17) As String
            logLines(0) = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute
            logLines(1) = " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(logPath, Join(logLines, ""))
        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text.
        If DataGridView1.RowCount > 0 And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Checks the name boxes in three cases. If TextBox20, TextBox19 and TextBox21 are all filled,
    ''' the picture, the label and both radio buttons are shown. If TextBox20 is filled but
    ''' TextBox19 or TextBox21 is empty, they are hidden and RadioButton1 is checked. If TextBox20
    ''' is empty, they are hidden and RadioButton2 is checked.
    ''' </summary>
    Private Sub controlloradiobutton()
        If Not TextBox20.Text = "" And (Not TextBox19.Text = "" And Not TextBox21.Text = "") Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf Not TextBox20.Text = "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' A real year enables ComboBox9, calls riempimesi, and clears and locks ComboBox7 before
        ' calling cancellafattura. "Nessuna ordinazione emessa" locks ComboBox9, ComboBox7 and
        ' ComboBox8. "Selezionare un Anno." changes nothing.
        If Not ComboBox1.Text = "Selezionare un Anno." And Not ComboBox1.Text = "Nessuna ordinazione emessa" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False

            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna ordinazione emessa" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub

End Class
