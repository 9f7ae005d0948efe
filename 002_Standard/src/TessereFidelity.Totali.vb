' Handles the screen for loyalty card points: it explains how GOLD, SILVER, IVORY and STAR points
' are earned, keeps two card pickers in step and zeroes point columns in the TessereFidelity
' table. The rate-based info buttons rebuild the text in TextBox13 from the rate boxes on the
' Principale form, so those boxes must hold numbers when a button is pressed. Choosing a card in
' ComboBox4 or ComboBox5 copies its code into TextBox1 and calls caricadatifidelity. Every reset
' button passes its choice to Resetta, which uses TextBox1 for single-card resets, runs one UPDATE
' on objConnection and then either reloads the card or hides its panel.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class TessereFidelity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the code of the current card; Resetta uses it for the CODICE parameter of single-card
    ''' updates and for its follow-up row count.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Panel holding the card's data; Resetta hides it when TextBox1's code no longer matches
    ''' exactly one row.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shared output box; each info and total button replaces its whole text, so only the last
    ''' message pressed is shown.
    ''' </summary>
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextBox14, TextBox15 and TextBox16 receive the GOLD, SILVER and IVORY totals that totali
    ''' computes.
    ''' </summary>
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Sums one tier across products, services and bonus. The MouseClick handlers below show the
    ''' grid: TextBox2, 5 and 8 are the GOLD boxes, TextBox3, 6 and 10 the SILVER boxes, and
    ''' TextBox4, 7 and 11 the IVORY boxes. Int converts each text to a number and rounds it down,
    ''' so every box must hold numeric text. For example, "10", "5" and "2" put 17 in TextBox14.
    ''' </summary>
    Private Sub totali()
        TextBox14.Text = Int(TextBox2.Text) + Int(TextBox5.Text) + Int(TextBox8.Text)
        TextBox15.Text = Int(TextBox3.Text) + Int(TextBox6.Text) + Int(TextBox10.Text)
        TextBox16.Text = Int(TextBox4.Text) + Int(TextBox7.Text) + Int(TextBox11.Text)

    End Sub
    ''' <summary>
    ''' Describes GOLD points for products. Each threshold is the GOLD rate times 10, 100 or 1000,
    ''' parsed with CDbl, so a rate of 5 gives 50€, 500€ and 5000€.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox13.Text = "Si riceve 1pt GOLD per ogni " & Principale.TextBoxGOLD.Text & "€ di spesa per acquisto prodotti." & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "10 pt = " & CDbl(Principale.TextBoxGOLD.Text) * 10 & "€ di prodotti acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf

        TextBox13.Text = TextBox13.Text & "100 pt = " & CDbl(Principale.TextBoxGOLD.Text) * 100 & "€ di prodotti acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf

        TextBox13.Text = TextBox13.Text & "1000 pt = " & CDbl(Principale.TextBoxGOLD.Text) * 1000 & "€ di prodotti acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf

    End Sub

    ''' <summary>
    ''' SILVER points are counted per product rather than per euro, so the same multiples are shown
    ''' as numbers of products: a rate of 2 gives 20, 200 and 2000 products.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox13.Text = "Si riceve 1pt SILVER per ogni " & Principale.TextBoxSILVER.Text & " prodotto acquistato." & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "10 pt = " & CDbl(Principale.TextBoxSILVER.Text) * 10 & " prodotti acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CDbl(Principale.TextBoxSILVER.Text) * 100 & " prodotti acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CDbl(Principale.TextBoxSILVER.Text) * 1000 & " prodotti acquistati, di qualunque importo." & vbCrLf

    End Sub

    ''' <summary>
    ''' IVORY points for products, in euros like GOLD, but the text places no minimum on the
    ''' purchase amount.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TextBox13.Text = "Si riceve 1pt IVORY per ogni " & Principale.TextBoxIVORY.Text & "€ di spesa per acquisto prodotti." & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "10 pt = " & CDbl(Principale.TextBoxIVORY.Text) * 10 & "€ di prodotti acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CDbl(Principale.TextBoxIVORY.Text) * 100 & "€ di prodotti acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CDbl(Principale.TextBoxIVORY.Text) * 1000 & "€ di prodotti acquistati, di qualunque importo." & vbCrLf

    End Sub

    ''' <summary>
    ''' Builds each threshold by appending "0", "00" or "000" to the rate text instead of
    ''' multiplying it. A rate of "5" reads as 50€, 500€ and 5000€, the same figures Button2
    ''' computes with CDbl.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        TextBox13.Text = "Si riceve 1pt GOLD per ogni " & Principale.TextBoxGOLD.Text & "€ di spesa per acquisto servizi." & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "10 pt = " & Principale.TextBoxGOLD.Text & "0€ di servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf

        TextBox13.Text = TextBox13.Text & "100 pt = " & Principale.TextBoxGOLD.Text & "00€ di servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf

        TextBox13.Text = TextBox13.Text & "1000 pt = " & Principale.TextBoxGOLD.Text & "000€ di servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf

    End Sub

    ''' <summary>
    ''' SILVER points for services, counted per service and scaled by 10, 100 and 1000 in the same
    ''' way as Button3.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox13.Text = "Si riceve 1pt SILVER per ogni " & Principale.TextBoxSILVER.Text & " servizio acquistato." & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "10 pt = " & CDbl(Principale.TextBoxSILVER.Text) * 10 & " servizi acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CDbl(Principale.TextBoxSILVER.Text) * 100 & " servizi acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CDbl(Principale.TextBoxSILVER.Text) * 1000 & " servizi acquistati, di qualunque importo." & vbCrLf

    End Sub

    ''' <summary>
    ''' IVORY points for services, in euros and multiplied by CDbl like the product version.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        TextBox13.Text = "Si riceve 1pt IVORY per ogni " & Principale.TextBoxIVORY.Text & "€ di spesa per acquisto servizi." & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "10 pt = " & CDbl(Principale.TextBoxIVORY.Text) * 10 & "€ di servizi acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CDbl(Principale.TextBoxIVORY.Text) * 100 & "€ di servizi acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CDbl(Principale.TextBoxIVORY.Text) * 1000 & "€ di servizi acquistati, di qualunque importo." & vbCrLf

    End Sub

    ''' <summary>
    ''' GOLD bonus points follow no rate, so this text reads nothing from Principale. Button9 and
    ''' Button10 give the same text for SILVER and IVORY.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        TextBox13.Text = "I punti Bonus GOLD vengono assegnati in base a promozioni particolari" & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "Questi punti vengono caricati manualmente sulla Fidelity Card." & vbCrLf

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        TextBox13.Text = "I punti Bonus SILVER vengono assegnati in base a promozioni particolari" & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "Questi punti vengono caricati manualmente sulla Fidelity Card." & vbCrLf

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        TextBox13.Text = "I punti Bonus IVORY vengono assegnati in base a promozioni particolari" & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "Questi punti vengono caricati manualmente sulla Fidelity Card." & vbCrLf

    End Sub

    ''' <summary>
    ''' STAR points cover products and services together and use steps of 1, 10 and 20 points
    ''' instead of 10, 100 and 1000. A rate of 3 gives 3€, 30€ and 60€.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        TextBox13.Text = "Si riceve 1pt STAR per ogni " & Principale.TextBoxSTAR.Text & "€ di spesa per acquisto prodoti o servizi." & vbCrLf & vbCrLf

        TextBox13.Text = TextBox13.Text & "1 pt = " & CDbl(Principale.TextBoxSTAR.Text) * 1 & "€ di prodoti o servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxSTAR.Text & "€." & vbCrLf

        TextBox13.Text = TextBox13.Text & "10 pt = " & CDbl(Principale.TextBoxSTAR.Text) * 10 & "€ di prodoti o servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxSTAR.Text & "€." & vbCrLf

        TextBox13.Text = TextBox13.Text & "20 pt = " & CDbl(Principale.TextBoxSTAR.Text) * 20 & "€ di prodoti o servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxSTAR.Text & "€." & vbCrLf

    End Sub

    ''' <summary>
    ''' These three total buttons only write a heading; the total figures themselves are in
    ''' TextBox14 to TextBox16.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        TextBox13.Text = "Totale dei punti GOLD per Prodotti, Servizi e Bonus" & vbCrLf & vbCrLf

    End Sub
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        TextBox13.Text = "Totale dei punti SILVER per Prodotti, Servizi e Bonus" & vbCrLf & vbCrLf

    End Sub
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        TextBox13.Text = "Totale dei punti IVORY per Prodotti, Servizi e Bonus" & vbCrLf & vbCrLf

    End Sub
    ''' <summary>
    ''' Clicking a point box sets both combo boxes to that box's category and tier. The pairs are:
    ''' TextBox2, 3 and 4 are PRODOTTI; 5, 6 and 7 are SERVIZI; 8, 10 and 11 are BONUS; TextBox12 is
    ''' SPECIAL/STAR. The SelectedItem text must match an item in each list exactly, or nothing is
    ''' selected.
    ''' </summary>
    Private Sub TextBox2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseClick
        ComboBox1.SelectedItem = "PRODOTTI"
        ComboBox2.SelectedItem = "GOLD"

    End Sub

    Private Sub TextBox3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox3.MouseClick
        ComboBox1.SelectedItem = "PRODOTTI"
        ComboBox2.SelectedItem = "SILVER"

    End Sub

    Private Sub TextBox4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox4.MouseClick
        ComboBox1.SelectedItem = "PRODOTTI"
        ComboBox2.SelectedItem = "IVORY"

    End Sub

    Private Sub TextBox5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox5.MouseClick
        ComboBox1.SelectedItem = "SERVIZI"
        ComboBox2.SelectedItem = "GOLD"

    End Sub

    Private Sub TextBox6_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox6.MouseClick
        ComboBox1.SelectedItem = "SERVIZI"
        ComboBox2.SelectedItem = "SILVER"

    End Sub

    Private Sub TextBox7_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox7.MouseClick
        ComboBox1.SelectedItem = "SERVIZI"
        ComboBox2.SelectedItem = "IVORY"

    End Sub

    Private Sub TextBox8_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox8.MouseClick
        ComboBox1.SelectedItem = "BONUS"
        ComboBox2.SelectedItem = "GOLD"

    End Sub

    Private Sub TextBox10_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox10.MouseClick
        ComboBox1.SelectedItem = "BONUS"
        ComboBox2.SelectedItem = "SILVER"

    End Sub

    Private Sub TextBox11_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox11.MouseClick
        ComboBox1.SelectedItem = "BONUS"
        ComboBox2.SelectedItem = "IVORY"

    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ComboBox1.SelectedItem = "SPECIAL"
        ComboBox2.SelectedItem = "STAR"

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' ComboBox4 lists card codes and ComboBox5 is a parallel list aligned by index. The code goes
    ''' into TextBox1, and the item at the same index in ComboBox5 is shown before the card data is
    ''' loaded. An empty text skips everything, so clearing the box loads nothing.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Not ComboBox4.Text = "" Then
            TextBox1.Text = ComboBox4.Text
            ComboBox5.Text = ComboBox5.Items(ComboBox4.SelectedIndex)
            caricadatifidelity()
        End If
    End Sub

    ''' <summary>
    ''' Moves the code list to the same index. This raises ComboBox4's handler only when the index
    ''' actually changes, so caricadatifidelity can run twice for one pick. The exchange between the
    ''' two handlers ends once both indexes match, because setting an unchanged index raises no
    ''' event.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If Not ComboBox5.Text = "" Then
            ComboBox4.SelectedIndex = ComboBox5.SelectedIndex
            TextBox1.Text = ComboBox4.Text
            caricadatifidelity()
        End If
    End Sub

    ''' <summary>
    ''' Two separate Yes/No confirmations are needed before all ten point columns are zeroed on
    ''' every card; answering No to either one exits before any database work.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If MsgBox("ATTENZIONE!!!" & vbCr & "Resettando TUTTE le tessere Fidelity tutti i punti memorizzati andranno perduti." & vbCr & "Continuare ugualmente???", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        Else
            Exit Sub
        End If
        If MsgBox("Operazione Importante" & vbCr & "Questa operazione richiede una seconda conferma." & vbCr & "Vuoi veramente cancellare tutti i punti di tutti i clienti???", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        Else
            Exit Sub
        End If

        Resetta("TUTTI", "TUTTI", "TUTTI")

    End Sub

    ''' <summary>
    ''' One confirmation, then all ten point columns of the card whose code is in TextBox1 are
    ''' zeroed.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If MsgBox("ATTENZIONE!!!" & vbCr & "Resettando la tessera Fidelity selezionata, tutti i punti memorizzati in questa tessera andranno perduti." & vbCr & "Continuare ugualmente?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        Else
            Exit Sub
        End If

        Resetta("TUTTI", "TUTTI", "Tessera")

    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Resetta("Prodotti", "Gold", "Tessera")

    End Sub
    ''' <summary>
    ''' Builds and runs one UPDATE that zeroes point columns. Tipologia and Qualita choose the
    ''' columns: Prodotti Gold, Silver and Ivory map to PuntiA1, A2 and A3; Servizi to A4 to A6;
    ''' Bonus to A7 to A9; Star to A10; TUTTI to all ten. Riferimento "Tessera" limits the update to
    ''' TextBox1's card and "TUTTI" applies it to every row. The matching is case-sensitive, so
    ''' callers pass "Gold" and never "GOLD". For example, ("Servizi","Silver","Tessera") produces
    ''' "UPDATE TessereFidelity SET  PuntiA5=0  WHERE CODICE=?".
    ''' </summary>
    Private Sub Resetta(ByVal Tipologia As String, ByVal Qualita As String, ByVal Riferimento As String)
        Dim SQL As String = "UPDATE TessereFidelity SET "
        Dim cmd As OleDbCommand
        Dim cmdG As OleDbCommand
        Dim drG As OleDbDataReader
        Dim Risultatoq As Integer
        Dim da As OleDbDataAdapter

        ' Opens the shared connection only if it is closed; it is closed again at the end, so the
        ' connection is open only during this call.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Select Case Tipologia
            Case "Prodotti"
                Select Case Qualita
                    Case "Gold"
                        SQL = SQL & " PuntiA1=0 "
                    Case "Silver"
                        SQL = SQL & " PuntiA2=0 "
                    Case "Ivory"
                        SQL = SQL & " PuntiA3=0 "
                End Select
            Case "Servizi"
                Select Case Qualita
                    Case "Gold"
                        SQL = SQL & " PuntiA4=0 "
                    Case "Silver"
                        SQL = SQL & " PuntiA5=0 "
                    Case "Ivory"
                        SQL = SQL & " PuntiA6=0 "
                End Select
            Case "Bonus"
                Select Case Qualita
                    Case "Gold"
                        SQL = SQL & " PuntiA7=0 "
                    Case "Silver"
                        SQL = SQL & " PuntiA8=0 "
                    Case "Ivory"
                        SQL = SQL & " PuntiA9=0 "
                End Select
            ' Star has a single column, so Qualita is ignored; its callers pass an empty string.
            Case "Star"
                SQL = SQL & " PuntiA10=0 "
            Case "TUTTI"
                SQL = SQL & " PuntiA1=0," & _
                            "PuntiA2=0," & _
                            "PuntiA3=0," & _
                            "PuntiA4=0," & _
                            "PuntiA5=0," & _
                            "PuntiA6=0," & _
                            "PuntiA7=0," & _
                            "PuntiA8=0," & _
                            "PuntiA9=0," & _
                            "PuntiA10=0 "


        End Select

        Select Case Riferimento
            Case "TUTTI"
                ' No WHERE clause is added, so the update affects every card in the table.
                SQL = SQL & ""
            Case "Tessera"
                SQL = SQL & " WHERE CODICE=?"
        End Select


        cmd = New OleDbCommand(SQL, objConnection)
        ' OleDb binds parameters by position, so the "?" name is ignored. The single parameter
        ' exists only when the SQL contains the WHERE placeholder.
        If Riferimento = "Tessera" Then cmd.Parameters.AddWithValue("?", TextBox1.Text)
        da = cmd.ExecuteScalar()
        ' After any reset, including a table-wide one, checks whether TextBox1's code still
        ' matches a row so the screen can be refreshed from the updated data.
        SQL = "SELECT count(*) FROM TessereFidelity WHERE CODICE=?"
        cmdG = New OleDbCommand(SQL, objConnection)
        cmdG.Parameters.AddWithValue("?", TextBox1.Text)
        drG = cmdG.ExecuteReader()
        drG.Read()
        Risultatoq = drG(0)
        drG.Close()
        ' Exactly one match reloads the card's updated points. Zero matches, or more than one,
        ' hide the panel instead.
        If Risultatoq = 1 Then
            caricadatifidelity()
        Else
            GroupBox1.Visible = False
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The message appears only after the connection is closed; an exception from the SQL would
        ' skip it.
        MsgBox("Reset completato.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Each per-card button below passes its column pair with "Tessera", so only the card whose
    ''' code is in TextBox1 is reset, with no confirmation.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Resetta("Prodotti", "Silver", "Tessera")

    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Resetta("Prodotti", "Ivory", "Tessera")

    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Resetta("Servizi", "Gold", "Tessera")

    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Resetta("Servizi", "Silver", "Tessera")

    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Resetta("Servizi", "Ivory", "Tessera")

    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        Resetta("Bonus", "Gold", "Tessera")

    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Resetta("Bonus", "Silver", "Tessera")

    End Sub

    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        Resetta("Bonus", "Ivory", "Tessera")

    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Star ignores the quality argument, so an empty string is enough here.
        Resetta("Star", "", "Tessera")

    End Sub

    ''' <summary>
    ''' Buttons 27 to 36 pass "TUTTI" as the reference, so one click zeroes the chosen column on
    ''' every card in the table, and none of them asks for confirmation.
    ''' </summary>
    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        Resetta("Prodotti", "Gold", "TUTTI")

    End Sub

    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        Resetta("Prodotti", "Silver", "TUTTI")

    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        Resetta("Prodotti", "Ivory", "TUTTI")

    End Sub

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        Resetta("Servizi", "Gold", "TUTTI")

    End Sub

    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        Resetta("Servizi", "Silver", "TUTTI")

    End Sub

    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        Resetta("Servizi", "Ivory", "TUTTI")

    End Sub

    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        Resetta("Bonus", "Gold", "TUTTI")

    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        Resetta("Bonus", "Silver", "TUTTI")

    End Sub

    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        Resetta("Bonus", "Ivory", "TUTTI")

    End Sub

    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        ' Zeroes PuntiA10 on every card.
        Resetta("Star", "", "TUTTI")

    End Sub
End Class
