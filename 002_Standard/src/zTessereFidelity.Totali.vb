' A Windows form that shows loyalty-card point totals, explains how each point type is earned, and
' zeroes point counters in the TessereFidelity table. The info buttons overwrite TextBox13 with
' text built from rates held in text boxes on Principale. Clicking a points box selects its
' category and tier in ComboBox1 and ComboBox2. ComboBox4 and ComboBox5 are kept in step by index,
' and both copy the card code into TextBox1 and call caricadatifidelity. Every reset button goes
' through Resetta, which opens objConnection if it is closed, runs one UPDATE, rechecks the card
' and closes the connection again.
Imports System.Data.OleDb
Imports System.Web.Mail
Imports System.Math
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

Partial Public Class zTessereFidelity
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' Hidden by Resetta when the card code in TextBox1 does not match exactly one row after a
    ''' reset.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' TextBox14, TextBox15 and TextBox16 hold the GOLD, SILVER and IVORY totals written by totali,
    ''' one per tier across products, services and bonus.
    ''' </summary>
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shared explanation area, which every info button overwrites from its first line.
    ''' </summary>
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
#End Region

    ''' <summary>
    ''' Sums each tier's products, services and bonus boxes (GOLD 2+5+8, SILVER 3+6+10, IVORY
    ''' 11+4+7). Int drops the fraction of each box before adding, so 1.5, 1.5 and 1.5 give 3, not
    ''' 4. Empty or non-numeric text raises a conversion exception.
    ''' </summary>
    Private Sub totali()
        TextBox14.Text = Int(TextBox2.Text) + Int(TextBox5.Text) + Int(TextBox8.Text)
        TextBox15.Text = Int(TextBox3.Text) + Int(TextBox6.Text) + Int(TextBox10.Text)
        TextBox16.Text = Int(TextBox4.Text) + Int(TextBox7.Text) + Int(TextBox11.Text)
    End Sub

    ''' <summary>
    ''' GOLD product rules, with amounts computed as rate times 10, 100 and 1000. A rate of "5"
    ''' shows 50, 500 and 5000. A non-numeric rate throws after the first line has already been
    ''' written.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox13.Text = "Si riceve 1pt GOLD per ogni " & Principale.TextBoxGOLD.Text & _
        "€ di spesa per acquisto prodotti." & vbCrLf & vbCrLf
        TextBox13.Text = TextBox13.Text & "10 pt = " & CType(Principale.TextBoxGOLD.Text, Double) * 10 & _
        "€ di prodotti acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CType(Principale.TextBoxGOLD.Text, Double) * 100 & _
        "€ di prodotti acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CType(Principale.TextBoxGOLD.Text, Double) * 1000 & _
        "€ di prodotti acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf
    End Sub

    ''' <summary>
    ''' SILVER counts products rather than euros, so the multiplied rate is a number of items. A
    ''' rate of 2 gives 20, 200 and 2000 products.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox13.Text = "Si riceve 1pt SILVER per ogni " & Principale.TextBoxSILVER.Text & _
        " prodotto acquistato." & vbCrLf & vbCrLf
        TextBox13.Text = TextBox13.Text & "10 pt = " & CType(Principale.TextBoxSILVER.Text, Double) * 10 & _
        " prodotti acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CType(Principale.TextBoxSILVER.Text, Double) * 100 & _
        " prodotti acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CType(Principale.TextBoxSILVER.Text, Double) * 1000 & _
        " prodotti acquistati, di qualunque importo." & vbCrLf
    End Sub

    ''' <summary>
    ''' IVORY product rules follow the same multiplication as GOLD but carry no minimum purchase
    ''' amount.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TextBox13.Text = "Si riceve 1pt IVORY per ogni " & Principale.TextBoxIVORY.Text & _
        "€ di spesa per acquisto prodotti." & vbCrLf & vbCrLf
        TextBox13.Text = TextBox13.Text & "10 pt = " & CType(Principale.TextBoxIVORY.Text, Double) * 10 & _
        "€ di prodotti acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CType(Principale.TextBoxIVORY.Text, Double) * 100 & _
        "€ di prodotti acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CType(Principale.TextBoxIVORY.Text, Double) * 1000 & _
        "€ di prodotti acquistati, di qualunque importo." & vbCrLf
    End Sub

    ''' <summary>
    ''' Builds the amounts by appending the literal text "0", "00" and "000" to the rate, with no
    ''' numeric conversion. A rate of "5" reads 50, 500 and 5000, and non-numeric text cannot raise
    ''' an error here.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        TextBox13.Text = "Si riceve 1pt GOLD per ogni " & Principale.TextBoxGOLD.Text & _
        "€ di spesa per acquisto servizi." & vbCrLf & vbCrLf
        TextBox13.Text = TextBox13.Text & "10 pt = " & Principale.TextBoxGOLD.Text & _
        "0€ di servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & Principale.TextBoxGOLD.Text & _
        "00€ di servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & Principale.TextBoxGOLD.Text & _
        "000€ di servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxGOLD.Text & "€." & vbCrLf
    End Sub

    ''' <summary>
    ''' SILVER service rules count items. The rate is converted to Double and multiplied by 10, 100
    ''' and 1000.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox13.Text = "Si riceve 1pt SILVER per ogni " & Principale.TextBoxSILVER.Text & _
        " servizio acquistato." & vbCrLf & vbCrLf
        TextBox13.Text = TextBox13.Text & "10 pt = " & CType(Principale.TextBoxSILVER.Text, Double) * 10 & _
        " servizi acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CType(Principale.TextBoxSILVER.Text, Double) * 100 & _
        " servizi acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CType(Principale.TextBoxSILVER.Text, Double) * 1000 & _
        " servizi acquistati, di qualunque importo." & vbCrLf
    End Sub

    ''' <summary>
    ''' IVORY service rules are computed like the product version, with no minimum amount per
    ''' purchase.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        TextBox13.Text = "Si riceve 1pt IVORY per ogni " & Principale.TextBoxIVORY.Text & _
        "€ di spesa per acquisto servizi." & vbCrLf & vbCrLf
        TextBox13.Text = TextBox13.Text & "10 pt = " & CType(Principale.TextBoxIVORY.Text, Double) * 10 & _
        "€ di servizi acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "100 pt = " & CType(Principale.TextBoxIVORY.Text, Double) * 100 & _
        "€ di servizi acquistati, di qualunque importo." & vbCrLf
        TextBox13.Text = TextBox13.Text & "1000 pt = " & CType(Principale.TextBoxIVORY.Text, Double) * 1000 & _
        "€ di servizi acquistati, di qualunque importo." & vbCrLf
    End Sub

    ''' <summary>
    ''' The three bonus buttons show fixed text only, because bonus points do not depend on any
    ''' rate.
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
    ''' STAR uses multipliers 1, 10 and 20 instead of 10, 100 and 1000. A rate of 10 gives 10, 100
    ''' and 200 euros.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        TextBox13.Text = "Si riceve 1pt STAR per ogni " & Principale.TextBoxSTAR.Text & _
        "€ di spesa per acquisto prodoti o servizi." & vbCrLf & vbCrLf
        TextBox13.Text = TextBox13.Text & "1 pt = " & CType(Principale.TextBoxSTAR.Text, Double) * 1 & _
        "€ di prodoti o servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxSTAR.Text & "€." & vbCrLf
        TextBox13.Text = TextBox13.Text & "10 pt = " & CType(Principale.TextBoxSTAR.Text, Double) * 10 & _
        "€ di prodoti o servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxSTAR.Text & "€." & vbCrLf
        TextBox13.Text = TextBox13.Text & "20 pt = " & CType(Principale.TextBoxSTAR.Text, Double) * 20 & _
        "€ di prodoti o servizi acquistati, di importo uguale o superiore a " & Principale.TextBoxSTAR.Text & "€." & vbCrLf
    End Sub

    ''' <summary>
    ''' The total buttons write only a heading. The numbers themselves are in TextBox14 to
    ''' TextBox16, filled by totali.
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
    ''' Each points box maps to a category in ComboBox1 and a tier in ComboBox2, following the same
    ''' layout that totali sums.
    ''' </summary>
    Private Sub TextBox2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseClick
        ComboBox1.SelectedItem = "PRODOTTI"
        ComboBox2.SelectedItem = "GOLD"
    End Sub

    Private Sub TextBox3_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox3.MouseClick
        ComboBox1.SelectedItem = "PRODOTTI"
        ComboBox2.SelectedItem = "SILVER"
    End Sub

    Private Sub TextBox4_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox4.MouseClick
        ComboBox1.SelectedItem = "PRODOTTI"
        ComboBox2.SelectedItem = "IVORY"
    End Sub

    Private Sub TextBox5_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox5.MouseClick
        ComboBox1.SelectedItem = "SERVIZI"
        ComboBox2.SelectedItem = "GOLD"
    End Sub

    Private Sub TextBox6_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox6.MouseClick
        ComboBox1.SelectedItem = "SERVIZI"
        ComboBox2.SelectedItem = "SILVER"
    End Sub

    Private Sub TextBox7_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox7.MouseClick
        ComboBox1.SelectedItem = "SERVIZI"
        ComboBox2.SelectedItem = "IVORY"
    End Sub

    ''' <summary>
    ''' Bonus boxes are TextBox8, TextBox10 and TextBox11, with no TextBox9 in the sequence.
    ''' </summary>
    Private Sub TextBox8_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox8.MouseClick
        ComboBox1.SelectedItem = "BONUS"
        ComboBox2.SelectedItem = "GOLD"
    End Sub

    Private Sub TextBox10_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox10.MouseClick
        ComboBox1.SelectedItem = "BONUS"
        ComboBox2.SelectedItem = "SILVER"
    End Sub

    Private Sub TextBox11_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox11.MouseClick
        ComboBox1.SelectedItem = "BONUS"
        ComboBox2.SelectedItem = "IVORY"
    End Sub

    ''' <summary>
    ''' TextBox12 is the single STAR box, listed under the category SPECIAL.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ComboBox1.SelectedItem = "SPECIAL"
        ComboBox2.SelectedItem = "STAR"
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    ''' <summary>
    ''' ComboBox4 and ComboBox5 are parallel lists aligned by index, so ComboBox5 needs at least as
    ''' many items as ComboBox4. An empty selection skips loading.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Not ComboBox4.Text = "" Then
            TextBox1.Text = ComboBox4.Text
            ' Setting ComboBox5 may raise its own handler, which assigns the same index back, so
            ' caricadatifidelity may run more than once for a single pick.
            ComboBox5.Text = ComboBox5.Items(ComboBox4.SelectedIndex)
            caricadatifidelity()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the ComboBox4 handler in the other direction. Assigning SelectedIndex can raise
    ''' ComboBox4's handler when the index actually changes.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If Not ComboBox5.Text = "" Then
            ComboBox4.SelectedIndex = ComboBox5.SelectedIndex
            TextBox1.Text = ComboBox4.Text
            caricadatifidelity()
        End If
    End Sub


    ''' <summary>
    ''' Zeroes every counter on every card. It needs two Yes answers, and a No at either prompt
    ''' exits before Resetta is called.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim Risposta As Integer
        Risposta = MsgBox("ATTENZIONE!!!" & Chr(13) & "Resettando TUTTE le tessere Fidelity tutti i punti memorizzati andranno perduti." & Chr(13) & "Continuare ugualmente???", MsgBoxStyle.YesNo)
        If Risposta = MsgBoxResult.Yes Then
            Dim Risposta2 As Integer
            Risposta2 = MsgBox("Operazione Importante" & Chr(13) & "Questa operazione richiede una seconda conferma." & Chr(13) & "Vuoi veramente cancellare tutti i punti di tutti i clienti???", MsgBoxStyle.YesNo)
            If Risposta2 = MsgBoxResult.No Then
                Exit Sub
            Else
                ' With "TUTTI" for both the column group and the scope, the UPDATE sets all ten
                ' columns and has no WHERE clause.
                Resetta("TUTTI", "TUTTI", "TUTTI")
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Zeroes all ten counters of the card in TextBox1, after a single confirmation.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim Risposta As Integer
        Risposta = MsgBox("ATTENZIONE!!!" & Chr(13) & "Resettando la tessera Fidelity selezionata, tutti i punti memorizzati in questa tessera andranno perduti." & Chr(13) & "Continuare ugualmente?", MsgBoxStyle.YesNo)
        If Risposta = MsgBoxResult.Yes Then
            Resetta("TUTTI", "TUTTI", "Tessera")
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The single-column, single-card resets call Resetta directly, with no confirmation.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Resetta("Prodotti", "Gold", "Tessera")
    End Sub

    ''' <summary>
    ''' Tipologia picks the column group (Prodotti 1-3, Servizi 4-6, Bonus 7-9, Star 10, TUTTI all),
    ''' and Qualita picks Gold, Silver or Ivory within it. Riferimento chooses between one card and
    ''' all cards. Matching is case-sensitive. A group or tier that matches no case leaves the SET
    ''' clause empty, so MySQL rejects the statement.
    ''' </summary>
    Private Sub Resetta(ByVal Tipologia As String, ByVal Qualita As String, ByVal Riferimento As String)
        Dim Sql As String
        Sql = "UPDATE TessereFidelity SET "
        ' The connection is closed again near the end only if no exception occurs before that
        ' point.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Select Case Tipologia
            Case "Prodotti"
                Select Case Qualita
                    Case "Gold"
                        Sql = Sql & " PuntiA1=0 "
                    Case "Silver"
                        Sql = Sql & " PuntiA2=0 "
                    Case "Ivory"
                        Sql = Sql & " PuntiA3=0 "
                End Select

            Case "Servizi"
                Select Case Qualita
                    Case "Gold"
                        Sql = Sql & " PuntiA4=0 "
                    Case "Silver"
                        Sql = Sql & " PuntiA5=0 "
                    Case "Ivory"
                        Sql = Sql & " PuntiA6=0 "
                End Select
            Case "Bonus"
                Select Case Qualita
                    Case "Gold"
                        Sql = Sql & " PuntiA7=0 "
                    Case "Silver"
                        Sql = Sql & " PuntiA8=0 "
                    Case "Ivory"
                        Sql = Sql & " PuntiA9=0 "
                End Select

            ' Star has a single column, so Qualita is ignored and callers pass an empty string.
            Case "Star"
                Sql = Sql & " PuntiA10=0 "

            Case "TUTTI"
                Sql = Sql & " PuntiA1=0,PuntiA2=0,PuntiA3=0,PuntiA4=0,PuntiA5=0,PuntiA6=0," & _
                            "PuntiA7=0,PuntiA8=0,PuntiA9=0,PuntiA10=0 "
        End Select
        ' "TUTTI", and any unmatched value, adds no WHERE clause, so the UPDATE touches every row.
        Select Case Riferimento
            Case "TUTTI"
                Sql = Sql & ""
            Case "Tessera"
                Sql = Sql & " WHERE CODICE=@codice"

        End Select
        Dim objCommand As New MySqlCommand(Sql, objConnection)
        ' The @codice parameter is bound in both scopes. Without the WHERE clause it simply goes
        ' unreferenced.
        objCommand.Parameters.AddWithValue("@codice", TextBox1.Text)
        ' ExecuteScalar is used only to run the UPDATE. Its return value is not read afterward.
        Dim objreader As MySqlDataAdapter = objCommand.ExecuteScalar
        ' Counts the rows with the current code, to decide whether the card panel can still be
        ' reloaded after the reset.
        Sql = "SELECT count(*) FROM TessereFidelity WHERE CODICE=@codice"
        Dim objCommand1 As New MySqlCommand(Sql, objConnection)
        objCommand1.Parameters.AddWithValue("@codice", TextBox1.Text)
        Dim objreader1 As MySqlDataReader = objCommand1.ExecuteReader
        Dim esiste As Integer
        ' COUNT(*) always returns exactly one row, so Read succeeds even when no card matches.
        objreader1.Read()
        esiste = objreader1(0)
        objreader1.Close()

        ' Only an exact count of 1 reloads the card. A count of 0, such as an empty TextBox1, or
        ' of 2 for a duplicated code hides GroupBox1.
        If esiste = 1 Then
            caricadatifidelity()
        Else
            GroupBox1.Visible = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' The message is shown after the scope check, even when no row matched the UPDATE.
        MsgBox("Reset completato.", vbOKOnly + vbInformation)
    End Sub

    ''' <summary>
    ''' Per-card resets for products map Silver to PuntiA2 and Ivory to PuntiA3.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Resetta("Prodotti", "Silver", "Tessera")
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Resetta("Prodotti", "Ivory", "Tessera")
    End Sub

    ''' <summary>
    ''' Per-card service resets map Gold, Silver and Ivory to PuntiA4, PuntiA5 and PuntiA6.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Resetta("Servizi", "Gold", "Tessera")
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Resetta("Servizi", "Silver", "Tessera")
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Resetta("Servizi", "Ivory", "Tessera")
    End Sub

    ''' <summary>
    ''' Per-card bonus resets map Gold, Silver and Ivory to PuntiA7, PuntiA8 and PuntiA9.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        Resetta("Bonus", "Gold", "Tessera")
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Resetta("Bonus", "Silver", "Tessera")
    End Sub

    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        Resetta("Bonus", "Ivory", "Tessera")
    End Sub

    ''' <summary>
    ''' Zeroes only PuntiA10 for the card in TextBox1.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Resetta("Star", "", "Tessera")
    End Sub

    ''' <summary>
    ''' The all-cards single-column resets clear one column on every row, with no confirmation
    ''' prompt.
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

    ''' <summary>
    ''' Service columns PuntiA4 to PuntiA6 are cleared across all cards, one column per button.
    ''' </summary>
    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        Resetta("Servizi", "Gold", "TUTTI")
    End Sub

    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        Resetta("Servizi", "Silver", "TUTTI")
    End Sub

    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        Resetta("Servizi", "Ivory", "TUTTI")
    End Sub

    ''' <summary>
    ''' Bonus columns PuntiA7 to PuntiA9 are cleared across all cards.
    ''' </summary>
    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        Resetta("Bonus", "Gold", "TUTTI")
    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        Resetta("Bonus", "Silver", "TUTTI")
    End Sub

    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        Resetta("Bonus", "Ivory", "TUTTI")
    End Sub

    ''' <summary>
    ''' Clears PuntiA10 on every card. Afterwards the current card is still rechecked and reloaded
    ''' if it exists.
    ''' </summary>
    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        Resetta("Star", "", "TUTTI")
    End Sub
End Class
