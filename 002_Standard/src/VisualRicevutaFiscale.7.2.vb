Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Web.Mail
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the item rows of the receipt selected by ComboBox7 (number) and ComboBox1 (year), then
    ''' builds the per-VAT totals and the grand totals.
    ''' </summary>
    Private Sub riempirighefattura()
        ' Questa funzione serve per ricopiare il corpo fattura in modo da far entrare il
        'valore nella datagrid prima di fare delle variazioni in prima nota , bilancio,ecc
        On Error GoTo erroregenerico
        Dim pippo22 As Integer
        Dim SC As Double = 0
        Dim iva As Integer 'serve per capire in che punto si deve sommare il valore riga


        'apro la connessione al db
        Dim strsql As String
        Dim sqlcommand As OleDbCommand
        sqlcommand = New OleDbCommand
        'controllo che la connessione sia chiusa per poterla aprire
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sqlcommand.Connection = objConnection
        ' mi prendo l'id della ricevuta fiscale
        Dim rigafattura As Integer
        ' OLE DB parameters are positional, so the values must be added in the order of the ?
        ' marks. The names are not used.
        strsql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim command500 As OleDbCommand = New OleDbCommand(strsql, objConnection)
        command500.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        command500.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader500 As OleDbDataReader = command500.ExecuteReader

        ' When no receipt matches the number and year, Read returns False and reading column 0
        ' jumps to erroregenerico.
        reader500.Read()
        rigafattura = reader500(0)
        reader500.Close()


        ' vedo quante righe ci sono nell'ultima fattura inserita
        strsql = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=" & rigafattura & ""
        Dim command As OleDbCommand = New OleDbCommand(strsql, objConnection)
        Dim reader As OleDbDataReader = command.ExecuteReader

        Dim righe As Integer
        Dim i As Integer

        reader.Read()
        righe = reader(0)
        reader.Close()

        'se nella fattura non sono presenti delle righe termino la procedura in quanto inutile
        If righe > 0 Then

            'aggiungo il numero di righe alla dtagrid da riempire
            DataGridView1.Rows.Add(righe)
            ' Grids are assumed empty, since rows are written by index from 0. Four VAT rows match
            ' iva 0..3, and one totals row holds the discount in cell 0 and the grand total in
            ' cell 1.
            DataGridView2.Rows.Add(4)
            DataGridView3.Rows.Add(1)


            strsql = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=" & rigafattura & ""
            Dim command2 As OleDbCommand = New OleDbCommand(strsql, objConnection)
            Dim reader2 As OleDbDataReader = command2.ExecuteReader

            ' Exactly as many rows are read as the count query returned. Column ordinals come from
            ' SELECT *, so a change to the table's column order shifts every index below.
            For i = 0 To righe - 1
                Dim importo As Double

				reader2.Read()
				' 8 codice articolo nella origine
				' (ho passato la cella 8 in 3a posizione grid)
				DataGridView1.Rows(i).Cells(0).Value = reader2(3).ToString
				DataGridView1.Rows(i).Cells(1).Value = reader2(4).ToString
				DataGridView1.Rows(i).Cells(2).Value = reader2(8).ToString
				DataGridView1.Rows(i).Cells(3).Value = reader2(2).ToString
				Dim prezzounit As Double = reader2(9).ToString
				Dim prezzofinale As Double = reader2(9).ToString

				DataGridView1.Rows(i).Cells(4).Value = Math.Round(prezzounit, 2,
				MidpointRounding.AwayFromZero)

				importo = reader2(4) * reader2(9)


				DataGridView1.Rows(i).Cells(5).Value = Math.Round(importo, 2,
				MidpointRounding.AwayFromZero)


				If reader2(6) = 0 Then
					DataGridView1.Rows(i).Cells(6).Value = "0"
					SC = 0
				Else : DataGridView1.Rows(i).Cells(6).Value = reader2(6) * 100
					SC = reader2(6)

				End If
				DataGridView1.Rows(i).Cells(7).Value = reader2(7)

				importo = (reader2(4) * reader2(5)) - reader2(7) + ((reader2(4) * reader2(5)) - reader2(7)) * reader2(6)

				'se non va bene funzione gestione sconto precedente la cosa funziona con i segni,non mi quadra il conto se sconto uguale a zero e il conto cambia segno non posso fare la disequazione per funzione immediata
				If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
					Dim prezzoprov As Double
					Dim scontoprov As Double
					Dim quantitàprov As Double
					Dim importotagliocorrispvalftotale As Double
					Dim importoprov As Double
					Dim importovalftotale As Object
					Dim tagglioStorno As Integer
					prezzoprov = prezzofinale
					scontoprov = DataGridView1.Rows(i).Cells(7).Value
					quantitàprov = DataGridView1.Rows(i).Cells(1).Value
					' CInt rounds to a whole percent, so 0,22 becomes 22. Fractional percentages
					' are lost.
					tagglioStorno = CInt(SC * 100)
					importotagliocorrispvalftotale = Math.Round(prezzoprov * quantitàprov - scontoprov, 2, MidpointRounding.AwayFromZero)
					importoprov = Math.Round((importotagliocorrispvalftotale * tagglioStorno / 100), 2, MidpointRounding.AwayFromZero)
					' This works out to (price * qty - discount) * (1 + rate%), rounded once.
					' Example: price 10, qty 2, discount 2, rate 22 gives (10 + 9 * 0,22) * 2 - 2
					' = 21,96, the same as 18 * 1,22.
					importovalftotale = Math.Round((prezzoprov + ((prezzoprov - scontoprov / quantitàprov) * tagglioStorno / 100)) * quantitàprov - scontoprov, 2, MidpointRounding.AwayFromZero)
					DataGridView1.Rows(i).Cells(8).Value = importovalftotale
				Else
					' Only a zero discount comes here. In this branch the discount is
					' subtracted per unit, and the result is multiplied by the quantity.
					Dim SCO As Integer
					' The rounding applies to the unit amount before it is multiplied by the
					' quantity, and the product is not rounded again. Example: price 10,05, rate
					' 22, qty 3 gives 12,26 * 3 = 36,78.
					SCO = CInt(SC * 100)
					'qt*((prezzo-agg)*(1+agg%)-scto%)
					DataGridView1.Rows(i).Cells(8).Value = Math.Round(prezzofinale + prezzofinale * (SCO / 100) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
				End If



				'sento ilvalore della iva di riga in corrispondenza della cella
				iva = 0


				Dim ivaprova As String
				ivaprova = DataGridView1.Rows(i).Cells(6).Value.ToString

				' The VAT bucket is picked by comparing the text of cell 6 (the rate times 100)
				' with FIVA1..FIVA4 in that order, so the first match wins when two of them are
				' equal. A rate that matches none leaves iva at 0, and the row is added to
				' DataGridView2 row 0.
				If ivaprova = CStr(FIVA1) Then
					iva = 0
					pippo22 = FIVA1
				ElseIf ivaprova = CStr(FIVA2) Then
					iva = 1
					pippo22 = FIVA2
				ElseIf ivaprova = CStr(FIVA3) Then
					iva = 2
					pippo22 = FIVA3
				ElseIf ivaprova = CStr(FIVA4) Then
					iva = 3
					pippo22 = FIVA4
				End If

				' Totals are summed before sistemadecimaliLOAD turns this row's cells into
				' strings. The grid totals still hold the padded strings from the previous row, so
				' each addition converts them back using the current culture. Column 0 sums
				' quantity * price, column 2 sums discounts and column 3 sums line totals.
				DataGridView2.Rows(iva).Cells(0).Value = (DataGridView2.Rows(iva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1

				DataGridView2.Rows(iva).Cells(2).Value = (DataGridView2.Rows(iva).Cells(2).Value) + (DataGridView1.Rows(i).Cells(7).Value * 1)
				DataGridView2.Rows(iva).Cells(3).Value = (DataGridView2.Rows(iva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

				'sistemo l'imponibile totale e lo sconto totale
				DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1
				DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1

				' This must stay after the totals above, because it replaces the row's numbers
				' with text.
				sistemadecimaliLOAD(i)
			Next i

			reader2.Close()



		End If


        'chiudo la connessione con il db
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


            Exit Sub
        End If


        Exit Sub
erroregenerico:
        If reader500 IsNot Nothing AndAlso Not reader500.IsClosed Then reader500.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Pads the given item row and all the total cells to two decimals as text, for display.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)

        'sistemo i decimali della grid con ,00
        Dim valoredace As String
        Dim valoreinserire As Object
        valoreinserire = "" 'qua andrà la o le ,00
        'sistemo il prezzo  unitario
        valoredace = Me.DataGridView1.Rows(riga).Cells(4).Value
        ' Padding relies on the current culture using a comma as decimal separator and on exactly
        ' one comma being present. "12,5" becomes "12,50", "12," and "12" become "12,00", and
        ' "12,34" is left as it is. Under a culture with a point separator, ",00" is appended to
        ' every value.
        If UBound(Split(valoredace, ",")) = 1 Then 'se c'è un punto faccio i controlli
            If valoredace.LastIndexOf(",") = valoredace.Length - 2 Then
                'se in penultima posizione 
                valoreinserire = "0" 'allora inserisco 1 zero
            ElseIf valoredace.LastIndexOf(",") = valoredace.Length - 1 Then
                'se è in ultima posizione
                valoreinserire = "00" 'allora inserisco 2 zeri
            Else
                valoreinserire = ""
            End If
        Else : valoreinserire = ",00" 'se non ci sono decimali allora inserisco ,00
        End If
        'scrivo il valore
        Me.DataGridView1.Rows(riga).Cells(4).Value = valoredace & valoreinserire

        'inserisco il valore dovuto nel totale senza iva
        valoredace = Me.DataGridView1.Rows(riga).Cells(5).Value
        valoreinserire = ""
        If UBound(Split(valoredace, ",")) = 1 Then 'se c'è un punto faccio i controlli
            If valoredace.LastIndexOf(",") = valoredace.Length - 2 Then
                'se in penultima posizione 
                valoreinserire = "0" 'allora inserisco 1 zero
            ElseIf valoredace.LastIndexOf(",") = valoredace.Length - 1 Then
                'se è in ultima posizione
                valoreinserire = "00" 'allora inserisco 2 zeri
            Else
                valoreinserire = ""
            End If
        Else : valoreinserire = ",00" 'se non ci sono decimali allora inserisco ,00
        End If
        'scrivo il valore
        Me.DataGridView1.Rows(riga).Cells(5).Value = valoredace & valoreinserire

        'inserisco il valore dovuto allo sconto
        valoredace = Me.DataGridView1.Rows(riga).Cells(7).Value
        valoreinserire = ""
        If UBound(Split(valoredace, ",")) = 1 Then 'se c'è un punto faccio i controlli
            If valoredace.LastIndexOf(",") = valoredace.Length - 2 Then
                'se in penultima posizione 
                valoreinserire = "0" 'allora inserisco 1 zero
            ElseIf valoredace.LastIndexOf(",") = valoredace.Length - 1 Then
                'se è in ultima posizione
                valoreinserire = "00" 'allora inserisco 2 zeri
            Else
                valoreinserire = ""
            End If
        Else : valoreinserire = ",00" 'se non ci sono decimali allora inserisco ,00
        End If
        'scrivo il valore
        Me.DataGridView1.Rows(riga).Cells(7).Value = valoredace & valoreinserire

        'inserisco il valore totale della riga
        valoredace = Me.DataGridView1.Rows(riga).Cells(8).Value
        valoreinserire = ""
        If UBound(Split(valoredace, ",")) = 1 Then 'se c'è un punto faccio i controlli
            If valoredace.LastIndexOf(",") = valoredace.Length - 2 Then
                'se in penultima posizione 
                valoreinserire = "0" 'allora inserisco 1 zero
            ElseIf valoredace.LastIndexOf(",") = valoredace.Length - 1 Then
                'se è in ultima posizione
                valoreinserire = "00" 'allora inserisco 2 zeri
            Else
                valoreinserire = ""
            End If
        Else : valoreinserire = ",00" 'se non ci sono decimali allora inserisco ,00
        End If
        'scrivo il valore
        Me.DataGridView1.Rows(riga).Cells(8).Value = valoredace & valoreinserire


        ' Column 1 is skipped because no shown code fills it. This runs once per item row, so the
        ' totals are re-padded each time. Values already padded are left alone, but a total cell
        ' that no row has reached yet turns into ",00" after the first call.
        valoredace = ""
        valoreinserire = ""
        For conta = 0 To 3 Step 1
            For conta2 = 0 To 3 Step 1
                If conta2 <> 1 Then
                    valoredace = Me.DataGridView2.Rows(conta).Cells(conta2).Value
                    valoreinserire = ""
                    If UBound(Split(valoredace, ",")) = 1 Then 'se c'è un punto faccio i controlli
                        If valoredace.LastIndexOf(",") = valoredace.Length - 2 Then
                            'se in penultima posizione 
                            valoreinserire = "0" 'allora inserisco 1 zero
                        ElseIf valoredace.LastIndexOf(",") = valoredace.Length - 1 Then
                            'se è in ultima posizione
                            valoreinserire = "00" 'allora inserisco 2 zeri
                        Else
                            valoreinserire = ""
                        End If
                    Else : valoreinserire = ",00" 'se non ci sono decimali allora inserisco ,00
                    End If
                    'scrivo il valore
                    Me.DataGridView2.Rows(conta).Cells(conta2).Value = valoredace & valoreinserire
                End If
            Next
        Next

        valoredace = ""
        valoreinserire = ""
        For conta2 = 0 To 1 Step 1
            valoredace = Me.DataGridView3.Rows(0).Cells(conta2).Value
            valoreinserire = ""
            If UBound(Split(valoredace, ",")) = 1 Then 'se c'è un punto faccio i controlli
                If valoredace.LastIndexOf(",") = valoredace.Length - 2 Then
                    'se in penultima posizione 
                    valoreinserire = "0" 'allora inserisco 1 zero
                ElseIf valoredace.LastIndexOf(",") = valoredace.Length - 1 Then
                    'se è in ultima posizione
                    valoreinserire = "00" 'allora inserisco 2 zeri
                Else
                    valoreinserire = ""
                End If
            Else : valoreinserire = ",00" 'se non ci sono decimali allora inserisco ,00
            End If
            'scrivo il valore
            Me.DataGridView3.Rows(0).Cells(conta2).Value = valoredace & valoreinserire
        Next
    End Sub

    Private Sub riempicampicliente()

        On Error GoTo erroregenerico


        'PRima di compilare gli spazi prevedo come in pratica quando carichiamo cambiare documento di leggere la riga ed essendoci solo una ricevuta fiscale posso leggere tutto
        Dim strsql As String
        Dim sqlcommand As OleDbCommand
        sqlcommand = New OleDbCommand
        'controllo che la connessione sia chiusa per poterla aprire
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sqlcommand.Connection = objConnection
        ' mi prendo l'id della ricevuta fiscale
        Dim rigafattura As Integer
        strsql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim command500 As OleDbCommand = New OleDbCommand(strsql, objConnection)
        command500.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        command500.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader500 As OleDbDataReader = command500.ExecuteReader

        ' Same lookup as in riempirighefattura. With no match, Read returns False and the handler
        ' runs.
        reader500.Read()
        rigafattura = reader500(0)
        reader500.Close()

        'recupero i dati solo nel caso che la fattura è stata cambiata
        strsql = "SELECT * FROM ClienteRicevutaFiscale WHERE Fattura=" & rigafattura & ""
        Dim command As OleDbCommand = New OleDbCommand(strsql, objConnection)
        Dim reader As OleDbDataReader = command.ExecuteReader

        ' A receipt with no customer row makes the reads below fail and jumps to erroregenerico.
        ' The ordinals 4..10 depend on the column order of ClienteRicevutaFiscale.
        reader.Read()

        'ho anteposto 1 al numero della riga perchè la datagrid ha un'indice che parte da 0 mentre access parte da 1
        'quindi mi prendo i dati dalla riga 1 perchè essendo la prima parte da 0 e access non trova nulla.

        TextBox3.Text = reader(4).ToString
        TextBox4.Text = reader(5).ToString
        TextBox5.Text = reader(6).ToString
        TextBox7.Text = reader(7).ToString
        TextBox18.Text = reader(10).ToString

        TextBox8.Text = reader(8).ToString
        TextBox9.Text = reader(9).ToString


        reader.Close()
        'chiudo la connessione con il db
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


            Exit Sub
        End If


        Exit Sub
erroregenerico:
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        'gestione permessi
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' This method has no error handler, so a database error goes to the caller.
    ''' </summary>
    Private Sub filtroanno()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlcommand As OleDbCommand
        Dim sqlreader As OleDbDataReader
		Dim strsql As Object = "SELECT count(*) FROM (SELECT distinct(Anno) FROM RicevuteFiscali)"

		sqlcommand = New OleDbCommand(strsql, objConnection)

		sqlreader = sqlcommand.ExecuteReader
		sqlreader.Read()

        Dim quantianni As Integer

        quantianni = sqlreader(0)

        sqlreader.Close()

        ' The year count is read first, because the loop below reads exactly that many rows.
        If quantianni <> 0 Then
            strsql = "SELECT distinct(Anno) FROM RicevuteFiscali ORDER BY ANNO DESC"
            Dim command2 As OleDbCommand = New OleDbCommand(strsql, objConnection)
            Dim reader2 As OleDbDataReader = command2.ExecuteReader
            Dim i As Integer

            ' Items are appended, so calling this again lists every year twice.
            For i = 0 To quantianni - 1
                reader2.Read()
                ComboBox10.Items.Add(reader2(0).ToString())
            Next
            reader2.Close()
            ' Years are sorted descending, so this selects the latest year. It raises ComboBox10's
            ' SelectedIndexChanged while the connection is still open. With no years, nothing is
            ' selected.
            ComboBox10.SelectedIndex = 0
        End If


        'chiudo la connessione con il db
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
