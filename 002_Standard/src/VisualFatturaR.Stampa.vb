' Prints one page of an invoice each time the PrintPage event of PrintDocument2 fires, and asks
' for another page through HasMorePages until the last one. Every page draws a background image,
' the customer block read from IntestazioneFatturaR through the ID that FattureR gives for the
' selected number and year, the company block taken from the form's text boxes, and its share of
' the rows of DataGridView1. The form fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe
' and RIGHEfatte carry the paging state from one page to the next. The handler reads them before
' it ever sets them, so they need values before the first page. The last page adds VAT group
' summaries and totals and then resets the fields for the next job; an error resets them too and
' writes to a log.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        ' Under Resume Next, errors from opening the connection and drawing the background are
        ' ignored. The handler that resets the paging state is only switched on after the
        ' background image is drawn.
        On Error Resume Next
        Dim command As New OleDbCommand()
        ' The connection is opened on every page and closed again at the end of the page, on the
        ' success path and on the error path alike.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        command.Connection = objConnection
        Dim I1 As Integer
        Dim DataA As Date
        Dim posizioneVerticale As Integer
        Dim stringa As String
        Dim objComm2, objComm As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Fonte10, Fonte8, Fonte12, Fonte11, Fonte16, Fonte7 As Font

        posizioneVerticale = 0
        'riempo le strighe di testo per la stampa 
        Fonte8 = New Font("Arial", 8)
        Fonte10 = New Font("Arial", 10)
        Fonte12 = New Font("Arial", 11, FontStyle.Bold)
        Fonte11 = New Font("Arial", 10)
        Fonte16 = New Font("Arial", 16, FontStyle.Bold)
        Fonte7 = New Font("Arial", 7, FontStyle.Bold)


        '*********oFoGlio*********
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        '*************************

        On Error GoTo ErrHandler
        '############################INTESTAZIONE###############################################################
        Dim rigaFattura As String
        Dim NFatt As Integer
        Dim selectImp As String
        Dim readerImp As OleDbDataReader


        Dim CliFat, ClidsCOD As String

        ' OleDb placeholders are positional: the two ? are filled in the order the parameters are
        ' added, and the names given to AddWithValue are not matched. The Numero value must
        ' therefore be added first. Only invoices with an empty Numerazione match.
        selectImp = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        objComm2 = New OleDbCommand(selectImp, objConnection)
        objComm2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objComm2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        readerImp = objComm2.ExecuteReader
        ' If no invoice matches, Read returns False and reading column 0 throws, which jumps to
        ' ErrHandler. The page then carries only the background and the job ends.
        readerImp.Read()
        NFatt = readerImp(0)
        readerImp.Close()

        'anagraficha ciente fattura
        rigaFattura = "Select * FROM IntestazioneFatturaR Where Fattura=" & NFatt
        ' NFatt is an Integer, so the text joined into the query is only a number. The header row
        ' is read by column position, so the column order of IntestazioneFatturaR must stay as it
        ' is.
        objComm = New OleDbCommand(rigaFattura, objConnection)
        objReader = objComm.ExecuteReader
        objReader.Read()

        ' Columns 1 to 6 make three lines at x 450, 20 pixels apart. Columns 7 and 8 go on the y
        ' 175 row, next to the invoice number and date.
        CliFat = objReader(1).ToString()
        e.Graphics.DrawString(CliFat, Fonte12, System.Drawing.Brushes.Black, 450, 40)
        CliFat = "Via " & objReader(2).ToString() & " N° " & objReader(3).ToString()
        e.Graphics.DrawString(CliFat, Fonte12, System.Drawing.Brushes.Black, 450, 60)
        CliFat = "CAP " & objReader(4).ToString() & " - " & objReader(5).ToString() & " - " & objReader(6).ToString()
        e.Graphics.DrawString(CliFat, Fonte12, System.Drawing.Brushes.Black, 450, 80)
        ClidsCOD = objReader(7).ToString()
        e.Graphics.DrawString(ClidsCOD, Fonte10, System.Drawing.Brushes.Black, 505, 175)
        CliFat = objReader(8).ToString()
        e.Graphics.DrawString(CliFat, Fonte8, System.Drawing.Brushes.Black, 640, 175)
        ' Column 9 adds a fourth line at y 100 only when it is not empty, and the lines above stay
        ' where they are either way.
        If objReader(9).ToString <> "" Then
            CliFat = "Reg. Sanità N° " & objReader(9).ToString()
            e.Graphics.DrawString(CliFat, Fonte12, System.Drawing.Brushes.Black, 450, 100)
        End If
        objReader.Close()

        'intesta_Ditta
        stringa = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' The company block comes from the form's text boxes, not from the database: four lines at
        ' x 40, 25 pixels apart.
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 40, 20)

        stringa = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 40, 45)
        stringa = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 40, 70)
        stringa = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 40, 95)

        '*************************************************************************************************

        DataA = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        stringa = "Fattura"
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 40, 175)


        ' The "/" suffix is added whenever ComboBox11 holds anything other than a single space. So
        ' an empty ComboBox11 also takes this branch, and the number ends with "/".
        If ComboBox11.Text <> " " Then
            stringa = TextBox24.Text & "/" & ComboBox11.Text
        Else
            stringa = TextBox24.Text
        End If
        ' The x position moves 5 pixels left for each character of TextBox24 only, so "123" starts
        ' at 210 - 15 = 195.
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 210 - TextBox24.Text.Length * 5, 175)

        ' DataA was built from text joined with "/" and converted to Date with the current
        ' culture. A day or month that the culture cannot parse raises an error and sends the page
        ' to ErrHandler. Here the date is turned back into text in the culture's short date form.
        stringa = DataA
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 280, 175)

        ' NumPagParziale is the page being printed. NumPagine is the page count worked out when
        ' the previous job ended.
        stringa = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 375, 175)

        stringa = ComboBox4.Text
        e.Graphics.DrawString(stringa, Fonte10, System.Drawing.Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
        End If
        If ComboBox6.Visible = True Then
        End If

        ' Picks this page's rows as STARTC to ENDC - 1, starting where the previous page stopped.
        ' The last page runs to NumeroRighe, and every other page takes 20 more. With 45 rows the
        ' pages cover rows 0-19, 20-39 and 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For I1 = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows already drawn. It is set to I1 + 1 after each row and
            ' keeps the loop from drawing past NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                'Riempo le righe del Modulo
                e.Graphics.DrawString(DataGridView1.Rows(I1).Cells(0).Value & " " & DataGridView1.Rows(I1).Cells(1).Value, Fonte10, System.Drawing.Brushes.Black, 460 - (Int(DataGridView1.Rows(I1).Cells(1).Value.ToString.Length) * 5), 280 + (I1 * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(I1).Cells(2).Value, Fonte10, System.Drawing.Brushes.Black, 40, 280 + (I1 * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(I1).Cells(3).Value, Fonte10, System.Drawing.Brushes.Black, 148, 280 + (I1 * 25) - ((NumPagParziale - 1) * 20 * 25))


                ' Cell 4 text with exactly one comma counts as already having decimals and is
                ' drawn 20 pixels further right; any other text gets ",00" appended. So "12,50"
                ' starts at 580 - 25 + 20 = 575, while "12" prints as "12,00" at 580 - 10 = 570.
                If UBound(Split((DataGridView1.Rows(I1).Cells(4).Value.ToString), ",", -1, (CompareMethod.Binary))) = 1 Then
                    posizioneVerticale = 20
                    stringa = ""

                Else
                    posizioneVerticale = 0
                    stringa = ",00"

                End If
                e.Graphics.DrawString(DataGridView1.Rows(I1).Cells(4).Value & stringa, Fonte10, System.Drawing.Brushes.Black, 580 - (Int(DataGridView1.Rows(I1).Cells(4).Value.ToString.Length) * 5) + posizioneVerticale, 280 + (I1 * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' * *****************
                If UBound(Split((DataGridView1.Rows(I1).Cells(5).Value.ToString), ",", -1, (CompareMethod.Binary))) = 1 Then
                    posizioneVerticale = 20
                    stringa = ""

                Else
                    posizioneVerticale = 0
                    stringa = ",00"

                End If

                e.Graphics.DrawString(DataGridView1.Rows(I1).Cells(5).Value & stringa, Fonte10, System.Drawing.Brushes.Black, 700 - (Int(DataGridView1.Rows(I1).Cells(5).Value.ToString.Length) * 5) + posizioneVerticale, 280 + (I1 * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' ********************************************
                RIGHEfatte = I1 + 1
            End If
        Next
        If NumPagParziale >= NumPagine Then
            Dim oKFIVA1, oKFIVA2, oKFIVA3, oKFIVA4, TotIVA1, TotIVA2, TotIVA3, TotIVA4, Netto1, Netto2, Netto3, Netto4, TotNetto As Double
            Dim StampaChar As String
            Dim TotaleImballo As Object
            Dim TotaleImballoSTR, TotaleFattureSTR As String
            oKFIVA1 = 0 : Netto2 = 0 : oKFIVA2 = 0 : Netto1 = 0 : TotIVA1 = 0 : TotIVA2 = 0 : Netto3 = 0 : oKFIVA3 = 0 : TotIVA3 = 0 : Netto4 = 0 : oKFIVA4 = 0 : TotIVA4 = 0 : TotNetto = 0 : StampaChar = "" : TotaleImballoSTR = "" : TotaleFattureSTR = ""
            ' The summary walks every grid row, not just this page's rows. Each row adds its cell
            ' 5 and cell 7 into the group whose rate, FIVA1 to FIVA4, matches cell 6. A row that
            ' matches none of them adds to no group.
            For U As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(U).Cells(6).Value.ToString      'RIEPILOGHI VAT
                    Case FIVA1
                        Netto1 = Netto1 + DataGridView1.Rows(U).Cells(5).Value
                        TotIVA1 = TotIVA1 + DataGridView1.Rows(U).Cells(7).Value
                    Case FIVA2
                        Netto2 = Netto2 + DataGridView1.Rows(U).Cells(5).Value
                        TotIVA2 = TotIVA2 + DataGridView1.Rows(U).Cells(7).Value
                    Case FIVA3
                        Netto3 = Netto3 + DataGridView1.Rows(U).Cells(5).Value
                        TotIVA3 = TotIVA3 + DataGridView1.Rows(U).Cells(7).Value
                    Case FIVA4
                        Netto4 = Netto4 + DataGridView1.Rows(U).Cells(5).Value
                        TotIVA4 = TotIVA4 + DataGridView1.Rows(U).Cells(7).Value
                End Select
                TotNetto = TotNetto + DataGridView1.Rows(U).Cells(7).Value

                ' The group lines are drawn once, on the pass where U equals ENDC - 1. On the last
                ' page ENDC is NumeroRighe, so when that equals the grid's row count this is the
                ' final row and every group sum is complete.
                If U = ENDC - 1 Then
                    ' The length of the whole text in StampaChar sets the left shift of the
                    ' amount.
                    StampaChar = Netto1.ToString
                    ' Pad rule used for each amount from here on. With one comma, a single decimal
                    ' digit gets "0" and +10, a trailing comma gets "00" and +20, and two decimals
                    ' get nothing and +15. With no comma, ",00" is appended and the shift is 0.
                    ' Split turns the Double into text with the current culture, so the rule sees
                    ' a comma only in cultures that use one. Under such a culture, 1234,5, 1234
                    ' and 1234,56 all start at x 190 from base 210 (210 - 30 + 10, 210 - 20, 210 -
                    ' 35 + 15).
                    If UBound(Split((Netto1), ",", -1, (CompareMethod.Binary))) = 1 Then
                        If Netto1.ToString.LastIndexOf(",") = Netto1.ToString.Length - 2 Then
                            posizioneVerticale = 10
                            stringa = "0"
                        Else
                            If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                                posizioneVerticale = 20
                                stringa = "00"
                            Else
                                posizioneVerticale = 15
                                stringa = ""
                            End If
                        End If
                    Else
                        posizioneVerticale = 0
                        stringa = ",00"
                    End If



                    ' The first group's line also shows ComboBox6's text after the rate.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Fonte10, System.Drawing.Brushes.Black, 54, 873)
                    e.Graphics.DrawString(Netto1 & stringa, Fonte10, System.Drawing.Brushes.Black, 210 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 873)
                    posizioneVerticale = 0
                    oKFIVA1 = "0,00"
                    e.Graphics.DrawString(oKFIVA1 & ",00", Fonte10, System.Drawing.Brushes.Black, 300 - (Int(oKFIVA1.ToString.Length) * 5) + posizioneVerticale, 873)


                    'IVA 2*************IMBALLO
                    StampaChar = Netto2.ToString
                    If UBound(Split((Netto2), ",", -1, (CompareMethod.Binary))) = 1 Then
                        If Netto2.ToString.LastIndexOf(",") = Netto2.ToString.Length - 2 Then
                            posizioneVerticale = 10
                            stringa = "0"
                        Else
                            If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                                posizioneVerticale = 20
                                stringa = "00"
                            Else
                                posizioneVerticale = 15
                                stringa = ""
                            End If
                        End If
                    Else
                        posizioneVerticale = 0
                        stringa = ",00"
                    End If


                    e.Graphics.DrawString(FIVA2 & "%", Fonte10, System.Drawing.Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Netto2 & stringa, Fonte10, System.Drawing.Brushes.Black, 210 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 895)


                    ' A group's tax is (Netto2 - TotIVA2) / 100 * FIVA2, rounded to two decimals
                    ' with halves away from zero. With Netto2 1000, TotIVA2 100 and FIVA2 22, this
                    ' gives 900 / 100 * 22 = 198, printed as 198,00.
                    oKFIVA2 = ((Netto2 - TotIVA2) / 100) * FIVA2
                    oKFIVA2 = Math.Round(oKFIVA2, 2, MidpointRounding.AwayFromZero)
                    StampaChar = oKFIVA2.ToString
                    If UBound(Split((oKFIVA2), ",", -1, (CompareMethod.Binary))) = 1 Then
                        If oKFIVA2.ToString.LastIndexOf(",") = oKFIVA2.ToString.Length - 2 Then
                            posizioneVerticale = 10
                            stringa = "0"
                        Else
                            If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                                posizioneVerticale = 20
                                stringa = "00"
                            Else
                                posizioneVerticale = 15
                                stringa = ""
                            End If
                        End If
                    Else
                        posizioneVerticale = 0
                        stringa = ",00"
                    End If
                    e.Graphics.DrawString(oKFIVA2 & stringa, Fonte10, System.Drawing.Brushes.Black, 300 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 895)

                    '****IVA 3
                    StampaChar = Netto3.ToString
                    ' Groups 3 and 4 repeat group 2's steps on rows 22 pixels lower, at y 917 and
                    ' y 939.
                    If UBound(Split((Netto3), ",", -1, (CompareMethod.Binary))) = 1 Then
                        If Netto3.ToString.LastIndexOf(",") = Netto3.ToString.Length - 2 Then
                            posizioneVerticale = 10
                            stringa = "0"
                        Else
                            If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                                posizioneVerticale = 20
                                stringa = "00"
                            Else
                                posizioneVerticale = 15
                                stringa = ""
                            End If
                        End If
                    Else
                        posizioneVerticale = 0
                        stringa = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Fonte10, System.Drawing.Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Netto3 & stringa, Fonte10, System.Drawing.Brushes.Black, 210 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 917)

                    oKFIVA3 = ((Netto3 - TotIVA3) / 100) * FIVA3
                    oKFIVA3 = Math.Round(oKFIVA3, 2, MidpointRounding.AwayFromZero)
                    StampaChar = oKFIVA3.ToString
                    If UBound(Split((oKFIVA3), ",", -1, (CompareMethod.Binary))) = 1 Then
                        If oKFIVA3.ToString.LastIndexOf(",") = oKFIVA3.ToString.Length - 2 Then
                            posizioneVerticale = 10
                            stringa = "0"
                        Else
                            If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                                posizioneVerticale = 20
                                stringa = "00"
                            Else
                                posizioneVerticale = 15
                                stringa = ""
                            End If
                        End If
                    Else
                        posizioneVerticale = 0
                        stringa = ",00"
                    End If
                    e.Graphics.DrawString(oKFIVA3 & stringa, Fonte10, System.Drawing.Brushes.Black, 300 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 917)
                    '************************'

                    '***********IVA4**********
                    StampaChar = Netto4.ToString
                    If UBound(Split((StampaChar), ",", -1, (CompareMethod.Binary))) = 1 Then
                        If Netto4.ToString.LastIndexOf(",") = Netto4.ToString.Length - 2 Then
                            posizioneVerticale = 10
                            stringa = "0"
                        Else
                            If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                                posizioneVerticale = 20
                                stringa = "00"
                            Else
                                posizioneVerticale = 15
                                stringa = ""
                            End If
                        End If
                    Else
                        posizioneVerticale = 0
                        stringa = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4 & "%", Fonte10, System.Drawing.Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Netto4 & stringa, Fonte10, System.Drawing.Brushes.Black, 210 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 939)


                    oKFIVA4 = ((Netto4 - TotIVA4) / 100) * FIVA4
                    oKFIVA4 = Math.Round(oKFIVA4, 2, MidpointRounding.AwayFromZero)
                    StampaChar = oKFIVA4.ToString
                    If UBound(Split((oKFIVA4), ",", -1, (CompareMethod.Binary))) = 1 Then
                        If oKFIVA4.ToString.LastIndexOf(",") = oKFIVA4.ToString.Length - 2 Then
                            posizioneVerticale = 10
                            stringa = "0"
                        Else
                            If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                                posizioneVerticale = 20
                                stringa = "00"
                            Else
                                posizioneVerticale = 15
                                stringa = ""
                            End If
                        End If
                    Else
                        posizioneVerticale = 0
                        stringa = ",00"
                    End If
                    e.Graphics.DrawString(oKFIVA4 & stringa, Fonte10, System.Drawing.Brushes.Black, 300 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 939)
                    '************
                End If 'chiude se =ENDC - 1
            Next U

            ' TotNetto is rebuilt here from the four cell-7 group sums, so only rows that matched
            ' a rate count toward this figure on the y 807 row.
            TotNetto = TotIVA1 + TotIVA2 + TotIVA3 + TotIVA4
            StampaChar = TotNetto.ToString
            If UBound(Split((TotNetto), ",", -1, (CompareMethod.Binary))) = 1 Then
                If TotNetto.ToString.LastIndexOf(",") = TotNetto.ToString.Length - 2 Then
                    posizioneVerticale = 10
                    stringa = "0"
                Else
                    If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                        posizioneVerticale = 20
                        stringa = "00"
                    Else
                        posizioneVerticale = 15
                        stringa = ""
                    End If
                End If
            Else
                posizioneVerticale = 0
                stringa = ",00"
            End If
            e.Graphics.DrawString(TotNetto & stringa, Fonte10, System.Drawing.Brushes.Black, 250 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 807)
            ' TotaleImballo holds the four cell-5 group sums as an Object. The pad rule and the &
            ' join use its text form.
            TotaleImballo = Netto1 + Netto2 + Netto3 + Netto4
            TotaleImballoSTR = TotaleImballo.ToString
            If UBound(Split((TotaleImballo), ",", -1, (CompareMethod.Binary))) = 1 Then
                If TotaleImballo.ToString.LastIndexOf(",") = TotaleImballo.ToString.Length - 2 Then
                    posizioneVerticale = 10
                    stringa = "0"
                Else
                    If TotaleImballoSTR.LastIndexOf(",") = TotaleImballoSTR.Length - 1 Then
                        posizioneVerticale = 20
                        stringa = "00"
                    Else
                        posizioneVerticale = 15
                        stringa = ""
                    End If
                End If
            Else
                posizioneVerticale = 0
                stringa = ",00"
            End If
            ' This figure is anchored at x 90, the left end of the y 807 totals row.
            e.Graphics.DrawString(TotaleImballo & stringa, Fonte10, System.Drawing.Brushes.Black, 90 - (Int(TotaleImballoSTR.ToString.Length) * 5) + posizioneVerticale, 807)

            Dim TotaleFatture, SCG As Double
            ' The three extra charges are converted from text with the current culture. An empty
            ' box counts as 0; non-numeric text raises an error that ends the page at ErrHandler.
            ' Goods of 1000, a cell-7 total of 100 and charges of 10, 20 and 0 give 930.
            TotaleFatture = TotaleImballo - TotNetto + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            TotaleFattureSTR = TotaleFatture.ToString
            If UBound(Split((TotaleFatture), ",", -1, (CompareMethod.Binary))) = 1 Then
                If TotaleFatture.ToString.LastIndexOf(",") = TotaleFatture.ToString.Length - 2 Then
                    posizioneVerticale = 10
                    stringa = "0"
                Else
                    If TotaleFattureSTR.LastIndexOf(",") = TotaleFattureSTR.Length - 1 Then
                        posizioneVerticale = 20
                        stringa = "00"
                    Else
                        posizioneVerticale = 15
                        stringa = ""
                    End If
                End If
            Else
                posizioneVerticale = 0
                stringa = ",00"
            End If
            e.Graphics.DrawString(TotaleFatture & stringa, Fonte10, System.Drawing.Brushes.Black, 700 - (Int(TotaleFatture.ToString.Length) * 5) + posizioneVerticale, 807)
            ' SCG is the sum of the four computed group taxes and is drawn on the y 840 row.
            SCG = (oKFIVA1 + oKFIVA2 + oKFIVA3 + oKFIVA4)


            StampaChar = SCG.ToString
            If UBound(Split((SCG), ",", -1, (CompareMethod.Binary))) = 1 Then
                If SCG.ToString.LastIndexOf(",") = SCG.ToString.Length - 2 Then
                    posizioneVerticale = 10
                    stringa = "0"
                Else
                    If StampaChar.LastIndexOf(",") = StampaChar.Length - 1 Then
                        posizioneVerticale = 20
                        stringa = "00"
                    Else
                        posizioneVerticale = 15
                        stringa = ""
                    End If
                End If
            Else
                posizioneVerticale = 0
                stringa = ",00"
            End If
            e.Graphics.DrawString(SCG & stringa, Fonte10, System.Drawing.Brushes.Black, 595 - (Int(StampaChar.ToString.Length) * 5) + posizioneVerticale, 840)

            Dim ImportoFatt As Object
            ImportoFatt = TotaleFatture + SCG
            ' The amount printed at x 700, y 840 is cell (1, 0) of DataGridView3. It follows the
            ' short rule of the grid rows: with one comma it is drawn as stored, and otherwise
            ' ",00" is appended.
            ImportoFatt = DataGridView3.Item(1, 0).Value
            If UBound(Split((ImportoFatt), ",", -1, (CompareMethod.Binary))) = 1 Then
                posizioneVerticale = 20
                stringa = ""
            Else
                posizioneVerticale = 0
                stringa = ",00"
            End If
            e.Graphics.DrawString(ImportoFatt & stringa, Fonte10, System.Drawing.Brushes.Black, 700 - (Int(ImportoFatt.ToString.Length) * 5) + posizioneVerticale, 840)

            ' The three charge boxes are printed at the fixed x positions 100, 250 and 430,
            ' whatever the length of their text; only the suffix depends on the rule. An empty box
            ' has no comma, so it prints as ",00".
            If UBound(Split((TextBox15.Text), ",", -1, (CompareMethod.Binary))) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    posizioneVerticale = 10
                    stringa = "0"
                Else
                    If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                        posizioneVerticale = 20
                        stringa = "00"
                    Else
                        stringa = ""
                    End If
                End If
            Else
                posizioneVerticale = 0
                stringa = ",00"
            End If


            e.Graphics.DrawString(TextBox15.Text & stringa, Fonte10, System.Drawing.Brushes.Black, 100, 840)


            If UBound(Split((TextBox16.Text), ",", -1, (CompareMethod.Binary))) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    posizioneVerticale = 10
                    stringa = "0"
                Else
                    If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                        posizioneVerticale = 20
                        stringa = "00"
                    Else
                        stringa = ""
                    End If
                End If
            Else
                posizioneVerticale = 0
                stringa = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & stringa, Fonte10, System.Drawing.Brushes.Black, 250, 840)


            If UBound(Split((TextBox17.Text), ",", -1, (CompareMethod.Binary))) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    posizioneVerticale = 10
                    stringa = "0"
                Else
                    If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                        posizioneVerticale = 20
                        stringa = "00"
                    Else
                        stringa = ""
                    End If
                End If
            Else
                posizioneVerticale = 0
                stringa = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & stringa, Fonte10, System.Drawing.Brushes.Black, 430, 840)


            ' Resetting the shared counters here lets the next print job start again at page 1 and
            ' row 0. They are also reset when an error ends the page.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' NumPagine is Int(1 + rows / 20 - 0.01). So 45 rows give Int(3.24) = 3, 40 rows give
            ' Int(2.99) = 2 with no empty extra page, and 0 rows give Int(0.99) = 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' Setting HasMorePages to True makes the print framework call this handler again.
            ' NumPagParziale moves on, and STARTC and ENDC stay where this page ended.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        '*****************************************************************************************************

ErrHandler:
        ' Control also reaches this point by falling through after a normal page, so Err.Number
        ' tells the two cases apart. On an error, HasMorePages keeps its default of False and the
        ' job ends. The counters are reset so the next job starts at row 0, while NumeroRighe and
        ' NumPagine keep the values set when the last full job ended.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error appends one line to Error.log in the program's startup folder, with
            ' day/month/year and hour:minute without zero padding, the error number, Erl and the
            ' description. AppendAllText creates the file if it does not exist.
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' This runs on both the success path and the error path, so the six fonts made for this
        ' page are released every time.
        If Fonte8 IsNot Nothing Then Fonte8.Dispose()
        If Fonte10 IsNot Nothing Then Fonte10.Dispose()
        If Fonte12 IsNot Nothing Then Fonte12.Dispose()
        If Fonte11 IsNot Nothing Then Fonte11.Dispose()
        If Fonte16 IsNot Nothing Then Fonte16.Dispose()
        If Fonte7 IsNot Nothing Then Fonte7.Dispose()
    End Sub

End Class
