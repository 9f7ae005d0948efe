Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Web
Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form


#Region " Codice generato da Progettazione Windows Form "

#End Region
    ''' <summary>
    ''' Shows the message for the return code in TextBox32 in TextBox33. Matching is on the exact
    ''' string, so "2" does not match "002". A code not listed here leaves the previous message in
    ''' TextBox33 unchanged.
    ''' </summary>
    Private Sub EsplicitaErrore()
        Dim Errore As String
        Errore = TextBox32.Text
        ' An empty code clears the message, so a new submission does not show a stale error.
        If Errore = "" Then
            TextBox33.Text = ""
        ElseIf Errore = "002" Then
            TextBox33.Text = "PINCODE NON DECIFRABILE"
        ElseIf Errore = "003" Then
            TextBox33.Text = "UTENTE NON VALIDO O NON PRESENTE"
        ElseIf Errore = "004" Then
            TextBox33.Text = "CODICE FISCALE DEL MEDICO NON CORRISPONDENTE A QUELLO UTILIZZATO IN FASE DI AUTENTICAZIONE"
        ElseIf Errore = "005" Then
            TextBox33.Text = "PINCODE DEL MEDICO ERRATO O NON PIU' ATTIVO"
        ElseIf Errore = "006" Then
            TextBox33.Text = "MEDICO NON ATTIVO O CF ERRATO"
        ElseIf Errore = "010" Then
            TextBox33.Text = "IL CF PROPRIETARIO È DIVERSO DA QUELLO UTILIZZATO IN FASE DI AUTENTICAZIONE"
        ElseIf Errore = "101" Then
            TextBox33.Text = "IL CAMPO NOMEFILEALLEGATO DEVE ESSERE COMPRESO TRA 6 E 60 CARATTERI E TERMINARE IN .ZIP: IL FILE NON E’ STATO ACCOLTO"
        ElseIf Errore = "102" Then
            TextBox33.Text = "L'ALLEGATO NON È UN FILE DI TIPO ZIP VALIDO: IL FILE NON È STATO ACCOLTO"
        ElseIf Errore = "103" Then
            TextBox33.Text = "L'ALLEGATO È VUOTO: IL FILE NON È STATO ACCOLTO"
        ElseIf Errore = "104" Then
            TextBox33.Text = "PINCODE ERRATO"
        ElseIf Errore = "105" Then
            TextBox33.Text = "INVIO PER CONTO IN ASSENZA DI DELEGA ATTIVA"
        ElseIf Errore = "106" Then
            TextBox33.Text = "INVIO IN PROPRIO IN PRESENZA DI DELEGA ATTIVA"
        ElseIf Errore = "107" Then
            TextBox33.Text = "UTENTE NON RICONOSCIUTO"
        ElseIf Errore = "108" Then
            TextBox33.Text = "LA DIMENSIONE DEL FILE ALLEGATO SUPERA LA SOGLIA CONSENTITA"
        ElseIf Errore = "109" Then
            TextBox33.Text = "DATI PROPRIETARIO FORMALMENTE ERRATI"
        ElseIf Errore = "110" Then
            TextBox33.Text = "IL CF PROPRIETARIO È DIVERSO DAL CF DELLA USER"
        ElseIf Errore = "111" Then
            TextBox33.Text = "UTENTE AUTENTICATO ENTRATE NON ATTIVO"
        ElseIf Errore = "112" Then
            TextBox33.Text = "INTERMEDIARIO ENTRATE NON AUTORIZZATO"
        ElseIf Errore = "113" Then
            TextBox33.Text = "PINCODE INCARICANTE ENTRATE NON VALIDO"
        ElseIf Errore = "114" Then
            TextBox33.Text = "INCARICANTE ENTRATE NON ASSOCIATO"
        ElseIf Errore = "200" Then
            TextBox33.Text = "ERRORE NELL 'APPLICAZIONE: CONTATTARE L'ASSISTENZA"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView2 from the line items of the document whose type is in TextBox2 and
    ''' whose number is in TextBox6. Any type other than the three cases leaves the grid empty.
    ''' objConnection must already be assigned, and every branch closes it before returning.
    ''' </summary>
    Private Sub RiempiListaDettaglioDocumento()

        DataGridView2.Rows.Clear()

        Select Case TextBox2.Text
            Case "Scontrino"

                ' Open only when closed, so a connection left open by another caller is reused
                ' rather than opened twice.
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim CommandString As String
                Dim objCommand As OleDb.OleDbCommand
                ' The count comes first because the loop below calls Read exactly t times instead
                ' of looping until Read returns False.
                CommandString = "SELECT Count(*) FROM StoricoListaVendite WHERE IDLista=?"
                objCommand = New OleDb.OleDbCommand(CommandString, objConnection)
                ' Val reads the leading number of the text, so "12abc" gives 12 and text with no
                ' leading digits gives 0. The query then looks up list 0.
                objCommand.Parameters.AddWithValue("@IDLista", Val(TextBox6.Text))
                Dim reader As OleDb.OleDbDataReader = objCommand.ExecuteReader
                reader.Read()
                Dim t As Integer
                t = reader.Item(0)
                reader.Close()
                If t > 0 Then
                    ' Uses the same IDLista value as the count query, so the two queries describe
                    ' the same set of rows.
                    CommandString = "SELECT * FROM StoricoListaVendite WHERE IDLista=?"
                    objCommand = New OleDb.OleDbCommand(CommandString, objConnection)
                    objCommand.Parameters.AddWithValue("@IDLista", Val(TextBox6.Text))
                    Dim reader1 As OleDb.OleDbDataReader = objCommand.ExecuteReader
                    Dim i As Integer
                    ' The counter only limits the number of Read calls. The row written is always
                    ' the last one in the grid.
                    For i = 0 To t - 1
                        reader1.Read()
                        Dim j As Integer
                        DataGridView2.Rows.Add(1)
                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = reader1.Item(0)
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = reader1.Item(3)
                        ' Pads the description with spaces to 33 characters. A 20-character text
                        ' gets 13 spaces. Text of 33 characters or more is left as it is.
                        For j = DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.Length To 32
                            DataGridView2.Item(1, DataGridView2.RowCount - 1).Value &= " "
                        Next
                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = reader1.Item(4)
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(reader1.Item(5))
                        ' For sales receipts the code and the product ID are read straight from
                        ' the row. The invoice and fiscal receipt branches derive them instead.
                        DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = reader1.Item(14)
                        DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = reader1.Item(2)
                    Next
                    reader.Close()
                End If

                ' Closed here so the next call finds the connection closed and opens it again.
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

            Case "Fattura"

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim CommandString As String
                Dim objCommand As OleDb.OleDbCommand
                CommandString = "SELECT Count(*) FROM ContenutoFattura WHERE Fattura=?"
                objCommand = New OleDb.OleDbCommand(CommandString, objConnection)
                objCommand.Parameters.AddWithValue("@Fattura", Val(TextBox6.Text))
                Dim reader As OleDb.OleDbDataReader = objCommand.ExecuteReader
                reader.Read()
                Dim t As Integer
                t = reader.Item(0)
                reader.Close()
                If t > 0 Then
                    ' Filtered on the same Fattura value as the count above.
                    CommandString = "SELECT * FROM ContenutoFattura WHERE Fattura=?"
                    objCommand = New OleDb.OleDbCommand(CommandString, objConnection)
                    objCommand.Parameters.AddWithValue("@Fattura", Val(TextBox6.Text))
                    Dim reader1 As OleDb.OleDbDataReader = objCommand.ExecuteReader
                    Dim i As Integer
                    For i = 0 To t - 1
                        reader1.Read()
                        Dim j As Integer
                        DataGridView2.Rows.Add(1)
                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = reader1.Item(0)
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = reader1.Item(2)

                        For j = DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.Length To 32
                            DataGridView2.Item(1, DataGridView2.RowCount - 1).Value &= " "
                        Next
                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = reader1.Item(4)
                        ' Item 6 is applied as a fraction of item 9, and the result is rounded to
                        ' 2 decimals. For example, 9.99 with 0.22 gives 12.1878, shown as 12.19.
                        ' Math.Round by default sends an exact midpoint to the even digit, so
                        ' 0.125 becomes 0.12.
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(Math.Round(reader1.Item(9) + (reader1.Item(9) * reader1.Item(6)), 2))

                        ' Column 4 is set from a marker such as " (AA)" in the description. The
                        ' leading space and the brackets are part of the match. Every test runs,
                        ' so if several markers appear, the last one in this list wins. If none
                        ' appears, column 4 stays empty.
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AA)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AA"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (TK)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "TK"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FC)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FC"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FV)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FV"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SV)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SV"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SP)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SP"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AD)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AD"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AS)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AS"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SR)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SR"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (CT)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "CT"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (PI)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "PI"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (IC)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "IC"
                        End If

                        ' A line with no code in item 8 gets product ID "0". Otherwise the ID is
                        ' looked up in Merce by CODINT.
                        If reader1.Item(8) <> "" Then
                            ' Single quotes in the code are doubled so the value stays inside the
                            ' SQL string literal.
                            CommandString = "SELECT ID FROM Merce WHERE CODINT='" & reader1.Item(8).ToString.Replace("'", "''") & "'"
                            objCommand = New OleDb.OleDbCommand(CommandString, objConnection)
                            Dim reader2 As OleDb.OleDbDataReader = objCommand.ExecuteReader
                            reader2.Read()

                            ' The first Merce row with this CODINT supplies the ID. Nothing here
                            ' catches a lookup that returns no row.
                            DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = reader2.Item(0)
                            reader2.Close()
                        Else
                            ' A string "0", not a number, matching the value written by the fiscal
                            ' receipt branch.
                            DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = "0"
                        End If

                    Next
                    reader.Close()
                End If

                ' Same open/close pairing as the other branches.
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

            Case "Ricevuta Fiscale"

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim CommandString As String
                Dim objCommand As OleDb.OleDbCommand
                CommandString = "SELECT Count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=?"
                objCommand = New OleDb.OleDbCommand(CommandString, objConnection)
                objCommand.Parameters.AddWithValue("@Fattura", Val(TextBox6.Text))
                Dim reader As OleDb.OleDbDataReader = objCommand.ExecuteReader
                reader.Read()
                Dim t As Integer
                t = reader.Item(0)
                reader.Close()
                If t > 0 Then
                    ' ContenutoRicevutaFiscale is filtered on its Fattura column, just as the
                    ' invoice branch is.
                    CommandString = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=?"
                    objCommand = New OleDb.OleDbCommand(CommandString, objConnection)
                    objCommand.Parameters.AddWithValue("@Fattura", Val(TextBox6.Text))
                    Dim reader1 As OleDb.OleDbDataReader = objCommand.ExecuteReader
                    Dim i As Integer
                    For i = 0 To t - 1
                        reader1.Read()
                        Dim j As Integer
                        DataGridView2.Rows.Add(1)
                        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = reader1.Item(0)
                        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = reader1.Item(2)

                        For j = DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.Length To 32
                            DataGridView2.Item(1, DataGridView2.RowCount - 1).Value &= " "
                        Next
                        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = reader1.Item(4)
                        ' Same price rule as for invoices: item 9 plus item 9 times item 6,
                        ' rounded to 2 decimals.
                        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = Principale.ControlloDecimali(Math.Round(reader1.Item(9) + (reader1.Item(9) * reader1.Item(6)), 2))

                        ' Same marker rules as for invoices. The last matching marker in the list
                        ' sets column 4.
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AA)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AA"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (TK)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "TK"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FC)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FC"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (FV)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "FV"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SV)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SV"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SP)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SP"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AD)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AD"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (AS)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "AS"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (SR)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "SR"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (CT)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "CT"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (PI)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "PI"
                        End If
                        If DataGridView2.Item(1, DataGridView2.RowCount - 1).Value.ToString.Contains(" (IC)") = True Then
                            DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = "IC"
                        End If

                        If reader1.Item(8) <> "" Then
                            ' Here any failure of the Merce lookup, including no matching row,
                            ' writes "0", the same as a line without a code.
                            Try
                                CommandString = "SELECT ID FROM Merce WHERE CODINT='" & reader1.Item(8).ToString.Replace("'", "''") & "'"
                                objCommand = New OleDb.OleDbCommand(CommandString, objConnection)
                                Dim reader2 As OleDb.OleDbDataReader = objCommand.ExecuteReader
                                reader2.Read()

                                DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = reader2.Item(0)
                                reader2.Close()
                            Catch ex As Exception
                                DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = "0"
                            End Try

                        Else
                            DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = "0"
                        End If

                    Next
                    reader.Close()
                End If

                ' Closing at the end means each call opens and closes its own connection, and none
                ' stays open between refreshes.
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

        End Select

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RiempiLista()
    End Sub

End Class
