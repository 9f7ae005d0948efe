Imports System.Data.OleDb
Imports System.IO
Imports System.Math

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pads the amount cells 4, 5, 7 and 8 of the current row, the rate grid and the exempt grid to
    ''' two decimals after a comma. One decimal gets "0" and a trailing comma gets "00", so "12,5"
    ''' becomes "12,50" and "12," becomes "12,00".
    ''' </summary>
    Private Sub sistemadecimaliMOD()

        Dim decimali

        Dim dato As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim stringa_dato() As String = Split(dato, ",")
        Dim multipunto As Integer

        multipunto = UBound(stringa_dato)

        If multipunto = 1 Then
            If dato.LastIndexOf(",") = dato.Length - 2 Then
                decimali = "0"
            ElseIf dato.LastIndexOf(",") = dato.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            ' Reached when the text does not hold exactly one comma, so "12" becomes "12,00".
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = dato & decimali

        Dim dato1 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        decimali = ""
        Dim stringa_dato1() As String = Split(dato1, ",")
        multipunto = UBound(stringa_dato1)

        If multipunto = 1 Then
            If dato1.LastIndexOf(",") = dato1.Length - 2 Then
                decimali = "0"
            ElseIf dato1.LastIndexOf(",") = dato1.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = dato1 & decimali


        Dim dato2 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        decimali = ""
        Dim stringa_dato2() As String = Split(dato2, ",")
        multipunto = UBound(stringa_dato2)
        If multipunto = 1 Then
            If dato2.LastIndexOf(",") = dato2.Length - 2 Then
                decimali = "0"
            ElseIf dato2.LastIndexOf(",") = dato2.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = dato2 & decimali


        Dim dato3 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        decimali = ""
        Dim stringa_dato3() As String = Split(dato3, ",")
        multipunto = UBound(stringa_dato3)
        If multipunto = 1 Then
            If dato3.LastIndexOf(",") = dato3.Length - 2 Then
                decimali = "0"
            ElseIf dato3.LastIndexOf(",") = dato3.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = dato3 & decimali

        'Sistema decimali Grigla Aliquote

        Dim dato4 As String = ""
        Dim decimali1
        Dim stringa_dato4() As String

        ' Four rate rows, one per FIVA rate. Column 1 is left as is, and the grid must have at
        ' least four rows.
        For r As Integer = 0 To 3
            For c As Integer = 0 To 3
                If c <> 1 Then
                    dato4 = DataGridView2.Rows(r).Cells(c).Value
                    decimali1 = ""
                    stringa_dato4 = Split(dato4, ",")
                    multipunto = UBound(stringa_dato4)
                    If multipunto = 1 Then
                        If dato4.LastIndexOf(",") = dato4.Length - 2 Then
                            decimali1 = "0"
                        ElseIf dato4.LastIndexOf(",") = dato4.Length - 1 Then
                            decimali1 = "00"
                        Else
                            decimali1 = ""
                        End If
                    Else
                        decimali1 = ",00"
                    End If
                    DataGridView2.Rows(r).Cells(c).Value = dato4 & decimali1
                End If
            Next
        Next

        'Griglia Esenzione iva

        dato4 = ""
        ' The exempt grid has one row with two amount columns.
        For c As Integer = 0 To 1
            dato4 = DataGridView3.Rows(0).Cells(c).Value
            decimali1 = ""
            stringa_dato4 = Split(dato4, ",")
            multipunto = UBound(stringa_dato4)
            If multipunto = 1 Then
                If dato4.LastIndexOf(",") = dato4.Length - 2 Then
                    decimali1 = "0"
                ElseIf dato4.LastIndexOf(",") = dato4.Length - 1 Then
                    decimali1 = "00"
                Else
                    decimali1 = ""
                End If
            Else
                decimali1 = ",00"
            End If
            DataGridView3.Rows(0).Cells(c).Value = dato4 & decimali1
        Next

    End Sub
    Private Sub modificariga()
        ' Any runtime error skips every remaining step and goes to contr, so totals already
        ' reduced above stay reduced.
        On Error GoTo contr

        Dim Decimali
        Dim OldAli As Integer
        Dim Alisol As String
        Dim riga As Integer
        Dim RigaModificata1 As Double

        Dim Totale
        Dim antiva As Integer
        Dim antiva1 As Double
        Dim antiva2 As Double
        Dim antiva3 As Double
        Dim antiva4 As Double
        Dim antiva5 As Double
        '------------

        Alisol = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        Riga = 0
        ' Picks the rate grid row whose rate equals the row's current rate in cell 6. When none of
        ' the four rates match, riga stays 0, so row 0 is the one reduced.
        If Alisol = CStr(FIVA1) Then
            Riga = 0
            OldAli = FIVA1
        Else
            If Alisol = CStr(FIVA2) Then
                Riga = 1
                OldAli = FIVA2
            Else
                If Alisol = CStr(FIVA3) Then
                    Riga = 2
                    OldAli = FIVA3
                Else
                    If Alisol = CStr(FIVA4) Then
                        Riga = 3
                        OldAli = FIVA4
                    End If
                End If
            End If
        End If

        ' Periodi senza iva nonostante l'alliquota

        DataGridView2.Rows(riga).Cells(0).Value = Math.Round(DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        ' This line, the one above and the next take the row's old amount, discount and total out
        ' of its rate totals before the row is overwritten. Run after the cell writes below, they
        ' would subtract the new values instead.
        DataGridView2.Rows(riga).Cells(2).Value = Math.Round(DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(riga).Cells(3).Value = Math.Round(DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        ' Esenzione iva

        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        ' The exempt totals lose the old discount and total whatever the row's rate was.
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloArtIVA()


        '-------------------
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            'Se  il dato1 ha la virgola 
            Decimali = ""
        Else
            'Se  il dato1 non ha la virgola 
            Decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Dim Numero As Double
        'Prezzo riga senza iva inglobate
        Double.TryParse(TextBox12.Text, Numero)
        ' Cell 4 keeps the price at two decimals and cell 9 at three for the VAT formulas below. A
        ' failed TryParse leaves Numero at 0. Decimali is ",00" only when TextBox12 has no single
        ' comma, so "12" becomes "12,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(Numero, 2, MidpointRounding.AwayFromZero).ToString & Decimali
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(Numero, 3, MidpointRounding.AwayFromZero).ToString & Decimali

        '--------------------

        If ComboBox3.Text = "0" Then
            ' A zero rate stores 0 and disables the VAT article choice in ComboBox6.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            'Se Il Dato ha la virgola 
            Decimali = ""
        Else
            'Se Il Dato non ha la virgola 
            Decimali = ",00"
        End If
        ' Multiplying by 1 forces a numeric conversion, so discount text that is not a number
        ' raises an error and jumps to contr.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & Decimali
        ' Line amount is the quantity in cell 1 times the unit price in cell 4, so 2 * 12,00 = 24.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        RigaModificata1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Int truncates, so a discount below 1 such as 0,50 takes the Else branch.
        If Int(TextBox14.Text) <> 0 Then
            '------------------------------------------------------------
            'Sconto del cliente
            antiva3 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            antiva4 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            antiva5 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            antiva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            antiva1 = Math.Round(antiva3 * antiva5 - antiva4, 2, MidpointRounding.AwayFromZero)
            antiva2 = Math.Round(antiva1 * antiva / 100, 2, MidpointRounding.AwayFromZero)
            ' VAT is added on the unit price less the per-unit share of the discount, then the
            ' whole discount is taken off once. Example: price 10, quantity 2, discount 4, rate 22
            ' gives (10 + (10 - 2) * 0,22) * 2 - 4 = 19,52. The quantity divides the discount, so
            ' it must not be zero.
            Totale = Math.Round((antiva3 + ((antiva3 - antiva4 / antiva5) * antiva / 100)) * antiva5 - antiva4, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Totale
            '-------------------------------------------------------------------
        Else
            '-------------------------------------------------------------------
            'Sconto Articolo

            Dim dato As Double
            Double.TryParse(TextBox12.Text, Numero)
            dato = Math.Round(Numero, 3, MidpointRounding.AwayFromZero)
            ' The padded text is converted back to Double. With a comma decimal culture this keeps
            ' the price rounded to three decimals.
            Numero = dato.ToString & Decimali

            ' Here the discount comes off each unit before multiplying by the quantity. Example:
            ' price 10, rate 22, discount 0,50, quantity 2 gives (10 + 2,2 - 0,5) * 2 = 23,40.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((Numero + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If

' Reached on success as well. Err.Number is then 0, and nothing is shown or logged.
contr:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged

        ' Opens only if closed and closes again at the end, so the connection is held just for
        ' this lookup.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQLCmd As OleDbCommand
        Dim SQLReader As OleDbDataReader

        Dim dato As String = ComboBox6.Text
        ' OLE DB placeholders are positional, so the parameter name is ignored and only the order
        ' matters.
        Dim cerca = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        SQLCmd = New OleDbCommand(cerca, objConnection)
        SQLCmd.Parameters.AddWithValue("@ARTIVA", dato)
        SQLReader = SQLCmd.ExecuteReader()
        SQLReader.Read()
        TextBox13.Text = SQLReader(0).ToString()

        SQLReader.Close()


        'CHIUDI CONNESSIONE DATABASE
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

    ''' <summary>
    ''' Only gives a hint when the grid is empty. Clicks on existing rows do nothing here.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If

    End Sub
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Messaggio As String = ""
        Messaggio = "Il Campo può assumere i seguenti valori:" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "FC = Farmaco, anche omeopatico" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "FV = Farmaco per uso veterinario" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "SP = Prestazioni Sanitarie" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "AD = Acquisto o affitto di dispositivo medico CE" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbCrLf & vbCrLf
        Messaggio = Messaggio & "CT = Cure Termali" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "PI = Protesica e integrativa" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbCrLf & vbCrLf
        Messaggio = Messaggio & "AA = Altre spese" & vbCrLf & vbCrLf

        MsgBox(Messaggio, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub
    ''' <summary>
    ''' Strips any of the twelve " (XX) " tags before appending the chosen one, so a description
    ''' carries at most one code. The two-space entry only strips, and empty text changes nothing.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ComboBox10.Text <> "" Then
            TextBox11.Text = TextBox11.Text.Replace(" (AA) ", "").Replace(" (SV) ", "").Replace(" (SR) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (TK) ", "").Replace(" (SP) ", "").Replace(" (CT) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FC) ", "").Replace(" (AD) ", "").Replace(" (PI) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FV) ", "").Replace(" (AS) ", "").Replace(" (IC) ", "")
            If ComboBox10.Text <> "  " Then
                TextBox11.Text = TextBox11.Text + " (" + ComboBox10.Text + ") "
            End If
        End If

    End Sub

    Private Sub ModRicevutaFiscale_Shown(sender As Object, e As EventArgs)
        RiempiTipoDiSpesa()
    End Sub

    ''' <summary>
    ''' These codes must match the tags stripped in Button14_Click. The two-space entry means no
    ''' code. Clearing first avoids duplicates when the form is shown again.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()

        ComboBox10.Items.Clear()

        ComboBox10.Items.Add("  ")
        ComboBox10.Items.Add("AA")
        ComboBox10.Items.Add("TK")
        ComboBox10.Items.Add("FC")
        ComboBox10.Items.Add("FV")
        ComboBox10.Items.Add("SV")
        ComboBox10.Items.Add("SP")
        ComboBox10.Items.Add("AD")
        ComboBox10.Items.Add("AS")
        ComboBox10.Items.Add("SR")
        ComboBox10.Items.Add("CT")
        ComboBox10.Items.Add("PI")
        ComboBox10.Items.Add("IC")


    End Sub
End Class
